''' <summary>The SQLite log: its tables and the Data Logging dialog that browses them.</summary>
Public Class DataLogTests
    ''' <summary>
    ''' The three register keys become the log table's columns after Time, as the column-name check
    ''' in the second test shows. Status is an h4 register, so its column must hold text.
    ''' </summary>
    Private Shared Function Model(uid As String) As ModelData
        Return New ModelData With {.uid = uid, .data = New List(Of MbGroup) From {
            Group(1, "", Reg(1, "volt", "u16"), Reg(2, "pump", "u16", valDp:=OnOff), Reg(3, "status", "h4"))}}
    End Function

    ''' <summary>
    ''' Volt and status get fixed values and only pump varies. The changed flag marks a row as an
    ''' event, so the three saves in the first test give three rows, two of them events.
    ''' </summary>
    Private Shared Sub Save(db As SQLiteManager, md As ModelData, pump As String, changed As Boolean)
        md.data(0).registers(0).actual_value = "230.5"
        md.data(0).registers(1).actual_value = pump
        md.data(0).registers(2).actual_value = "0x00ff"
        Assert.True(db.SaveLog(md, changed))
        ' Time is the key, so two rows need two milliseconds.
        Threading.Thread.Sleep(5)
    End Sub

    <Fact>
    Public Sub DialogQueriesTheLogTheEventsAndACustomFilter()
        ' The tick count makes a fresh table on each run, so rows from earlier runs cannot change
        ' the counts.
        Dim md As ModelData = Model("Log" & DateTime.Now.Ticks)
        Dim db As New SQLiteManager()
        db.Connect()
        Assert.True(db.PrepareLogTable(md))
        Save(db, md, "ON", True)
        Save(db, md, "ON", False)
        Save(db, md, "OFF", True)
        db.Disconnect()

        Dim dlg As New DialogDataLog With {.UID = md.uid}
        dlg.Show()
        Try
            Dim rows As Func(Of Integer) = Function() CType(dlg.DataGridResults.DataSource, DataTable).Rows.Count
            dlg.BtnQuery.PerformClick()
            Assert.Equal(3, rows())
            Assert.Equal("3 Rows", dlg.LabelProgress.Text)
            Assert.True(dlg.BtnExport.Enabled)
            ' The h4 value comes back as the text "0x00ff", not as a number.
            Assert.Equal("0x00ff", CType(dlg.DataGridResults.DataSource, DataTable).Rows(0)("status"))
            dlg.CbEventOnly.Checked = True
            dlg.BtnQuery.PerformClick()
            Assert.Equal(2, rows())
            Assert.Equal("2 Rows", dlg.LabelProgress.Text)
            dlg.CbEventOnly.Checked = False
            dlg.CbCustom.Checked = True
            dlg.TbCustom.Text = "pump='OFF'"
            dlg.BtnQuery.PerformClick()
            ' Only the third save has pump OFF, so the custom filter leaves one row.
            Assert.Equal(1, rows())
            Assert.Equal("1 Rows", dlg.LabelProgress.Text)

            ' Exactly one full page: the empty page read after it ends the result.
            db.Connect()
            ' The recursive query adds rows 4 to 500 with only Time filled as 'row i', bringing
            ' the table to 500 rows. Their value columns stay empty.
            Assert.True(db.InsertUpdateData("WITH RECURSIVE n(i) AS (SELECT 4 UNION ALL SELECT i + 1 FROM n WHERE i < 500) " &
                                            "INSERT INTO " & md.uid & "(Time) SELECT 'row ' || i FROM n"))
            db.Disconnect()
            dlg.CbCustom.Checked = False
            dlg.BtnQuery.PerformClick()
            Assert.Equal(500, rows())
            Assert.Equal("500 Rows", dlg.LabelProgress.Text)
            Assert.True(dlg.BtnExport.Enabled)

            ' Export writes the rows without values as empty fields.
            Dim csv As String = IO.Path.Combine(IO.Path.GetTempPath(), md.uid & ".csv")
            ' The file name is preset, and PressWhenShown is queued before the click. This answers
            ' the save dialog with Save and the following message box with No.
            dlg.SaveFileDialog1.FileName = csv
            PressWhenShown("DialogForm", "Save")
            PressWhenShown("MessageBoxForm", "No")
            dlg.BtnExport.PerformClick()
            ' 501 lines are the header plus the 500 rows.
            Assert.Equal(501, IO.File.ReadAllLines(csv).Length)
            Assert.Contains("500,row 500,,,," & Environment.NewLine, IO.File.ReadAllText(csv))
        Finally
            ' The dialog is closed in Finally so a failed assertion does not leave the form open
            ' for later tests.
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LogTableIsKeptWhileItsColumnsMatchAndRebuiltOtherwise()
        Dim md As ModelData = Model("Keep" & DateTime.Now.Ticks)
        Dim db As New SQLiteManager()
        db.Connect()
        Try
            Assert.True(db.Connected)
            Dim count As Func(Of Integer) = Function() db.SelectData("SELECT * FROM " & md.uid).Count
            ' A table that logged the h4 register as a number is rebuilt with a text column.
            Assert.True(db.CreateTable(md.uid, {New LogData("volt", "", "DOUBLE"), New LogData("pump", "", "TEXT"), New LogData("status", "", "DOUBLE")}.ToList()))
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(GetType(String), db.GetColumnTypes(md.uid).Columns("status").DataType)
            Save(db, md, "ON", True)
            ' With matching columns the table is kept, so the one saved row survives.
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(1, count())

            ' Renaming a key changes the column set, so the table is rebuilt empty, with the new
            ' names in register order after Time.
            md.data(0).registers(0).key = "voltage"
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(0, count())
            Assert.Equal({"Time", "voltage", "pump", "status"}, db.GetColumnNames(md.uid))

            Save(db, md, "ON", True)
            ' With log_delete set, the table is emptied even though its columns match, and no
            ' events remain to read.
            md.log_delete = True
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(0, count())
            Assert.Empty(db.ReadEvents(md))
        Finally
            db.Disconnect()
        End Try
    End Sub
End Class
