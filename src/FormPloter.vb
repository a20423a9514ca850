' Runs a Modbus plotter window that hosts one child window per slave definition and polls the
' children one at a time over a serial link. Settings are read from a plotter file when the window
' opens and written back when saved. Each child's definition becomes one child window in
' InitSlaves. Connecting starts a chain in which MB_Read sends one request, MB_Response hands the
' reply to the child with the matching TaskID, and a one-shot timer waits poll_delay before
' advancing slaveCnt and reading again. Disconnecting, or closing every child, stops the timer and
' ends the chain.
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Timers

Public Class FormPloter

    ''' <summary>
    ''' Master for the current connection; a new instance is made on every connect.
    ''' </summary>
    Dim MB As ModbusMaster = Nothing
    Dim TimerDelay As System.Timers.Timer = Nothing
    ''' <summary>
    ''' Index into MdiChildren of the child to poll next; MB_Read wraps it back to 0 when it runs
    ''' past the end.
    ''' </summary>
    Dim slaveCnt As Integer = 0
    ''' <summary>
    ''' Document loaded from and saved to the plotter file; Settings.slaves is rebuilt from the open
    ''' children on save.
    ''' </summary>
    Dim Settings As PlotterData = Nothing
    ''' <summary>
    ''' Path that Save writes to; empty until a file is opened or saved as, which makes Save fall
    ''' back to Save As.
    ''' </summary>
    Dim MyFile As String = Nothing
    ReadOnly PlotterSlave As FormPlotterSlave = Nothing

    Private Sub FormPloter_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The last used file is reopened; when it can't be read, a document with one default slave
        ' is used and MyFile stays empty.
        Settings = MyFunction.ReadPlotterFile(My.Settings.PlotterFile)
        If IsNothing(Settings) Then
            Settings = New PlotterData()
            Settings.slaves.Add(New PlotterData.Slave())
        Else
            MyFile = My.Settings.PlotterFile
        End If
        Me.WindowState = Settings.vWinSt
        InitSlaves()
    End Sub

    Private Sub FormPloter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Polling stops with the window, so that no pending read runs on the closed window.
        If Not IsNothing(MB) Then MB_Stop()
    End Sub

    Private Sub MB_Start()
        ' slaveCnt is reset so polling begins at the first child.
        MB = New ModbusMaster(Settings.serial)
        AddHandler MB.ModbusResponse, AddressOf MB_Response
        AddHandler MB.Debugging, AddressOf MB_Debugging
        slaveCnt = 0
        If MB.Connect(My.Settings.COM_Port) Then
            SetConnectToolStripMenuItem("Disconnect...")
            ' Only the first read is sent here; later reads are started by the timer that
            ' MB_Response arms.
            MB_Read()
        Else
            MyFunction.ShowError("ไม่สามารถเชื่อมต่อด้วย Serial ได้! กรุณาตรวจสอบ USB adapter")
            ' A failed connection only marks the children; the menu keeps its text, so the next
            ' click opens the connect dialog again.
            UpdateAllSlaveStatus("Not Connected")
        End If
    End Sub

    Private Sub MB_Stop()
        ' The timer is stopped before disconnecting so that a pending elapse does not send a read
        ' on a closed connection.
        Stop_TimerDelay()
        MB.Disconnect()
        UpdateAllSlaveStatus("Not Connected")
        SetConnectToolStripMenuItem("Connect...")
    End Sub

    Private Sub MB_Read()

        ' With no child windows there is nothing to poll, so the connection is closed. This runs on
        ' the window's thread, from Connect or from the timer.
        If Me.MdiChildren.Length = 0 Then
            MB_Stop()
            Exit Sub
        End If
        ' Wraps the round robin and also covers children closed since the last read; with three
        ' children the index runs 0, 1, 2, then 3 becomes 0.
        If slaveCnt >= Me.MdiChildren.Length Then
            slaveCnt = 0
        End If
        Dim slave As FormPlotterSlave = Me.MdiChildren(slaveCnt)
        ' txCnt counts requests sent to this child; the reload command resets it.
        slave.txCnt += 1
        MB.ReadHoldingRegisters(slave.TaskID, slave.Slave.id, slave.Slave.address, slave.Slave.length)
    End Sub

    Private Sub MB_Response(sender As Object, e As ModbusResponseEventArgs)

        ' Replies are matched by TaskID rather than by position, so a reply for a child that has
        ' since closed is dropped.
        For Each f As Form In Me.MdiChildren
            Dim slave As FormPlotterSlave = f
            If slave.TaskID = e.Response.TaskID Then
                slave.ShowResult(e.Response)
                Exit For
            End If
        Next

        ' The next read is armed even when no child matched, so one lost reply does not stop
        ' polling.
        Start_TimerDelay(Settings.poll_delay)
    End Sub

    Private Sub MB_Debugging(sender As Object, e As MessageEventArgs)
        Console.WriteLine(e.Message)
    End Sub

    Private Sub Start_TimerDelay(ms As Integer)
        ' After MB_Stop the master is no longer connected, so a late reply does not restart
        ' polling.
        If MB.Connected = False Then Exit Sub

        If Not IsNothing(TimerDelay) Then
            ' The old timer's handler is detached so an earlier timer cannot also call
            ' TimerDelay_Elapsed.
            RemoveHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
        End If
        TimerDelay = New System.Timers.Timer(ms)
        ' Elapsed is raised on the window's thread, where child windows open and close, so that
        ' slaveCnt and the child list are not used from two threads at once.
        TimerDelay.SynchronizingObject = Me

        AddHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
        ' One-shot timer: each elapse triggers exactly one read.
        TimerDelay.AutoReset = False
        TimerDelay.Enabled = True
        TimerDelay.Start()
    End Sub

    Private Sub Stop_TimerDelay()
        ' Detaching the handler and disabling the timer leaves no path back into MB_Read until
        ' MB_Start runs.
        If Not IsNothing(TimerDelay) Then
            RemoveHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
            TimerDelay.Enabled = False
        End If
    End Sub

    Private Sub TimerDelay_Elapsed(sender As Object, e As ElapsedEventArgs)
        ' Advances to the next child only after the delay, so each child gets one request per
        ' round.
        slaveCnt += 1
        MB_Read()
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click

        Dim slave = New PlotterData.Slave()
        Settings.slaves.Add(slave)
        AddSlave(slave)
        ' Opens the definition dialog for the new child, which is the active child after Show.
        SlaveDefinitionToolStripMenuItem.PerformClick()
    End Sub

    Private Sub AddSlave()
        AddSlave(New PlotterData.Slave())
    End Sub

    Private Sub AddSlave(slave As PlotterData.Slave)

        ' The new child is numbered one above the highest TaskID open, so that no two children
        ' share a name or a TaskID after one was closed.
        Dim newCnt As Integer = 1
        For Each f As Form In Me.MdiChildren
            Dim child As FormPlotterSlave = f
            ' For example, with children whose TaskIDs are 1 and 3, the new child gets 4; with no
            ' children it gets 1.
            newCnt = Math.Max(newCnt, child.TaskID + 1)
        Next
        Dim newChildForm As FormPlotterSlave = New FormPlotterSlave()
        With newChildForm
            .Name = "Slave " & newCnt.ToString
            .TaskID = CUShort(newCnt)
            .Slave = slave
            .MdiParent = Me
            ' The saved size and location are applied only when the saved window state is 0 and a
            ' size was saved; otherwise the child keeps its default placement.
            If Not slave.vWinSt = 0 Then
            ElseIf slave.vSize.IsEmpty Then
            ElseIf IsNothing(slave.vLocation) Then
            Else
                .Size = slave.vSize
                .Location = slave.vLocation
            End If

            .WindowState = slave.vWinSt
            .Show()
        End With
    End Sub

    Private Sub ConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectToolStripMenuItem.Click

        ' The menu text doubles as the connection state, set by SetConnectToolStripMenuItem.
        If ConnectToolStripMenuItem.Text.Equals("Connect...") Then
            Dim dlg = New DialogConnection()
            dlg.MySerialSettings = Settings.serial
            dlg.ScanRate = Settings.scanrate
            dlg.PollDelay = Settings.poll_delay
            ' LogRate and ChartRange are passed as -1 and not read back.
            dlg.LogRate = -1
            dlg.ChartRange = -1

            ' Settings change only when the dialog is not cancelled, and a new connection is then
            ' opened with them.
            If dlg.ShowDialog() <> DialogResult.Cancel Then
                Settings.serial = dlg.MySerialSettings
                Settings.scanrate = dlg.ScanRate
                Settings.poll_delay = dlg.PollDelay
                Call MB_Start()
            End If
        Else
            Call MB_Stop()
        End If
    End Sub

    Private Delegate Sub InvokeWithString(ByVal text As String)
    Private Delegate Sub InvokeWithTextColor(ByVal text As String, ByVal value As System.Drawing.Color)

    Private Sub SetConnectToolStripMenuItem(ByVal mess As String)
        ' Calls from another thread are re-invoked on the window's thread before the menu is
        ' touched.
        If MenuStrip1.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetConnectToolStripMenuItem)
            Me.Invoke(d, New Object() {mess})
        Else
            ConnectToolStripMenuItem.Text = mess
        End If
    End Sub

    Private Sub UpdateAllSlaveStatus(ByVal mes As String)

        For Each f As Form In Me.MdiChildren
            Dim slave As FormPlotterSlave = f
            slave.SetLabelCommError(mes)
        Next
    End Sub

    Private Sub SlaveDefinitionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SlaveDefinitionToolStripMenuItem.Click

        ' Works on the active child only; with no child open nothing happens.
        Dim slave As FormPlotterSlave = Me.ActiveMdiChild
        If IsNothing(slave) Then Exit Sub

        Console.WriteLine("SlaveDefinition...{0}", slave.Name)
        Dim def As PlotterData.Slave = slave.Slave
        Dim dlg = New DialogPlotterReadDefinition()
        dlg.ID = def.id
        dlg.Address = def.address
        dlg.Length = def.length
        dlg.Signed = def.signed
        dlg.AddrDiv = def.addrDiv
        With dlg
            If .ShowDialog() = DialogResult.OK Then
                ' The narrowing conversions throw OverflowException when a dialog value is outside
                ' the Byte or UShort range.
                slave.Slave.id = CByte(.ID)
                slave.Slave.address = CUShort(.Address)
                slave.Slave.length = CUShort(.Length)
                slave.Slave.signed = .Signed
                slave.Slave.addrDiv = CUShort(.AddrDiv)
                ' The child resets its results to match the new definition.
                slave.InitResult()
            End If
        End With

    End Sub

    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToolStripMenuItem.Click

        If String.IsNullOrEmpty(MyFile) Then
            ' Save As stores the chosen path in MyFile and then clicks Save again, which then
            ' takes the path below.
            SaveAsToolStripMenuItem.PerformClick()
            Exit Sub
        End If

        Settings.vWinSt = Me.WindowState
        Settings.name = MyFile
        ' The list is rebuilt from the open children, so closed children are dropped and each
        ' child's current size, location and state are kept.
        Settings.slaves.Clear()

        For Each f As Form In Me.MdiChildren
            Dim slave As FormPlotterSlave = f
            slave.Slave.vSize = slave.Size
            slave.Slave.vLocation = slave.Location
            slave.Slave.vWinSt = slave.WindowState
            Settings.slaves.Add(slave.Slave)
        Next

        If MyFunction.SavePlotterFile(MyFile, Settings) = False Then
            MyFunction.ShowError("บันทึกไม่สำเร็จ!")
        Else
            ' The title shows the saved name only after the write succeeded.
            Me.Text = "Modbus Ploter | " & Settings.name
        End If


    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        SaveFileDialog1.FileName = "MbPlotter1"
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Call SaveRecently(SaveFileDialog1.FileName)
            SaveToolStripMenuItem.PerformClick()
        End If
    End Sub

    Private Sub SaveRecently(ByVal f As String)
        MyFile = f
        ' Stored in the application settings so that the window's Load reopens this file.
        My.Settings.PlotterFile = f
        My.Settings.Save()

    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Call OpenPlotterFile(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub OpenPlotterFile(f As String)
        Console.WriteLine("Open file: {0}", f)
        Dim cfg = MyFunction.ReadPlotterFile(f)
        ' On a read failure the current document and children are left as they are.
        If IsNothing(cfg) Then
            MyFunction.ShowError("ไม่สามารถเปิดไฟล์ได้!")
            Exit Sub
        End If
        Settings = cfg
        ' Save writes to the file that was opened.
        Call SaveRecently(f)
        InitSlaves()
    End Sub

    Private Sub InitSlaves()
        ' Existing children are closed before the document's slaves are added, so the window shows
        ' only the loaded definitions.
        For Each f As Form In Me.MdiChildren
            Dim slave As FormPlotterSlave = f
            slave.Close()
        Next
        Me.Text = "Modbus Ploter | " & Settings.name
        For Each p In Settings.slaves
            AddSlave(p)
        Next

    End Sub
    Private Sub MenuStrip1_ItemAdded(sender As Object, e As ToolStripItemEventArgs) Handles MenuStrip1.ItemAdded
        ' https://stackoverflow.com/questions/2218695/how-to-avoid-system-menu-icon-for-form-and-only-have-close-min-and-max-buttons
        If e.Item.GetType().Name = "SystemMenuItem" Then
            MenuStrip1.Items.RemoveAt(0)
        End If

    End Sub

    Private Sub ExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportToolStripMenuItem.Click

        Call CSVBuilderFromTable()

    End Sub

    Private Sub CSVBuilderFromTable()

        Dim activeSlave As FormPlotterSlave = Me.ActiveMdiChild
        If IsNothing(activeSlave) Then Exit Sub

        Dim myDataGrid As DataGridView = activeSlave.DataGridResults

        Dim nMaxLimitRows As Integer = 500
        Dim nFieldName As New List(Of String)
        ' The header row uses the grid's column header texts in column order.
        For i As Integer = 0 To myDataGrid.Columns.Count - 1
            nFieldName.Add(myDataGrid.Columns.Item(i).HeaderText)
        Next

        Dim nStringBuilder As New StringBuilder(String.Join(",", nFieldName))
        nStringBuilder.Append(Environment.NewLine)
        If String.IsNullOrEmpty(SaveFileDialog2.FileName) Then
            SaveFileDialog2.FileName = activeSlave.Name
        End If

        If SaveFileDialog2.ShowDialog() = DialogResult.OK Then
            ' Last row index, not a count; the loop below runs from 0 to this value inclusive.
            Dim nRowsCount As Integer = myDataGrid.Rows.Count - 1
            Dim nStreamWriter As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog2.FileName, False)
            For i As Integer = 0 To nRowsCount
                For ii As Integer = 0 To myDataGrid.Columns.Count - 1

                    Dim val As String = myDataGrid.Rows(i).Cells(ii).Value

                    ' Values holding a comma are wrapped in quotes; every row ends with a trailing
                    ' comma.
                    If val.Contains(",") Then val = """" & val & """"
                    nStringBuilder.Append(val & ",")
                Next
                nStringBuilder.Append(Environment.NewLine)
                ' The buffer is written and cleared on row indexes 0, 500, 1000 and so on, and on
                ' the last row, so memory holds at most 500 rows of text.
                If i = nRowsCount OrElse i Mod nMaxLimitRows = 0 Then
                    Try
                        nStreamWriter.Write(nStringBuilder)
                    Catch ex As System.Exception
                        Console.WriteLine("ERROR: " & ex.Message)
                        ' On a write error ShowWriteError receives the open writer and the export
                        ' stops without the success prompt.
                        MyFunction.ShowWriteError(SaveFileDialog2.FileName, ex, nStreamWriter)
                        Exit Sub
                    End Try

                    nStringBuilder = New StringBuilder()
                    Console.WriteLine("saved {0} rows", i)

                End If
            Next
            nStreamWriter.Close()

            Dim ans = MyFunction.ShowConfirm("บันทึกไฟล์สำเร็จ: " & SaveFileDialog2.FileName & vbNewLine & vbNewLine & "คุณต้องการเปิดไฟล์หรือไม่?")
            If ans = MsgBoxResult.Yes Then
                ' Opens the exported file with the program the system associates with it.
                Process.Start(SaveFileDialog2.FileName)
            End If
        End If
    End Sub
    Private Sub ReloadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReloadToolStripMenuItem.Click
        ' Clears the results of every child, not just the active one; the connection and polling
        ' are not touched.
        For Each f As Form In Me.MdiChildren
            Dim slave As FormPlotterSlave = f
            slave.DataGridResults.Rows.Clear()
            ' Only the chart's first series is cleared.
            slave.ChartResult.Series(0).Points.Clear()
            slave.txCnt = 0
            slave.errCnt = 0
        Next
    End Sub
End Class
