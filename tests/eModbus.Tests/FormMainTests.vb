''' <summary>
''' The main window against the stand-in device that tests/run.sh starts: slaves 1 and 2 hold one
''' table, 100 = 1234, 101 = &amp;HFFFE, 102-103 = 1, &amp;HFFFF, 104 = 8, 105 = 1, 106 = &amp;H1008,
''' 107 = &amp;H1000, 110-113 = 0, 200 = &amp;HFF; slave 9 does not answer.
''' </summary>
Public Class FormMainTests
    Private Const Modbus As Integer = 3, Actual As Integer = 4

    Private Shared Function Slave1() As MbGroup
        Return Group(1, "Slave 1",
            Reg(100, "volt", "u16", 0.1, "V"), Reg(101, "temp", "s16"), Reg(102, "energy", "s32L"),
            Reg(104, "alarm", "b3"), Reg(105, "pump", "u16", valDp:=OnOff),
            Reg(106, "pairA", "b12&3"), Reg(107, "pairB", "b12&3"))
    End Function

    <Fact>
    Public Sub PollDecodesEachTypeIntoTableChartEventsAndLog()
        Dim uid As String = "Poll" & DateTime.Now.Ticks
        ' Slave 2's second group starts at the address of slave 1's longer group.
        Dim f As FormMain = OpenMain(SaveProfile(uid, Slave1(), Group(2, "Slave 2", Reg(200, "status", "h4")),
                                                 Group(2, "Same start", Reg(100, "volt2", "u16"), Reg(102, "energy2", "s32L"))))
        Try
            Connect(f.ConnectToolStripMenuItem)
            Assert.True(WaitFor(Function() Cell(f, "energy2", Actual) <> "" AndAlso f.DataGridViewEvents.Rows.Count > 1))
            Assert.Equal({"1234", "-65535"}, {Cell(f, "volt2", Actual), Cell(f, "energy2", Actual)})
            Assert.Equal("123.4 V", Cell(f, "volt", Actual))
            Assert.Equal("1234", Cell(f, "volt", Modbus))
            Assert.Equal("-2", Cell(f, "temp", Actual))
            Assert.Equal("-65535", Cell(f, "energy", Actual))
            Assert.Equal("1", Cell(f, "alarm", Actual))
            Assert.Equal("ON", Cell(f, "pump", Actual))
            Assert.Equal("1", Cell(f, "pairA", Actual))
            Assert.Equal("0", Cell(f, "pairB", Actual))
            Assert.Equal("0x00ff", Cell(f, "status", Actual))
            Assert.Equal("ON", f.DataGridViewEvents.Rows(0).Cells("pump").Value)
            Assert.True(f.ChartRealtime.Series("volt").Points.Count > 0)
            Assert.False(f.ChartRealtime.Series.Any(Function(s) s.Name = "pump"))

            ' The log rate equals the scan rate, so rows land after the first scans.
            Dim db As New SQLiteManager()
            db.Connect()
            Assert.True(WaitFor(Function() db.SelectData("SELECT * FROM " & uid).Count > 1))
            Dim row As List(Of LogData) = db.SelectData("SELECT * FROM " & uid)(0)
            Assert.Equal({"123.4", "ON"}, {row.First(Function(d) d.key = "volt").val.ToString(), row.First(Function(d) d.key = "pump").val})
            Assert.Equal("ON", db.ReadEvents(f.Model)(0)(1).val)
            db.Disconnect()
        Finally
            f.ExitToolStripMenuItem.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub SilentSlaveCountsTimeoutsWhileOtherGroupsUpdate()
        Dim f As FormMain = OpenMain(SaveProfile("Silent" & DateTime.Now.Ticks, Group(9, "Missing", Reg(300, "ghost", "u16")), Slave1()))
        Try
            Connect(f.ConnectToolStripMenuItem)
            Assert.True(WaitFor(Function() Cell(f, "volt", Actual) <> "" AndAlso f.LabelTxCnt.Text.Contains("Err = 2")))
            Assert.Equal("Timeout@Address 300", f.LabelCommError.Text)
            Assert.True(String.IsNullOrEmpty(Cell(f, "ghost", Actual)))
            ' A scan with a read error is neither charted nor logged.
            Assert.Equal(0, f.ChartRealtime.Series("volt").Points.Count)

            ' A long session: the counters pass 16 bits and polling goes on.
            For Each name As String In {"txCnt", "errCnt"}
                Dim counter As Reflection.FieldInfo = GetType(FormMain).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                counter.SetValue(f, Convert.ChangeType(If(name = "txCnt", 65530, 65535), counter.FieldType))
            Next
            Assert.True(WaitFor(Function() f.LabelTxCnt.Text Like "TX = #: Err = 6553[7-9]:*"), f.LabelTxCnt.Text)
            f.ConnectToolStripMenuItem.PerformClick()
            Assert.Equal("Connect...", f.ConnectToolStripMenuItem.Text)
        Finally
            f.ExitToolStripMenuItem.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub SlavesAtOneAddressKeepTheirOwnWords()
        ' Slave 9 never answers, so its word at 104 stays 0 while slave 1's is 8.
        Dim f As FormMain = OpenMain(SaveProfile("Overlap" & DateTime.Now.Ticks,
            Group(1, "Slave 1", Reg(104, "alarm", "b3")), Group(9, "Slave 9", Reg(104, "flag", "b5", valDp:=OnOff))))
        Try
            Connect(f.ConnectToolStripMenuItem)
            Assert.True(WaitFor(Function() Cell(f, "alarm", Actual) = "1" AndAlso Not f.LabelTxCnt.Text.Contains("Err = 0:")))
            Assert.Equal({0US}, f.Model.data(1).data)

            ' A bit written to slave 9 keeps the other bits of slave 9's word.
            EditRegister(f, "flag", Sub(d) d.CbValue.SelectedItem = "ON", cancelAfter:=True)
            Assert.True(WaitFor(Function() f.TbDebug.Text.Contains("TX: 09 06")))
            Assert.Contains("TX: 09 06 00 68 00 20", f.TbDebug.Text)
        Finally
            f.ExitToolStripMenuItem.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub RowsWrapToTheNextColumnGroup()
        ' With three rows, group B's remark takes the last row and b1 starts the second column group.
        Dim f As FormMain = OpenMain(Rows(3, SaveProfile("Wrap" & DateTime.Now.Ticks, Group(1, "A", Reg(100, "a1", "u16")), Group(1, "B", Reg(101, "b1", "u16")))))
        Try
            Dim b1 As MbRegister = f.Model.data(1).registers(0)
            Assert.Equal({0, 6}, {b1.row_id, b1.col_id})
            Assert.Equal({"A", "b1"}, {f.DataGridViewStatus.Rows(0).Cells(2).Value, f.DataGridViewStatus.Rows(0).Cells(7).Value})

            ' A column group filled to its last row keeps its View boxes editable.
            CallPrivate(f, "OpenModelFile", Rows(2, SaveProfile("Full" & DateTime.Now.Ticks, Group(1, "Only", Reg(100, "volt", "u16")))))
            Assert.False(f.DataGridViewStatus.Rows(1).Cells(5).ReadOnly)
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>Sets a saved profile's View Rows and returns its path.</summary>
    Private Shared Function Rows(count As Integer, path As String) As String
        Dim md As ModelData = MyFunction.ReadModelFile(path)
        md.row = count
        Assert.True(MyFunction.SaveModelFile(path, md))
        Return path
    End Function

    ''' <summary>
    ''' Double-clicks a register's Actual Value, enters a value and sends it; closes the dialog
    ''' right after when no reply will close it.
    ''' </summary>
    Private Shared Sub EditRegister(f As FormMain, key As String, fill As Action(Of DialogEditRegister), Optional cancelAfter As Boolean = False)
        Dim r As MbRegister = f.Model.data.SelectMany(Function(g) g.registers).First(Function(x) x.key = key)
        WhenShown(Of DialogEditRegister)(Sub(d)
                                            fill(d)
                                            d.OK_Button.PerformClick()
                                            If cancelAfter Then d.Cancel_Button.PerformClick()
                                        End Sub)
        CallPrivate(f, "DataGridViewStatus_CellDoubleClick", f.DataGridViewStatus, New DataGridViewCellEventArgs(r.col_id + Actual, r.row_id))
    End Sub

    <Fact>
    Public Sub EditedValuesAreWrittenAndReadBack()
        Dim f As FormMain = OpenMain(SaveProfile("Edit" & DateTime.Now.Ticks, Group(1, "Writable",
            Reg(110, "setpoint", "s16", 0.1), Reg(111, "total", "s32H"), Reg(113, "mode", "u16", valDp:=OnOff),
            Reg(114, "flag", "b5&9", valDp:=OnOff))))
        Try
            Connect(f.ConnectToolStripMenuItem)
            Assert.True(WaitFor(Function() Cell(f, "flag", Actual) = "OFF"))
            EditRegister(f, "setpoint", Sub(d) d.TbValue.Text = "-12.5")
            EditRegister(f, "total", Sub(d) d.TbValue.Text = "-70000")
            EditRegister(f, "mode", Sub(d) d.CbValue.SelectedItem = "ON")
            EditRegister(f, "flag", Sub(d) d.CbValue.SelectedItem = "ON")
            Assert.True(WaitFor(Function() Cell(f, "flag", Actual) = "ON" AndAlso Cell(f, "total", Actual) = "-70000"))
            Assert.Equal("-12.5", Cell(f, "setpoint", Actual))
            Assert.Equal("-125", Cell(f, "setpoint", Modbus))
            Assert.Equal("ON", Cell(f, "mode", Actual))
            ' Both bits of the pair are set in the cached word.
            Assert.Equal(&H220US, f.Model.data(0).data(4))
            ' s32H sends the high word first.
            Assert.Equal({&HFFFEUS, &HEE90US}, f.Model.data(0).data.Skip(1).Take(2).ToArray())
        Finally
            f.ExitToolStripMenuItem.PerformClick()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheRecentListThatTheNextStartReopens()
        Dim path As String = SaveProfile("Recent" & DateTime.Now.Ticks, Slave1())
        Dim f As FormMain = OpenMain(path)
        f.ExitToolStripMenuItem.PerformClick()
        My.Settings.Reload()
        Assert.Contains(path, My.Settings.Recently)

        Dim again As New FormMain()
        again.Show()
        Try
            Assert.Equal(path, again.ModelFile)
            Assert.Equal(1, again.RecentOpenToolStripMenuItem.DropDownItems.Count)
            Assert.Equal("Slave 1", again.DataGridViewStatus.Rows(0).Cells(2).Value)
            Assert.Equal("volt", again.DataGridViewStatus.Rows(1).Cells(1).Value)
        Finally
            again.Close()
        End Try
    End Sub
End Class
