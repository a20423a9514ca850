''' <summary>
''' The Graph Plotter against the stand-in device that tests/run.sh starts: slave 1 holds 10000 = 5,
''' 10001 = &amp;HFFFF, 10002 = 300; slave 2 holds 200 = &amp;HFF, 201 = 0.
''' </summary>
Public Class FormPloterTests
    ''' <summary>
    ''' Stores the file name in the PlotterFile setting before the window is built, then pumps
    ''' messages until a slave window exists and is active. Callers can then index MdiChildren at
    ''' once. With an empty name the window still opens one slave window, which holds ID 1, address
    ''' 10000, length 100, signed, divisor 5.
    ''' </summary>
    Private Shared Function OpenPlotter(file As String) As FormPloter
        My.Settings.PlotterFile = file
        Dim p As New FormPloter()
        p.Show()
        Assert.True(WaitFor(Function() p.MdiChildren.Length > 0 AndAlso p.ActiveMdiChild IsNot Nothing))
        Return p
    End Function

    ''' <summary>Sets the read definition dialog's inputs, then presses OK or Cancel.</summary>
    Private Shared Sub Define(id As Integer, address As Integer, length As Integer, signed As Boolean, addrDiv As Integer, ok As Boolean)
        ' The dialog is modal and blocks the test thread, so Define only arms a timer handler;
        ' call it before the menu click that opens the dialog.
        WhenShown(Of DialogPlotterReadDefinition)(
            Sub(d)
                d.NudID.Value = id
                d.NudAddress.Value = address
                d.NudLength.Value = length
                d.CbSigned.Checked = signed
                d.NudAddrDiv.Value = addrDiv
                If ok Then d.OK_Button.PerformClick() Else d.Cancel_Button.PerformClick()
            End Sub)
    End Sub

    Private Shared Function Slave(p As FormPloter, id As Byte) As FormPlotterSlave
        ' Matches a window by its slave ID rather than its position or name; First throws when no
        ' window has that ID, which fails the test.
        Return p.MdiChildren.Cast(Of FormPlotterSlave)().First(Function(s) s.Slave.id = id)
    End Function

    <Fact>
    Public Sub ReadDefinitionShowsTheSlaveAndAppliesOnlyOnOk()
        Dim p As FormPloter = OpenPlotter("")
        Try
            Dim shown As String = Nothing
            ' This capture is armed before Define, and the assertion expects the initial values
            ' rather than those Define enters.
            WhenShown(Of DialogPlotterReadDefinition)(Sub(d) shown = $"{d.NudID.Value} {d.NudAddress.Value} {d.NudLength.Value} {d.CbSigned.Checked} {d.NudAddrDiv.Value}")
            Define(2, 100, 10, False, 2, True)
            p.SlaveDefinitionToolStripMenuItem.PerformClick()
            Assert.Equal("1 10000 100 True 5", shown)

            Dim s As FormPlotterSlave = p.MdiChildren(0)
            ' Besides Time, each register gets one column headed by its address as four digits:
            ' address 100 with length 10 gives 0100 through 0109.
            Assert.Equal("Time 0100 0101 0102 0103 0104 0105 0106 0107 0108 0109",
                         String.Join(" ", s.DataGridResults.Columns.Cast(Of DataGridViewColumn)().Select(Function(c) c.HeaderText)))
            With s.ChartResult.ChartAreas(0).AxisX
                ' The axis spans 0 to length minus 1 (9), and its interval follows the address
                ' divisor (2).
                Assert.Equal({0R, 9R, 2R}, {.Minimum, .Maximum, .Interval})
            End With
            Assert.Equal("TX = 0: Err = 0: ID = 2: Addr = 100: Len = 10:", s.LabelTxCnt.Text)
            Assert.False(s.Slave.signed)

            ' Cancel must leave the applied definition untouched, so ID, address and length stay
            ' 2, 100 and 10.
            Define(7, 1, 1, True, 1, False)
            p.SlaveDefinitionToolStripMenuItem.PerformClick()
            Assert.Equal({2, 100, 10}, {CInt(s.Slave.id), CInt(s.Slave.address), CInt(s.Slave.length)})
        Finally
            p.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectPollsEverySlaveWindowInTurn()
        Dim p As FormPloter = OpenPlotter("")
        Try
            ' File > New adds a window and opens its read definition.
            Define(2, 200, 2, False, 1, True)
            p.NewToolStripMenuItem.PerformClick()
            ' With the first window closed, the next one is numbered above the highest still open.
            Slave(p, 1).Close()
            Define(1, 10000, 100, True, 5, True)
            p.NewToolStripMenuItem.PerformClick()
            ' Names are sorted because the test does not rely on MdiChildren order.
            Assert.Equal({"Slave 2", "Slave 3"}, p.MdiChildren.Select(Function(c) c.Name).OrderBy(Function(n) n).ToArray())

            ' A poll delay of a second leaves the next read pending when Disconnect comes.
            Connect(p.ConnectToolStripMenuItem, Sub(d) d.TbDelay.Text = "1000")
            ' Slave(p, 1) is now the window named Slave 3, since the lookup goes by slave ID and
            ' not by window name.
            Dim first As FormPlotterSlave = Slave(p, 1), second As FormPlotterSlave = Slave(p, 2)
            Assert.True(WaitFor(Function() first.DataGridResults.Rows.Count > 0 AndAlso second.DataGridResults.Rows.Count > 0))
            ' Cell 0 is the Time column. Signed slave 1 shows &HFFFF as -1, while unsigned slave 2
            ' shows &HFF as 255.
            Assert.Equal({"5", "-1", "300"}, {1, 2, 3}.Select(Function(c) CStr(first.DataGridResults.Rows(0).Cells(c).Value)).ToArray())
            Assert.Equal({"255", "0"}, {1, 2}.Select(Function(c) CStr(second.DataGridResults.Rows(0).Cells(c).Value)).ToArray())
            ' Slave 1 gets one chart point per register, so 100 points.
            Assert.Equal(100, first.ChartResult.Series(0).Points.Count)
            Assert.Equal(2, second.ChartResult.Series(0).Points.Count)
            ' The same menu item disconnects once connected. WaitFor with a condition that never
            ' holds just pumps messages for the full 2 seconds, and the counters must stay
            ' unchanged.
            Dim sent As Integer = first.txCnt + second.txCnt
            p.ConnectToolStripMenuItem.PerformClick()
            Assert.Equal("Connect...", p.ConnectToolStripMenuItem.Text)
            WaitFor(Function() False, 2)
            Assert.Equal(sent, first.txCnt + second.txCnt)
            Assert.Equal({"Not Connected", "Not Connected"}, {first.LabelCommError.Text, second.LabelCommError.Text})
        Finally
            p.Close()
        End Try
    End Sub

    <Fact>
    Public Sub CountersGoPastSixteenBits()
        Dim p As FormPloter = OpenPlotter("")
        Try
            ' The device refuses a read of 126 registers, so every poll counts an error.
            Define(1, 0, 126, False, 1, True)
            p.SlaveDefinitionToolStripMenuItem.PerformClick()
            Dim s As FormPlotterSlave = p.MdiChildren(0)
            ' Both counters start at the 16-bit maximum, so a few failing polls carry them past
            ' it. Reaching more than 65536 needs at least two errors.
            s.txCnt = 65535
            s.errCnt = 65535
            Connect(p.ConnectToolStripMenuItem)
            Assert.True(WaitFor(Function() s.errCnt > 65536))
            Assert.Equal("Illegal_Data_Value", s.LabelCommError.Text)
        Finally
            p.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SavedLayoutReopensWithEachSlaveDefinition()
        ' GetTempFileName creates the file, so Save writes to an existing path.
        Dim file As String = IO.Path.GetTempFileName()
        Dim p As FormPloter = OpenPlotter("")
        Try
            Define(3, 40, 4, False, 2, True)
            p.NewToolStripMenuItem.PerformClick()
            ' Save As stores the chosen file as the one to reopen, then saves.
            CallPrivate(p, "SaveRecently", file)
            p.SaveToolStripMenuItem.PerformClick()
        Finally
            p.Close()
        End Try

        Dim other As String = IO.Path.GetTempFileName()
        ' This file is written directly with one slave (ID 5), so nothing in it comes from the
        ' window.
        Dim one As New PlotterData()
        one.slaves.Add(New PlotterData.Slave(5, 0, 2, False, 1, True))
        Assert.True(MyFunction.SavePlotterFile(other, one))

        Dim q As FormPloter = OpenPlotter(file)
        Try
            ' The saved layout held the default window plus the one added with ID 3, so both
            ' definitions come back, sorted for comparison.
            Assert.Equal({"1 10000 100 True 5", "3 40 4 False 2"},
                         q.MdiChildren.Cast(Of FormPlotterSlave)().Select(Function(s) $"{s.Slave.id} {s.Slave.address} {s.Slave.length} {s.Slave.signed} {s.Slave.addrDiv}").OrderBy(Function(x) x).ToArray())
            ' Save after opening another file writes that file and leaves the first.
            CallPrivate(q, "OpenPlotterFile", other)
            q.SaveToolStripMenuItem.PerformClick()
            ' The first file keeps its two slaves, and the second file's stored name equals its
            ' path.
            Assert.Equal(2, MyFunction.ReadPlotterFile(file).slaves.Count)
            Assert.Equal(other, MyFunction.ReadPlotterFile(other).name)
        Finally
            q.Close()
        End Try
    End Sub
End Class
