''' <summary>The SQLite log: its tables and the Data Logging dialog that browses them.</summary>
Public Class DataLogTests
    Private Shared Function Model(uid As String) As ModelData
        Return New ModelData With {.uid = uid, .data = New List(Of MbGroup) From {
            Group(1, "", Reg(1, "volt", "u16"), Reg(2, "pump", "u16", valDp:=OnOff))}}
    End Function

    Private Shared Sub Save(db As SQLiteManager, md As ModelData, pump As String, changed As Boolean)
        md.data(0).registers(0).actual_value = "230.5"
        md.data(0).registers(1).actual_value = pump
        Assert.True(db.SaveLog(md, changed))
        ' Time is the key, so two rows need two milliseconds.
        Threading.Thread.Sleep(5)
    End Sub

    <Fact>
    Public Sub DialogQueriesTheLogTheEventsAndACustomFilter()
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
            dlg.CbEventOnly.Checked = True
            dlg.BtnQuery.PerformClick()
            Assert.Equal(2, rows())
            dlg.CbEventOnly.Checked = False
            dlg.CbCustom.Checked = True
            dlg.TbCustom.Text = "pump='OFF'"
            dlg.BtnQuery.PerformClick()
            Assert.Equal(1, rows())
            Assert.Equal("1 Rows", dlg.LabelProgress.Text)
        Finally
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LogTableIsKeptWhileItsColumnsMatchAndRebuiltOtherwise()
        Dim md As ModelData = Model("Keep" & DateTime.Now.Ticks)
        Dim db As New SQLiteManager()
        db.Connect()
        Try
            Dim count As Func(Of Integer) = Function() db.SelectData("SELECT * FROM " & md.uid).Count
            Assert.True(db.PrepareLogTable(md))
            Save(db, md, "ON", True)
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(1, count())

            md.data(0).registers(0).key = "voltage"
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(0, count())
            Assert.Equal({"Time", "voltage", "pump"}, db.GetColumnNames(md.uid))

            Save(db, md, "ON", True)
            md.log_delete = True
            Assert.True(db.PrepareLogTable(md))
            Assert.Equal(0, count())
            Assert.Empty(db.ReadEvents(md))
        Finally
            db.Disconnect()
        End Try
    End Sub
End Class
