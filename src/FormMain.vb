' Main window of a serial Modbus monitor. It loads a profile (ModelData) of register groups and
' lays every register out in a grid, reads each group in turn from its slave, and decodes the
' replies into grid cells, chart series and an events table, which it also logs to SQLite. Polling
' is a chain rather than a loop. MB_Start sends the first read, and each ModbusResponse is handled
' by MB_Response, which decodes it through Set_MB_Results and then sends the next read, either at
' once or through the one-shot TimerDelay. groupN, txCnt, rError, logMsCnt and EditRegTask are
' shared along that chain. A pending register write (EditRegTask nonzero) pauses it, and task id 0
' is kept for PM3P scaler reads.
Imports System.ComponentModel
Imports System.Timers
Imports Newtonsoft.Json

Public Class FormMain

    ''' <summary>
    ''' Created anew by each MB_Start; MB_Stop disconnects it but leaves the instance, so MB being
    ''' non-Nothing does not mean connected.
    ''' </summary>
    Private MB As ModbusMaster = Nothing
    ''' <summary>
    ''' Index into Model.data of the group whose read is in flight; MB_Response advances it after
    ''' every reply and resets it to 0 at the end of a cycle.
    ''' </summary>
    Private groupN As Integer = 0
    ''' <summary>
    ''' One-shot System.Timers timer, rebuilt by each Start_TimerDelay; its Elapsed event fires on a
    ''' thread-pool thread and calls MB_Read, which is why UI updates go through the Invoke helpers.
    ''' </summary>
    Private TimerDelay As Timers.Timer = Nothing
    ''' <summary>
    ''' Dialog opened by a double-click on an Actual Value cell; Nothing when no edit is in
    ''' progress, and EditDialog_SetLabelResult checks for that.
    ''' </summary>
    Private EditRegDialog As DialogEditRegister = Nothing
    ''' <summary>
    ''' Register being edited and the slave id of its group, both set together in
    ''' DataGridViewStatus_CellDoubleClick and used by the MB_WriteReg overloads.
    ''' </summary>
    Private EditReg As MbRegister = Nothing
    Private EditRegID As Byte = 0
    ''' <summary>
    ''' Task id of the pending write, or 0 when none; while nonzero, MB_Response does not advance or
    ''' reschedule polling.
    ''' </summary>
    Private EditRegTask As UInt16 = 0
    ''' <summary>
    ''' The text EditDialog_SetLabelResult compares against to decide whether to auto-close the edit
    ''' dialog.
    ''' </summary>
    Private Const Response_OK As String = "Response OK"
    Private DB As SQLiteManager = Nothing
    ''' <summary>
    ''' Set by any failed read during a polling cycle; at the end of the cycle it suppresses the
    ''' chart, log and label updates and is then cleared.
    ''' </summary>
    Private rError As Boolean = False

    Private Const EVENTS_MAX As Integer = 50
    ''' <summary>
    ''' The loaded profile; CreateTable, the poll chain and most handlers read it, so most menu
    ''' actions are only enabled after CreateTable has run.
    ''' </summary>
    Public Property Model As ModelData = Nothing
    Public Property ModelFile As String = Nothing

    ''' <summary>
    ''' Holding-register address read with task id 0 to get a slave's scaler for registers converted
    ''' with FnConvert.PM3P.
    ''' </summary>
    Private Const PM3P_SCALER_ADDR As Integer = 24
    ''' <summary>
    ''' One PMDev per slave id that has PM3P registers; a Scaler of 0 means not read yet, and
    ''' MB_Read reads it before that slave's group data.
    ''' </summary>
    Private pm3p As List(Of PMDev)

    ' Recently File
    Private RecentFiles As List(Of String)
    ''' <summary>
    ''' Cap on both the recent-file menu items and RecentFiles, which are kept in the same order so
    ''' that an index in one names the same file in the other.
    ''' </summary>
    Private Const RECENT_FILE_MAX As Integer = 20

    ' DataGridViewStatus Header
    Private Const Col_Address As Integer = 0
    Private Const Col_Key As Integer = 1
    Private Const Col_Title As Integer = 2
    Private Const Col_Modbus As Integer = 3
    Private Const Col_Actual As Integer = 4
    Private Const Col_View As Integer = 5
    ''' <summary>
    ''' Column names are these headers suffixed with the column-group index (e.g. "View2"); the cell
    ''' handlers recognise a column type by the prefix and subtract the Col_ offset to find the
    ''' group's first column.
    ''' </summary>
    Private ReadOnly ColHeader As String() = {"Address", "Key", "Title", "Modbus Value", "Actual Value", "View"}
    ''' <summary>
    ''' Number of six-column groups laid side by side, computed in CreateTable as
    ''' registers-plus-groups divided by Model.row, rounded up.
    ''' </summary>
    Private NumColGroup As Integer = 0

    ' Counter
    Private txCnt As UInt16 = 0
    Private errCnt As Integer = 0
    ''' <summary>
    ''' Sum of the timer delays scheduled while connected since the last log save; compared with
    ''' Model.lograte at the end of each cycle.
    ''' </summary>
    Private logMsCnt As Integer = 0
    ''' <summary>
    ''' Start of the session, used as time zero for the chart when Model.x_axis selects elapsed
    ''' seconds.
    ''' </summary>
    Private tStarted As DateTime

    Public Const DATETIME_FORMAT As String = "yyyy-MM-dd HH:mm:ss.fff"
    Public Const DATE_FORMAT As String = "yyyy-MM-dd"
    Public Const TIME_FORMAT As String = "HH:mm:ss.fff"

    ''' <summary>
    ''' Fixed RGB palette that ChartColorToolStripMenuItem_Click hands out, in order, to the enabled
    ''' numeric series.
    ''' </summary>
    Public ReadOnly UCOLORS As New List(Of Integer()) From {
        New Integer() {255, 0, 0},
        New Integer() {255, 0, 255},
        New Integer() {0, 255, 0},
        New Integer() {255, 255, 0},
        New Integer() {0, 0, 255},
        New Integer() {0, 255, 255},
        New Integer() {&HFF, &HB6, &HC1}
    }

    ''' <summary>
    ''' Rebuilds the recent-file menu from the JSON list in My.Settings.Recently and loads the
    ''' newest profile that can still be read, if any. Files that are missing or unreadable are
    ''' dropped from the list.
    ''' </summary>
    Private Sub FormMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = "eModbus V" & My.Application.Info.Version.ToString

        ' สร้างกลุ่ม PM3P และ Scaler Factor
        pm3p = New List(Of PMDev)

        RecentFiles = New List(Of String)
        Dim recent As New List(Of String)

        Try
            ' A malformed setting only logs the exception; a Nothing result is checked next, so in
            ' either case the form starts with no profile.
            recent = JsonConvert.DeserializeObject(Of List(Of String))(My.Settings.Recently)
        Catch ex As Exception
            Console.WriteLine("ERROR: " & ex.Message)
        End Try

        If Not IsNothing(recent) AndAlso recent.Count > 0 Then
            ' Walks from the oldest entry to the newest because InsertRecentOpenMenuItem inserts
            ' at the top; this way the menu ends up in the saved order.
            For i As Integer = recent.Count - 1 To 0 Step -1
                Dim f As String = recent(i)
                If My.Computer.FileSystem.FileExists(f) Then
                    Dim p As ModelData = MyFunction.ReadModelFile(f)
                    If Not IsNothing(p) Then
                        ' Index 0 is the most recently opened file, so only that one becomes the
                        ' current profile.
                        If i = 0 Then
                            Model = p
                            ModelFile = f
                            CreateTable()
                        End If

                        InsertRecentOpenMenuItem(p.uid, f)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the recent list and the profile's layout. The splitter position is stored as a
    ''' fraction of the container height, so CreateTable can restore it proportionally at a
    ''' different window size.
    ''' </summary>
    Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Polling stops with the window, however it is closed.
        MB_Stop()
        Try
            ' Save Application Settings
            My.Settings.Recently = JsonConvert.SerializeObject(RecentFiles, Formatting.Indented)
            ' The recent list is saved even when no profile is loaded.
            My.Settings.Save()

            ' Save Model's Setting
            If Not IsNothing(Model) Then
                ' Save Column Width
                Model.column_width = New List(Of Integer)
                ' Every grid column's width is saved, but CreateTable reads back only the first
                ' six entries, by position within a column group.
                For Each gCol As DataGridViewColumn In DataGridViewStatus.Columns
                    Model.column_width.Add(gCol.Width)
                Next

                ' Save Splitter Setting
                Model.splitter_distance = SplitContainer1.SplitterDistance / SplitContainer1.Height

                If Not MyFunction.SaveModelFile(ModelFile, Model) Then
                    AddErrorLog("ไม่สามารถบันทึกไฟล์การตั้งค่าได้!" & vbCrLf & ModelFile)
                End If
            End If

        Catch ex As Exception
            Console.WriteLine("ERROR: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a file to the top of the recent menu and list unless it is already listed, in which
    ''' case its position does not change. The menu item's ToolTipText carries the path that
    ''' RecentToolStripMenuItem_Click opens.
    ''' </summary>
    Private Sub InsertRecentOpenMenuItem(key As String, filename As String)
        If RecentFiles.Contains(filename) Then Return
        Dim mCol As ToolStripItemCollection = RecentOpenToolStripMenuItem.DropDownItems
        Dim mNew As New ToolStripMenuItem With {
            .Name = "RecentMenu" & mCol.Count.ToString,
            .Size = New Size(180, 22),
            .Text = key & " | " & filename,
            .ToolTipText = filename
        }
        ' Menu item and path are both inserted at index 0, keeping the two collections aligned for
        ' the removal in OpenModelFile.
        mCol.Insert(0, mNew)

        RecentFiles.Insert(0, filename)
        AddHandler mNew.Click, AddressOf RecentToolStripMenuItem_Click

        ' Only one item can be over the limit here, so dropping the last (oldest) entry from both
        ' collections restores the cap; for example, a 21st file removes index 20.
        If mCol.Count > RECENT_FILE_MAX Then
            mCol.RemoveAt(mCol.Count - 1)
            RecentFiles.RemoveAt(RecentFiles.Count - 1)
        End If

        RecentOpenToolStripMenuItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Loads a profile file and rebuilds the table. A file that cannot be parsed is reported and
    ''' removed from the recent menu at the same index it has in RecentFiles.
    ''' </summary>
    Private Sub OpenModelFile(filename As String)
        Dim md As ModelData = MyFunction.ReadModelFile(filename)
        If IsNothing(md) Then
            MyFunction.ShowError("รูปแบบไฟล์ไม่ถูกต้อง!" & vbCrLf & filename)

            For idx As Integer = 0 To RecentFiles.Count - 1
                If RecentFiles(idx).Equals(filename) Then
                    RecentOpenToolStripMenuItem.DropDownItems.RemoveAt(idx)
                    RecentFiles.RemoveAt(idx)
                    Exit For
                End If
            Next
        Else
            CreateTable(md, filename)
            InsertRecentOpenMenuItem(md.uid, filename)
        End If
    End Sub

    ''' <summary>
    ''' Shared click handler for all recent items; the path is read back from ToolTipText, not from
    ''' the displayed text.
    ''' </summary>
    Private Sub RecentToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim mnu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If Not IsNothing(mnu) Then
            OpenModelFile(mnu.ToolTipText)
        End If
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            OpenModelFile(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub CreateProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateProfileToolStripMenuItem.Click
        Dim dlg As New DialogProfile With {
            .Text = "Create New Profile"
        }
        If dlg.ShowDialog() = DialogResult.OK Then
            CreateTable(dlg.ModelChanged, dlg.ModelChangedFile)
            InsertRecentOpenMenuItem(dlg.ModelChanged.uid, dlg.ModelChangedFile)
        End If
    End Sub

    ''' <summary>
    ''' The dialog works on a ShallowCopy of the profile; the form's Model is replaced by the dialog
    ''' result only when OK is chosen.
    ''' </summary>
    Private Sub EditProfileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditProfileToolStripMenuItem.Click
        Dim dlg As New DialogProfile With {
            .Text = "Edits Profile",
            .ModelChanged = Model.ShallowCopy,
            .ModelChangedFile = ModelFile
        }
        If dlg.ShowDialog = DialogResult.OK Then
            CreateTable(dlg.ModelChanged, dlg.ModelChangedFile)
            InsertRecentOpenMenuItem(dlg.ModelChanged.uid, dlg.ModelChangedFile)
        End If
    End Sub

    Private Sub ConnectToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConnectToolStripMenuItem.Click
        ' The menu text doubles as the connection state: "Connect..." means disconnected. MB_Start
        ' and MB_Stop set it through SetConnectToolStripMenuItem.
        If ConnectToolStripMenuItem.Text.Equals("Connect...") Then
            Dim dlg As New DialogConnection With {
                .MySerialSettings = Model.serial,
                .ScanRate = Model.scanrate,
                .LogRate = Model.lograte,
                .LogDelete = Model.log_delete,
                .PollDelay = Model.poll_delay,
                .ChartSliding = Model.chart_sliding,
                .ChartRange = Model.chart_range,
                .XAxis = Model.x_axis
            }
            ' Any result other than Cancel writes the settings back into Model, then starts
            ' polling with them.
            If dlg.ShowDialog <> DialogResult.Cancel Then
                Model.serial = dlg.MySerialSettings
                Model.scanrate = dlg.ScanRate
                Model.lograte = dlg.LogRate
                Model.log_delete = dlg.LogDelete
                Model.poll_delay = dlg.PollDelay
                Model.chart_sliding = dlg.ChartSliding
                Model.chart_range = dlg.ChartRange
                Model.x_axis = dlg.XAxis

                ' The chart is rebuilt because x_axis may have switched between time and
                ' elapsed-seconds formats.
                CreateChart()
                MB_Start()
            End If
        Else
            MB_Stop()
        End If
    End Sub

    Private Sub DataLoggingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DataLoggingToolStripMenuItem.Click
        If Not IsNothing(Model) Then
            ' Reading the log history is refused while the serial link is connected.
            If Not IsNothing(MB) AndAlso MB.Connected Then
                ' Using datalogging, user have to disconnect from Modbus
                MyFunction.ShowError("คุณต้อง Disconnect อุปกรณ์ก่อน ถึงจะสามารถอ่านประวัติของ Data Log ได้")
                Return
            End If
            Dim dlg As New DialogDataLog With {
                .UID = Model.uid
            }
            dlg.ShowDialog()
        End If
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        MB_Stop()
        Close()
    End Sub

    ''' <summary>
    ''' Committing the check box at once makes CellValueChanged fire on the click, which
    ''' DataGridViewStatus_CellValueChanged relies on for the View toggles.
    ''' </summary>
    Private Sub DataGridViewStatus_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs)
        ' This event handler is raised when the current cell is in edit mode 
        ' and its value changes. Usually, when the user clicks a check box,
        ' its checked state immediately changes and the CellValueChanged event 
        ' is raised. However, in the case of the DataGridViewCheckBoxCell, its 
        ' value is not applied until the cell is committed (checks lose focus).
        If DataGridViewStatus.IsCurrentCellDirty Then
            DataGridViewStatus.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Makes md the current profile and rebuilds everything from it; the other CreateTable overload
    ''' works on Model as already set.
    ''' </summary>
    Private Sub CreateTable(md As ModelData, filename As String)
        Model = md
        ModelFile = filename

        Console.WriteLine("Reload...UID: {0}, Name: {1}, File: {2}", Model.uid, Model.name, ModelFile)
        CreateTable()
    End Sub

    ''' <summary>
    ''' Rebuilds the status grid, chart, database table and events table from Model, stopping any
    ''' polling first. Rows are filled top to bottom in one column group of Model.row rows, then
    ''' continue at row 0 of the next group to the right. Each register gets its row and
    ''' first-column position recorded for later updates. The two grid handlers are detached during
    ''' the fill, so programmatic cell writes do not count as user toggles.
    ''' </summary>
    Private Sub CreateTable()
        Console.WriteLine("Create table from...{0}", ModelFile)

        ConnectionToolStripMenuItem.Enabled = True
        ViewToolStripMenuItem.Enabled = True
        EditProfileToolStripMenuItem.Enabled = True
        ResetToolStripMenuItem.Enabled = True
        pm3p.Clear()

        ' Disconnect modbus
        MB_Stop()

        ' Time to create table header
        RemoveHandler DataGridViewStatus.CurrentCellDirtyStateChanged, AddressOf DataGridViewStatus_CurrentCellDirtyStateChanged
        ' Both handlers are attached again at the end, after every cell value is in place.
        RemoveHandler DataGridViewStatus.CellValueChanged, AddressOf DataGridViewStatus_CellValueChanged

        '--------------------------------------------------------------------------------------------------
        ' Style
        '--------------------------------------------------------------------------------------------------

        Text = "eModbus V" & My.Application.Info.Version.ToString & " | " & Model.uid & " | " & Model.name

        ' Starts from the group count because each group may need a remarks row of its own, then
        ' adds one row per register; this is an upper bound on the rows used.
        Dim numReg As Integer = Model.data.Count
        For Each mbGroup As MbGroup In Model.data
            numReg += mbGroup.registers.Count
        Next
        ' An empty profile leaves the previous grid, chart and database untouched.
        If numReg < 1 Then Return

        NumColGroup = 0
        ' Counts column groups as numReg divided by Model.row, rounded up; Model.row must be at
        ' least 1. Example: 25 rows over row=10 gives i = 25, 15, 5, stopping at 5/10 < 1, so 3
        ' groups; 20 rows gives i = 20 and 10, so 2 groups.
        For i As Integer = numReg To 1 Step -Model.row
            NumColGroup += 1
            If i / Model.row < 1 Then Exit For
        Next
        Console.WriteLine("Creating table...{0}x{1} from num_reg + num_group = {2}", NumColGroup, Model.row, numReg)

        ' Add header columns
        DataGridViewStatus.Columns.Clear()
        ' Every group gets the same six columns, named with the group index so that cell handlers
        ' can find a column's type and its group's first column.
        For g As Integer = 0 To NumColGroup - 1
            For i As Integer = 0 To ColHeader.Count() - 1
                Dim Key As String = ColHeader(i) & g.ToString
                Dim col As Integer
                If i = Col_View Then
                    Dim chkColumn As New DataGridViewCheckBoxColumn With {
                        .Name = Key,
                        .HeaderText = ColHeader(i)
                    }
                    ' View is the only editable column; its toggles drive series and events-column
                    ' visibility.
                    chkColumn.ReadOnly = False
                    chkColumn.SortMode = DataGridViewColumnSortMode.NotSortable
                    col = DataGridViewStatus.Columns.Add(chkColumn)
                Else
                    col = DataGridViewStatus.Columns.Add(Key, ColHeader(i))
                    ' In this branch i is never Col_View, so every non-View column becomes
                    ' read-only.
                    DataGridViewStatus.Columns.Item(col).ReadOnly = (i <> Col_View)
                    DataGridViewStatus.Columns.Item(col).SortMode = DataGridViewColumnSortMode.NotSortable
                    DataGridViewStatus.Columns.Item(col).DefaultCellStyle.Alignment = If(i = Col_Title, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.MiddleCenter)
                    If i = Col_Title Then
                        DataGridViewStatus.Columns.Item(col).Width = 200
                    End If
                End If
                ' Saved widths are applied by position within a group, so all groups share the
                ' widths of the first six saved columns; a saved width of 0 keeps the default.
                If Not IsNothing(Model.column_width) AndAlso Model.column_width.Count > i Then
                    If Model.column_width(i) > 0 Then
                        DataGridViewStatus.Columns.Item(col).Width = Model.column_width(i)
                    End If
                End If
            Next
        Next

        ' Add rows
        For row As Integer = 0 To Model.row - 1 Step 1
            ' Exactly Model.row rows; column groups provide the rest of the capacity.
            DataGridViewStatus.Rows.Add()
        Next
        Console.WriteLine("Rows: {0}", DataGridViewStatus.Rows.Count)

        ' Add MbBase
        Dim trow As Integer = 0
        Dim tgroup As Integer = 0
        Dim colStart As Integer = 0
        Dim cnt As Integer = 0
        ' Starting value for the last remarks written; a group gets a remarks row only when its
        ' remarks are nonempty and differ from the previous header, so consecutive groups with the
        ' same remarks share one header.
        Dim remark As String = "$#%}"

        For Each p As MbGroup In Model.data
            ' Store object for read during run time
            cnt = 0
            ' The While loop allows a remarks row to be placed before the first register without
            ' consuming a register.
            While cnt < p.registers.Count
                ' Starting column
                colStart = ColHeader.Count() * tgroup

                ' Write remark Row
                If cnt = 0 AndAlso Not String.IsNullOrEmpty(p.remarks) AndAlso Not remark.Equals(p.remarks) Then
                    ' The remarks header is a black row holding the text in the Title cell, and it
                    ' takes up a row of its own.
                    remark = p.remarks
                    For idx As Integer = 0 To ColHeader.Count() - 1
                        With DataGridViewStatus.Rows(trow).Cells(colStart + idx).Style
                            .BackColor = Color.Black
                            .ForeColor = Color.White
                        End With
                    Next
                    DataGridViewStatus.Rows(trow).Cells(colStart + Col_Title).Value = p.remarks
                    trow += 1

                    ' A header that fills the last row moves the first register to row 0 of the
                    ' next column group.
                    If trow = DataGridViewStatus.Rows.Count Then
                        trow = 0
                        tgroup += 1
                        colStart = ColHeader.Count() * tgroup
                    End If
                End If

                ' row_id and col_id record where this register's cells are; col_id is the group's
                ' first column, and the Col_ offsets are added to it to reach each cell.
                Dim reg As MbRegister = p.registers.Item(cnt)
                reg.row_id = trow
                reg.col_id = colStart

                DataGridViewStatus.Rows(trow).Cells(colStart + Col_Address).Value = reg.address
                DataGridViewStatus.Rows(trow).Cells(colStart + Col_Key).Value = reg.key
                DataGridViewStatus.Rows(trow).Cells(colStart + Col_Title).Value = reg.title
                DataGridViewStatus.Rows(trow).Cells(colStart + Col_View).Value = reg.view_ct

                cnt += 1
                trow += 1
                ' Wrap after the bottom row; with row=10, a register on row 9 sends the next one
                ' to row 0 of the next group.
                If trow = DataGridViewStatus.Rows.Count Then
                    trow = 0
                    tgroup += 1
                End If

                ' For PM3P scaler factor
                If reg.fn_cv = FnConvert.PM3P Then
                    ' Registers in a PM3P group add that slave id once, with scaler 0, so MB_Read
                    ' reads the scaler before the data.
                    Dim found As Boolean = False
                    For Each p3 As PMDev In pm3p
                        If p3.ID = p.id Then
                            found = True
                            Exit For
                        End If
                    Next
                    If Not found Then pm3p.Add(New PMDev(p.id, 0))
                End If
            End While
        Next

        ' Disable remaining cells of the column group the last register ended in. When it ended
        ' on the last row, the next group starts at row 0 and may not exist.
        colStart = ColHeader.Count() * tgroup
        ' Cells are greyed and made read-only one row at a time until the bottom of the column.
        While trow < DataGridViewStatus.Rows.Count AndAlso tgroup < NumColGroup
            For idx As Integer = 0 To ColHeader.Count() - 1
                With DataGridViewStatus.Rows(trow).Cells(colStart + idx)
                    .Style.BackColor = Color.WhiteSmoke
                    .ReadOnly = True
                End With
            Next
            trow += 1
        End While

        ' Set Splitter distance
        If Model.splitter_distance > 0 Then
            ' Converts the saved height fraction back to pixels, e.g. 0.4 of a 500-pixel container
            ' is 200.
            SplitContainer1.SplitterDistance = Model.splitter_distance * SplitContainer1.Height
        End If

        '--------------------------------------------------------------------------------------------------
        ' Databases
        '--------------------------------------------------------------------------------------------------

        ' Connect database and create log table
        ConnectDatabase()
        ' ConnectDatabase must run before LoadEventsTable, which reads the saved events through
        ' DB.
        CreateChart()
        LoadEventsTable()
        UpdateLabelTx()

        Console.WriteLine("Checking table...")
        For Each pg As MbGroup In Model.data
            Console.WriteLine("ID={0}, Registers={1}, Name={2}", pg.id, pg.registers.Count, pg.remarks)
            For Each reg As MbRegister In pg.registers
                Console.WriteLine("{0}={1}", reg.row_id, reg.key)
            Next
        Next

        ' Add handler again
        AddHandler DataGridViewStatus.CurrentCellDirtyStateChanged, AddressOf DataGridViewStatus_CurrentCellDirtyStateChanged
        AddHandler DataGridViewStatus.CellValueChanged, AddressOf DataGridViewStatus_CellValueChanged
    End Sub

    ''' <summary>
    ''' Builds one FastLine series for each numeric register (val_dp is Nothing), named by the
    ''' register key. A duplicate key makes Series.Add fail, and the error is shown. A series'
    ''' Enabled state follows the register's View flag.
    ''' </summary>
    Private Sub CreateChart()
        ' x_axis > 0 selects elapsed seconds as a number; otherwise the axis shows clock time,
        ' matching the X value UpdateChartPoints supplies.
        Dim labelFormat As String = If(Model.x_axis > 0, "#,###.0", "HH:mm:ss")
        ChartRealtime.ChartAreas(0).AxisX.LabelStyle.Format = labelFormat

        ChartRealtime.Series.Clear()
        For Each pg As MbGroup In Model.data
            For Each reg As MbRegister In pg.registers
                If IsNothing(reg.val_dp) Then
                    Dim Key As String = reg.key
                    If Not String.IsNullOrEmpty(reg.unit) Then Key &= " (" & reg.unit & ")"
                    MyFunction.RandomCleanRGBColor(reg.chart_color)

                    Dim sr As New DataVisualization.Charting.Series With {
                        .Name = reg.key,
                        .LegendText = Key,
                        .ChartType = DataVisualization.Charting.SeriesChartType.FastLine,
                        .Color = MyFunction.GetColor(reg.chart_color),
                        .IsValueShownAsLabel = False,
                        .XValueType = If(Model.x_axis > 0, DataVisualization.Charting.ChartValueType.Double, DataVisualization.Charting.ChartValueType.Time),
                        .BorderWidth = 3,
                        .Enabled = reg.view_ct
                    }
                    Try
                        ChartRealtime.Series.Add(sr)
                    Catch ex As Exception
                        AddErrorLog(ex.Message)
                    End Try
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Replaces any existing database connection and prepares the profile's log table. An empty
    ''' string from Connect means success; any other text is the error message.
    ''' </summary>
    Private Sub ConnectDatabase()
        If Not IsNothing(DB) Then
            DB.Disconnect()
        End If
        DB = New SQLiteManager
        Dim errMsg As String = DB.Connect
        If String.IsNullOrEmpty(errMsg) Then
            If DB.PrepareLogTable(Model) Then
                AddLog($"{Model.uid} database table created successfully.")
            Else
                AddErrorLog($"{Model.uid} database table create failed.")
            End If
        Else
            AddErrorLog("Failed to connect database!" & vbCrLf & errMsg)
        End If
    End Sub

    ''' <summary>
    ''' Adds one point per numeric register at the end of a clean polling cycle, all sharing the
    ''' same X value.
    ''' </summary>
    Private Sub UpdateChartPoints()
        ' Elapsed seconds since MB_Start when x_axis > 0 (e.g. 2.5 s after connecting gives 2.5),
        ' otherwise the current time.
        Dim x As Object = If(Model.x_axis > 0, (DateTime.Now - tStarted).TotalSeconds, DateTime.Now)
        For Each pg As MbGroup In Model.data
            For Each reg As MbRegister In pg.registers
                If IsNothing(reg.val_dp) Then
                    SetChartPoint(reg.key, x, reg.actual_value)
                End If
            Next
        Next
    End Sub

    Private Delegate Sub InvokeWithBoolean(value As Boolean)
    Private Delegate Sub InvokeWithInterger(value As Integer)
    Private Delegate Sub InvokeWithTextColor(text As String, value As Color)

    Private Delegate Sub InvokeWithChartPoint(name As String, x As Object, y As Object)
    ''' <summary>
    ''' Appends a point to the named series, marshalling to the UI thread first because it is
    ''' reached from the Modbus response path.
    ''' </summary>
    Private Sub SetChartPoint(name As String, x As Object, y As Object)
        If ChartRealtime.InvokeRequired Then
            Dim d As New InvokeWithChartPoint(AddressOf SetChartPoint)
            Invoke(d, New Object() {name, x, y})
        Else
            Dim points As DataVisualization.Charting.DataPointCollection = ChartRealtime.Series(name).Points

            ' With sliding on, the oldest point is dropped before each add once the count exceeds
            ' chart_range, so a series settles at chart_range + 1 points; with range 100, 101
            ' points become 100 and then 101 again.
            If Model.chart_sliding AndAlso points.Count > Model.chart_range Then
                points.Remove(points.Item(0))
                ChartRealtime.Update()
            End If

            points.AddXY(x, y)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the events grid as a Time column plus one column per enumerated register (val_dp
    ''' set), in the same profile order UpdateEvents uses, then appends the rows DB.ReadEvents
    ''' returns, in the order returned.
    ''' </summary>
    Private Sub LoadEventsTable()
        DataGridViewEvents.Columns.Clear()
        DataGridViewEvents.Columns.Add("Time", "Time")
        For Each pg As MbGroup In Model.data
            For Each reg As MbRegister In pg.registers
                If Not IsNothing(reg.val_dp) Then
                    DataGridViewEvents.Columns.Add(reg.key, reg.key)
                End If
            Next
        Next

        ' Each inner list becomes one row, taking its values positionally, so each inner list's
        ' order must match the columns.
        Dim lst As List(Of List(Of LogData)) = DB.ReadEvents(Model)
        If Not IsNothing(lst) Then
            For Each r As List(Of LogData) In lst
                Dim row As New List(Of String)
                For Each td As LogData In r
                    row.Add(td.val)
                Next
                AddRowToDataGridViewEvents(row, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Decides whether the enumerated registers changed since the newest events row (row 0, because
    ''' new rows are inserted at the top). On a change it inserts a timestamped row and returns
    ''' True. The result tells DB.SaveLog whether events changed.
    ''' </summary>
    Private Function UpdateEvents() As Boolean
        ' An empty placeholder row makes row 0 exist; its empty cells count as different, so the
        ' first call after clearing records a row.
        If DataGridViewEvents.Rows.Count < 1 Then
            AddRowToDataGridViewEvents(Nothing, False)
        End If

        Dim l As New List(Of String) From {
            DateTime.Now.ToString(DATETIME_FORMAT)
        }
        Dim i As Integer = 1
        ' Cell index i starts at 1 to skip the Time column and advances only for enumerated
        ' registers, mirroring the column order from LoadEventsTable.
        Dim c As DataGridViewCellCollection = DataGridViewEvents.Rows(0).Cells
        Dim chgd As Boolean = False
        For Each pg As MbGroup In Model.data
            For Each reg As MbRegister In pg.registers
                If Not IsNothing(reg.val_dp) Then
                    l.Add(reg.actual_value)
                    ' A cell is unchanged only when it already holds the same text as
                    ' actual_value.
                    If Not String.IsNullOrEmpty(c(i).Value) AndAlso c(i).Value.Equals(reg.actual_value) Then
                        ' OK same...
                    Else
                        ' Not found or different...
                        chgd = True
                    End If
                    i += 1
                End If
            Next
        Next

        ' Check changed
        If Not chgd Then Return False

        ' l always contains at least the timestamp, so a detected change is always recorded; a
        ' profile with no enumerated registers never reports one.
        If l.Count > 0 Then
            Console.WriteLine("Insert row of events table...")
            AddRowToDataGridViewEvents(l, True)
            Return True
        End If

        Return False
    End Function

    Private Delegate Sub InvokeWithDataGridViewEvents(values As List(Of String), insert As Boolean)
    ''' <summary>
    ''' Nothing adds an empty row; insert=True puts the row at the top for live events, while False
    ''' appends it, as when loading history.
    ''' </summary>
    Private Sub AddRowToDataGridViewEvents(v As List(Of String), insert As Boolean)
        If DataGridViewStatus.InvokeRequired Then
            Dim d As New InvokeWithDataGridViewEvents(AddressOf AddRowToDataGridViewEvents)
            Invoke(d, New Object() {v, insert})
        Else
            If IsNothing(v) Then
                DataGridViewEvents.Rows.Add()
            ElseIf insert Then
                DataGridViewEvents.Rows.Insert(0, v.ToArray)
            Else
                DataGridViewEvents.Rows.Add(v.ToArray)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a one-shot delay after which MB_Read runs. While connected, each delay is added to
    ''' logMsCnt, so the log interval is measured in scheduled delays, not wall time. For example,
    ''' with scanrate 1000, lograte 5000 and no poll delay, end-of-cycle checks see 0, 1000 … 5000,
    ''' so the first save comes on the sixth cycle.
    ''' </summary>
    Private Sub Start_TimerDelay(ms As Integer)
        If Not IsNothing(MB) AndAlso MB.Connected Then
            logMsCnt += ms
        End If

        If Not IsNothing(TimerDelay) Then
            RemoveHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
        End If

        ' The previous timer's handler was removed above, so only this new timer can start the
        ' next read.
        TimerDelay = New Timers.Timer(ms)
        AddHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
        ' AutoReset False makes it fire once; the next delay is scheduled by MB_Response.
        TimerDelay.AutoReset = False
        TimerDelay.Enabled = True
        TimerDelay.Start()
    End Sub

    ''' <summary>
    ''' Detaches the handler and disables the timer, so a pending delay no longer reaches MB_Read.
    ''' </summary>
    Private Sub Stop_TimerDelay()
        If Not IsNothing(TimerDelay) Then
            RemoveHandler TimerDelay.Elapsed, AddressOf TimerDelay_Elapsed
            TimerDelay.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread.
    ''' </summary>
    Private Sub TimerDelay_Elapsed(sender As Object, e As ElapsedEventArgs)
        MB_Read()
    End Sub

    ''' <summary>
    ''' Starts a polling session. It stops any previous one and clears the debug log and chart
    ''' points (and the events when log_delete is set). It then reconnects the database, creates a
    ''' new ModbusMaster with its handlers attached, and resets the counters before opening the COM
    ''' port from application settings.
    ''' </summary>
    Private Sub MB_Start()
        MB_Stop()
        AddLog(Nothing)

        For Each sr As DataVisualization.Charting.Series In ChartRealtime.Series
            sr.Points.Clear()
        Next

        If Model.log_delete Then
            ' Clear all events when DELETE checkbox is ticked
            DataGridViewEvents.Rows.Clear()
        End If

        ' Datalogger
        ConnectDatabase()

        ' Start MB
        MB = New ModbusMaster(Model.serial)
        AddHandler MB.Debugging, AddressOf MB_Debugging
        AddHandler MB.ModbusResponse, AddressOf MB_Response

        ' Counter
        txCnt = 0
        errCnt = 0
        groupN = 0
        logMsCnt = 0
        UpdateLabelTx()

        ' Connection label
        SetLabelConnSettings($"{My.Settings.COM_Port}:{Model.serial.baudrate}-{Model.serial.data_format}")

        ' Start datalogger
        tStarted = DateTime.Now

        AddLog("MB connecting...")

        ' Only the first read is sent here; every later read is started from MB_Response or the
        ' timer.
        If MB.Connect(My.Settings.COM_Port) Then
            ' Connected
            SetConnectToolStripMenuItem("Disconnect...")

            MB_Read()
        Else
            MyFunction.ShowError("ไม่สามารถเชื่อมต่อด้วย Serial ได้! กรุณาตรวจสอบ USB adapter")
        End If
    End Sub

    ''' <summary>
    ''' Ends polling by stopping the timer and detaching and disconnecting the master. MB may be
    ''' Nothing here. The menu text goes back to "Connect...", which the connect handler treats as
    ''' the disconnected state.
    ''' </summary>
    Private Sub MB_Stop()
        Stop_TimerDelay()
        If Not IsNothing(MB) Then
            RemoveHandler MB.Debugging, AddressOf MB_Debugging
            RemoveHandler MB.ModbusResponse, AddressOf MB_Response
            MB.Disconnect()
        End If

        SetConnectToolStripMenuItem("Connect...")
        SetLabelCommError("Not Connected")
    End Sub

    ''' <summary>
    ''' Sends one read request for group groupN.
    ''' </summary>
    Private Sub MB_Read()
        ' A profile without groups has nothing to read.
        If IsNothing(MB) OrElse Model.data.Count = 0 Then Return
        ' groupN can be past the end when the profile changed or a write reply advanced it; it
        ' wraps to the first group.
        If groupN >= Model.data.Count Then
            groupN = 0
        End If

        ' When the group's slave is a PM3P device whose scaler is still 0, the scaler register is
        ' read with task id 0 instead of the data. That reply also advances groupN, so this
        ' group's data is read on a later cycle.
        Dim devReading As Boolean = False
        For Each d3p As PMDev In pm3p
            If d3p.ID = Model.data(groupN).id AndAlso d3p.Scaler = 0 Then
                devReading = True
                Console.WriteLine("Reading scaler of PM3P: ID={0}, Group={1}", d3p.ID, groupN)
                MB.ReadHoldingRegisters(0, d3p.ID, PM3P_SCALER_ADDR, 1)
                Exit For
            End If
        Next

        If Not devReading Then
            ' The count wraps below 65535, so that it and a write's txCnt + 1 stay nonzero task ids.
            txCnt = If(txCnt < UInt16.MaxValue - 1, txCnt + 1, 1)
            Console.WriteLine("Reading group {0}", groupN)
            ' Reads the group's length registers starting at its address, tagged with txCnt so the
            ' reply is not taken for a scaler read.
            MB.ReadHoldingRegisters(txCnt, Model.data(groupN).id, Model.data(groupN).address, Model.data(groupN).length)
        End If
    End Sub

    Private Sub MB_Debugging(sender As Object, e As MessageEventArgs)
        AddLog(e.Message)
    End Sub

    ''' <summary>
    ''' Handles every Modbus reply and drives polling. It settles a pending write and stores scaler
    ''' or group data. It counts errors, then either sends the next group's read or closes the
    ''' cycle: chart points, optional log save and the scanrate delay.
    ''' </summary>
    Private Sub MB_Response(sender As Object, e As ModbusResponseEventArgs)
        ' A write reply counts only if its task id matches the pending edit; clearing EditRegTask
        ' here lets the poll chain continue further down.
        If (e.Response.Fn = ModbusFn.WriteSingleRegister OrElse e.Response.Fn = ModbusFn.WriteMultipleRegisters) AndAlso
            e.Response.TaskID = EditRegTask Then
            ' Response from editing registers
            EditRegTask = 0
            If e.Response.Err = ModbusError.None Then
                Console.WriteLine("Write success...[{0}]", String.Join(",", e.Response.Request))
                EditDialog_SetLabelResult(Response_OK)
            Else
                Console.WriteLine("Write error...{0}", e.Response.Err.ToString)
                EditDialog_SetLabelResult(e.Response.Err.ToString)
            End If
        End If

        ' Task id 0 marks a scaler reply; any other successful read is data for the group at
        ' groupN.
        If e.Response.Err = ModbusError.None Then
            If e.Response.Fn = ModbusFn.ReadHoldingRegisters Then
                ' MODBUS Read success
                If e.Response.TaskID = 0 Then
                    ' Scaler for PM3P
                    For idx As Integer = 0 To pm3p.Count - 1
                        ' Request(0) is compared with the scaler address here and used as the
                        ' starting address in Set_MB_Results.
                        If pm3p(idx).ID = e.Response.SlaveID AndAlso e.Response.Request(0) = PM3P_SCALER_ADDR Then
                            pm3p(idx).Scaler = e.Response.Data(0)
                        End If
                    Next
                Else
                    ' Normal data read
                    Set_MB_Results(e.Response, groupN)
                End If
            ElseIf e.Response.Fn = ModbusFn.WriteSingleRegister Then
                ' MODBUS Write single done
            ElseIf e.Response.Fn = ModbusFn.WriteMultipleRegisters Then
                ' MODBUS Write multiple done
            End If
        Else
            ' Any failed reply is counted and shown with its address, but only read failures mark
            ' the cycle as failed.
            errCnt += 1
            SetLabelCommError($"{e.Response.Err}@Address {e.Response.Request(0)}")

            If e.Response.Fn = ModbusFn.ReadHoldingRegisters Then
                rError = True
            End If
        End If
        UpdateLabelTx()

        ' While a write is pending, no next read is sent and no timer is started; the write's own
        ' reply, or cancelling the edit dialog, resumes polling.
        If EditRegTask = 0 Then
            ' Check to next command
            groupN += 1
            ' Past the last group the cycle ends. Only a cycle without read errors updates the
            ' chart, may save the log and clears the error label. rError is then reset and the
            ' next cycle waits scanrate ms.
            If groupN >= Model.data.Count Then
                If Not rError Then
                    UpdateChartPoints()

                    If Not (logMsCnt < Model.lograte) Then
                        logMsCnt = 0
                        ' UpdateEvents runs first and may insert an events row; its True/False
                        ' tells SaveLog whether events changed.
                        If DB.SaveLog(Model, UpdateEvents) Then
                            AddLog("Data log saved successfully")
                        Else
                            SetLabelCommError("Data log save failed!")
                            AddLog("Data log save failed!!")
                        End If
                    End If

                    SetLabelCommError("")
                End If
                Console.WriteLine("Clear rError from {0}", rError)
                rError = False

                groupN = 0
                Start_TimerDelay(Model.scanrate)
            Else
                ' Between groups of one cycle, poll_delay ms are waited when set; otherwise the
                ' next read is sent at once.
                If Model.poll_delay > 0 Then
                    ' Delay before next poll
                    Start_TimerDelay(Model.poll_delay)
                Else
                    MB_Read()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies a successful read to the profile in two passes. First it copies the raw words into
    ''' each matching group's data cache, which the bit-field edit path reads. Then it walks the
    ''' reply word by word and decodes every register whose address matches that word. The decoded
    ''' values go into mb_value, actual_value and the grid. gN is the group being polled, where the
    ''' register search starts.
    ''' </summary>
    Private Sub Set_MB_Results(res As ModbusData, gN As UInt16)
        Dim idc As UInt16 = 0 ' Array data
        Dim igN As UInt16 = gN ' Search group
        Dim iReg As UInt16 = 0
        For Each mbGroup As MbGroup In Model.data
            ' Create array
            If IsNothing(mbGroup.data) Then
                ' A group's cache is created on first use as length zero words.
                Dim zeros As New List(Of UInt16)
                For i As UInt16 = 0 To mbGroup.length - 1
                    zeros.Add(0)
                Next
                mbGroup.data = zeros.ToArray()
            End If

            ' Is it ok to set... only for the replying slave's groups.
            If mbGroup.id = res.SlaveID AndAlso res.Request(0) >= mbGroup.address Then
                ' Offset of the reply within the group: for a group at address 100 and a reply
                ' starting at 104, words go to data(4) onward.
                Dim n As UInt16 = res.Request(0) - mbGroup.address
                If n < mbGroup.data.Count Then
                    ' Word k of the reply is the group's word n + k, up to the group's end.
                    For k As Integer = 0 To Math.Min(res.Data.Count, mbGroup.data.Count - n) - 1
                        mbGroup.data(n + k) = res.Data(k)
                    Next
                End If
            End If
        Next

        ' Each step consumes n words: 1 normally, 2 when a 32-bit register was decoded.
        While idc < res.Data.Count
            Dim n As UInt16 = 1
            ' Search for the register at the current word's address, skipping groups of other
            ' slaves; igN and iReg persist across words so that consecutive words continue from
            ' the last match.
            While igN < Model.data.Count
                Dim tGroup As MbGroup = Model.data(igN)
                Dim found As Boolean = False
                If tGroup.id <> res.SlaveID Then
                    ' Search next group because the slave address was not match
                    igN += 1
                    Continue While
                Else
                    ' Several registers may share one address, such as different bit fields of the
                    ' same word; each of them is decoded from the same word.
                    While iReg < tGroup.registers.Count
                        Dim reg As MbRegister = tGroup.registers(iReg)
                        ' Address of the word at index idc, counted from the request's starting
                        ' address.
                        Dim raddr As UInt16 = res.Request(0) + idc
                        If reg.address = raddr Then
                            found = True

                            Dim mval As Long
                            ' s16 reinterprets the word as signed. s32L passes the two words to
                            ' GetS32 in reply order and s32H swapped; both consume two words.
                            If reg.val_t = "s16" Then
                                mval = MyFunction.GetS16(res.Data(idc))
                            ElseIf reg.val_t = "s32L" Then
                                mval = MyFunction.GetS32(res.Data(idc), res.Data(idc + 1))
                                n = 2
                            ElseIf reg.val_t = "s32H" Then
                                mval = MyFunction.GetS32(res.Data(idc + 1), res.Data(idc))
                                n = 2
                            ElseIf reg.val_t.StartsWith("b") Then
                                ' Bit types: "b3" is one bit, "b2-5" a field of 1 + 5 - 2 = 4 bits
                                ' starting at bit 2, and "b1&4" the AND of each listed bit.
                                Dim rval As String = reg.val_t.Replace("b", "")
                                Dim bitv As UInt16 = 0

                                If rval.Contains("&") Then
                                    ' Get a combination of bit (MUST) for multiple use
                                    For Each b As String In rval.Split("&"c)
                                        If b = rval.Split("&"c)(0) Then
                                            bitv = MyFunction.ReadBit(b, res.Data(idc))
                                        Else
                                            bitv = bitv And MyFunction.ReadBit(b, res.Data(idc))
                                        End If
                                    Next
                                Else
                                    ' A single number gives a 1-bit field; "from-to" gives a field
                                    ' of to - from + 1 bits.
                                    Dim rarr As String() = rval.Split("-"c)
                                    ' When InRange rejects the part count, an error is shown and
                                    ' the rest of this reply is not decoded.
                                    If MyFunction.InRange(1, 2, rarr.Count) Then
                                        Dim len As Byte = 1
                                        If rarr.Count = 2 Then
                                            Dim tarr As Byte() = {CByte(rarr(0)), CByte(rarr(1))}
                                            len += tarr(1) - tarr(0)
                                        End If

                                        bitv = MyFunction.ReadBit(CByte(rarr(0)), len, res.Data(idc))
                                    Else
                                        AddErrorLog("ไฟล์โปรเจคถูกตั้งค่าตัวแปร val_t ไม่ถูกต้อง!")
                                        Return
                                    End If
                                End If

                                mval = bitv
                            ElseIf reg.val_t = "u8L" Then
                                ' u8L and u8H take 8-bit fields starting at bit 0 and bit 8 of the
                                ' word.
                                mval = MyFunction.ReadBit(0, 8, res.Data(idc))
                            ElseIf reg.val_t = "u8H" Then
                                mval = MyFunction.ReadBit(8, 8, res.Data(idc))
                            Else
                                ' Any other type uses the raw unsigned word.
                                mval = res.Data(idc)
                            End If
                            ' The raw decoded number is kept separately from the converted text
                            ' shown in the Actual Value column.
                            reg.mb_value = mval.ToString

                            ' FnConvert picks the conversion. PM3P multiplies by the slave's
                            ' scaler and leaves actual_value unchanged until a nonzero scaler is
                            ' known. Enumerated registers map the value to its display text, or
                            ' "[value] Unknown" when it is not listed.
                            If reg.fn_cv = FnConvert.IntronicTemp Then
                                reg.actual_value = MyFunction.IntronicTemp(mval).ToString
                            ElseIf reg.fn_cv = FnConvert.PM3P Then
                                For Each p3 As PMDev In pm3p
                                    If p3.ID = res.SlaveID AndAlso p3.Scaler > 0 Then
                                        reg.actual_value = (p3.Scaler * mval).ToString
                                        Exit For
                                    End If
                                Next
                            Else
                                If Not IsNothing(reg.val_dp) Then
                                    ' Find the exact value from dataset
                                    reg.actual_value = Nothing
                                    For Each d As MbValDp In reg.val_dp
                                        If d.val = mval Then
                                            reg.actual_value = d.dp
                                            Exit For
                                        End If
                                    Next
                                    If String.IsNullOrEmpty(reg.actual_value) Then
                                        reg.actual_value = $"[{mval}] Unknown"
                                    End If
                                Else
                                    ' h4 shows four hex digits (4660 gives "0x1234"); otherwise
                                    ' the value is scaled by gain, e.g. 1234 × 0.1 gives 123.4.
                                    If reg.val_t = "h4" Then
                                        reg.actual_value = "0x" & mval.ToString("x4")
                                    Else
                                        reg.actual_value = (mval * reg.gain).ToString
                                    End If
                                End If
                            End If

                            Dim label As String = ""
                            If Not String.IsNullOrEmpty(reg.unit) Then
                                label = " " & reg.unit
                            End If

                            Console.WriteLine("Final: {0}, {1}, {2}={3}, {4}", res.SlaveID, reg.row_id, reg.key, reg.actual_value, tGroup.remarks)
                            ' Grid cells are found from the positions CreateTable stored on the
                            ' register, plus the column offsets.
                            SetGridViewValue(reg.row_id, reg.col_id + Col_Modbus, reg.mb_value)
                            SetGridViewValue(reg.row_id, reg.col_id + Col_Actual, reg.actual_value & label)
                        Else
                            ' The first non-matching register after a match ends the search for
                            ' this word.
                            If found Then
                                ' Not this one, break the loop
                                Exit While
                            End If
                        End If

                        ' Loop register
                        iReg += 1
                    End While

                    ' Reset counter
                    If iReg >= tGroup.registers.Count Then
                        ' A fully scanned group restarts at its first register; when nothing
                        ' matched, igN moves on to the next group.
                        iReg = 0
                    End If

                    ' A match ends the group search; the outer loop then moves on by n words.
                    If found Then Exit While

                    igN += 1
                End If
            End While

            ' Loop each data
            idc += n
            ' The group search wraps, so the next word is searched from the first group.
            If igN >= Model.data.Count Then
                igN = 0
            End If
        End While
    End Sub

    ''' <summary>
    ''' Reacts only to View check boxes. On a register row it stores view_ct and shows or hides that
    ''' register's chart series or events column. On a row with an empty Address cell, such as a
    ''' remarks header, it copies the header's check state to the registers that follow it.
    ''' </summary>
    Private Sub DataGridViewStatus_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex < 0 Then Return
        Dim Key As String = DataGridViewStatus.Columns(e.ColumnIndex).Name

        If Key.StartsWith(ColHeader(Col_View)) Then
            Dim colHead As Integer = e.ColumnIndex - Col_View
            Dim regAddr As String = DataGridViewStatus.Rows(e.RowIndex).Cells(colHead).Value
            Console.WriteLine("ViewChanged...{0},{1} at address {2}", e.RowIndex, e.ColumnIndex, regAddr)

            ' The register directly below the header fixes the remarks text and check state. From
            ' there every register is set, through the groups with equal remarks, until a group
            ' with different remarks ends the loop.
            If String.IsNullOrEmpty(regAddr) Then
                ' Reset for loop
                Dim viewGrp As String = ""
                Dim viewChk As Boolean = False

                ' Toggle Remarks
                For Each pg As MbGroup In Model.data
                    For Each reg As MbRegister In pg.registers
                        ' Matches the register placed one row under the clicked header in the same
                        ' column group.
                        If reg.row_id = e.RowIndex + 1 AndAlso reg.col_id = colHead Then
                            viewGrp = pg.remarks
                            viewChk = DataGridViewStatus.Rows(e.RowIndex).Cells(reg.col_id + Col_View).Value
                            Console.WriteLine("ViewGroup: {0} {1}", viewGrp, viewChk)
                        End If

                        If Not String.IsNullOrEmpty(viewGrp) Then
                            If Not pg.remarks.Equals(viewGrp) Then
                                Console.WriteLine("ViewGroup: stop at {0}", pg.remarks)
                                Return
                            Else
                                ' Each write fires this handler again for a register row, which
                                ' then updates that register's view_ct and its series or column.
                                DataGridViewStatus.Rows(reg.row_id).Cells(reg.col_id + Col_View).Value = viewChk
                            End If
                        End If
                    Next
                Next
            Else
                ' Numeric registers toggle their chart series, enumerated ones their events-table
                ' column.
                For Each pg As MbGroup In Model.data
                    For Each reg As MbRegister In pg.registers
                        If reg.row_id = e.RowIndex AndAlso reg.col_id = colHead Then
                            reg.view_ct = DataGridViewStatus.Rows(e.RowIndex).Cells(reg.col_id + Col_View).Value

                            If IsNothing(reg.val_dp) Then
                                ChartRealtime.Series(reg.key).Enabled = reg.view_ct
                            Else
                                DataGridViewEvents.Columns(reg.key).Visible = reg.view_ct
                            End If
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an Actual Value cell of a register row opens a modal edit dialog for that
    ''' register. Numeric registers get a text box holding the current value; enumerated ones get a
    ''' list of their display values with the current one selected. The OK button's handler performs
    ''' the write while the dialog stays open.
    ''' </summary>
    Private Sub DataGridViewStatus_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewStatus.CellDoubleClick
        If e.RowIndex < 0 Then Return
        Dim Key As String = DataGridViewStatus.Columns(e.ColumnIndex).Name

        If Key.StartsWith(ColHeader(Col_Actual)) Then
            Dim colHead As Integer = e.ColumnIndex - Col_Actual
            Dim regAddr As String = DataGridViewStatus.Rows(e.RowIndex).Cells(colHead).Value
            Console.WriteLine("Editing...{0},{1} at address {2}", e.RowIndex, e.ColumnIndex, regAddr)

            ' Empty or remarks rows have no Address value and open nothing.
            If Not String.IsNullOrEmpty(regAddr) Then
                For Each pg As MbGroup In Model.data
                    For Each reg As MbRegister In pg.registers
                        If reg.row_id = e.RowIndex AndAlso reg.col_id = colHead Then
                            EditReg = reg
                            EditRegID = pg.id
                            EditRegDialog = New DialogEditRegister With {
                                .Text = "Edit register | " & reg.key
                            }
                            EditRegDialog.LabelDetails.Text = String.Format("ID = {0}: Address = {1}: Type = {2}", pg.id, reg.address, reg.val_t)
                            EditRegDialog.LabelUnit.Text = reg.unit
                            If IsNothing(reg.val_dp) Then
                                EditRegDialog.CbValue.Enabled = False
                                EditRegDialog.TbValue.Text = reg.actual_value
                            Else
                                EditRegDialog.TbValue.Enabled = False
                                For Each v As MbValDp In reg.val_dp
                                    EditRegDialog.CbValue.Items.Add(v.dp)
                                    If v.dp.Equals(reg.actual_value) Then
                                        EditRegDialog.CbValue.SelectedItem = v.dp
                                    End If
                                Next
                            End If
                            AddHandler EditRegDialog.OK_Button.Click, AddressOf EditDialog_OK_Click
                            ' On Cancel the edit state is dropped and EditRegTask cleared; calling
                            ' MB_Read restarts the poll chain in case a pending write had paused
                            ' it.
                            If EditRegDialog.ShowDialog = DialogResult.Cancel Then
                                Console.WriteLine("Clear...")
                                RemoveHandler EditRegDialog.OK_Button.Click, AddressOf EditDialog_OK_Click
                                EditReg = Nothing
                                EditRegDialog = Nothing
                                EditRegTask = 0
                                MB_Read()
                            End If
                            Return
                        End If
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the dialog input into one or two register words and writes them. Numeric input is
    ''' unscaled by gain and encoded by val_t. Enumerated input writes the listed value, merged into
    ''' the cached word for bit-field types.
    ''' </summary>
    Private Sub EditDialog_OK_Click(sender As Object, e As EventArgs)
        If Not IsNothing(EditReg) Then
            If IsNothing(EditReg.val_dp) Then
                Try
                    ' A parse or range failure in any Convert call lands in the Catch, which
                    ' reports the error and selects the text for correction.
                    Dim s As Double = Convert.ToDouble(EditRegDialog.TbValue.Text.Trim)
                    ' Reverses the read scaling: entering 123.4 with gain 0.1 gives 1234.
                    s /= EditReg.gain

                    ' 32-bit types are split into two words, low word first unless val_t ends in
                    ' "H", which mirrors the word order used when decoding s32H.
                    If EditReg.val_t.Contains("32") Then
                        ' 32 bits
                        Dim i As UInt32
                        If EditReg.val_t.StartsWith("s") Then
                            ' Signed 32
                            Dim n As Int32 = Convert.ToInt32(s)
                            If n < 0 Then
                                ' Negative values are stored as two's complement: -2 becomes
                                ' 4294967294, i.e. words FFFE and FFFF.
                                i = CUInt(&H100000000L + n)
                            Else
                                i = n
                            End If
                        Else
                            ' Unsigned 32
                            i = Convert.ToUInt32(s)
                        End If
                        Dim lb As UInt16 = Convert.ToUInt16(i And &HFFFF)
                        Dim hb As UInt16 = Convert.ToUInt16((i >> 16) And &HFFFF)
                        Dim arr As UInt16() = {lb, hb}
                        If EditReg.val_t.EndsWith("H") Then
                            arr(0) = hb
                            arr(1) = lb
                        End If
                        MB_WriteReg(arr)
                    Else
                        ' 16 bits
                        Dim n As UInt16
                        If EditReg.val_t.StartsWith("s") Then
                            ' Signed 16
                            Dim i As Int16 = Convert.ToInt16(s)
                            If i < 0 Then
                                ' -1 becomes 65535, the 16-bit two's-complement form.
                                n = &H10000 + i
                            Else
                                n = i
                            End If
                        Else
                            ' Unsigned 16
                            n = Convert.ToUInt16(s)
                        End If
                        MB_WriteReg(n)
                    End If
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    MyFunction.ShowError("กรุณาป้อนข้อมูลตัวเลขที่ถูกต้อง!")
                    EditRegDialog.TbValue.Focus()
                    EditRegDialog.TbValue.SelectAll()
                End Try
            Else
                ' The entry whose display text equals the combo text provides the value; no match
                ' writes nothing.
                Dim selDp As String = EditRegDialog.CbValue.Text
                For Each v As MbValDp In EditReg.val_dp
                    If v.dp.Equals(selDp) Then
                        Dim n As UInt16 = Convert.ToUInt16(v.val)

                        ' Bit fields must keep the word's other bits, so the current word is taken
                        ' from the group cache that Set_MB_Results fills; without a cached word it
                        ' starts from 0.
                        If EditReg.val_t.StartsWith("b") Then
                            ' If Bit
                            Dim curVal As UInt16 = 0
                            For Each p As MbGroup In Model.data
                                If p.id = EditRegID AndAlso Not IsNothing(p.data) AndAlso EditReg.address >= p.address Then
                                    ' Word index within the group: a register at 103 in a group at
                                    ' 100 is data(3).
                                    Dim len As UInt16 = EditReg.address - p.address
                                    If len < p.data.Count Then
                                        curVal = p.data(len)
                                        Exit For
                                    End If
                                End If
                            Next
                            Console.Write(vbCrLf & "{0}: Current = {1}, Set = {2}", EditReg.val_t, curVal, n)

                            Dim bstr As String = EditReg.val_t.Replace("b", "")
                            ' For "b1&4" each listed bit is written through SetBits as a one-bit
                            ' field with the same value n.
                            If bstr.Contains("&") Then
                                ' Get a combination of bit (MUST) for multiple use
                                For Each b As String In bstr.Split("&"c)
                                    curVal = MyFunction.SetBits(CByte(b), 1, n, curVal)
                                Next
                                n = curVal
                            Else
                                ' Ranges use the same field width as decoding: "b2-5" writes 4
                                ' bits starting at bit 2.
                                Dim rarr As String() = bstr.Split("-"c)
                                If MyFunction.InRange(1, 2, rarr.Count) Then
                                    Dim len As Byte = 1
                                    If rarr.Count = 2 Then
                                        Dim tarr As Byte() = {CByte(rarr(0)), CByte(rarr(1))}
                                        len += tarr(1) - tarr(0)
                                    End If

                                    n = MyFunction.SetBits(CByte(rarr(0)), len, n, curVal)
                                Else
                                    AddErrorLog("ไฟล์โปรเจคถูกตั้งค่าตัวแปร val_t ไม่ถูกต้อง!")
                                    Return
                                End If
                            End If
                            Console.WriteLine(", Result = {0}", n)
                        End If

                        MB_WriteReg(n)
                        Return
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a single-register write. Its task id is one above the last read id, and the wrap rule
    ''' in MB_Read keeps that id nonzero, so MB_Response can match the reply to this edit.
    ''' </summary>
    Private Sub MB_WriteReg(data As UInt16)
        Console.WriteLine("Writing to MB0...{0}={1}", EditReg.address, data)
        If Not IsNothing(MB) Then
            EditRegTask = txCnt + 1
            MB.WriteSingleRegister(EditRegTask, EditRegID, EditReg.address, data)
        Else
            EditDialog_SetLabelResult("No Connection")
        End If
    End Sub

    ''' <summary>
    ''' Sends a two-word write for 32-bit registers, with the same task-id scheme as the single-word
    ''' overload.
    ''' </summary>
    Private Sub MB_WriteReg(data As UInt16())
        Console.WriteLine("Writing to MB0...{0}=[{1}]", EditReg.address, String.Join(",", data))
        If Not IsNothing(MB) Then
            EditRegTask = txCnt + 1
            MB.WriteMultipleRegisters(EditRegTask, EditRegID, EditReg.address, data.Count, data)
        Else
            EditDialog_SetLabelResult("No Connection")
        End If
    End Sub

    Private Delegate Sub InvokeWithString(text As String)
    ''' <summary>
    ''' Shows a write result in the edit dialog, if one is open, and closes the dialog on success
    ''' when auto-close is ticked.
    ''' </summary>
    Private Sub EditDialog_SetLabelResult(mess As String)
        If IsNothing(EditRegDialog) Then Return
        If EditRegDialog.LabelResult.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf EditDialog_SetLabelResult)
            Invoke(d, New Object() {mess})
        Else
            EditRegDialog.LabelResult.Text = mess
            If mess.Equals(Response_OK) Then
                If EditRegDialog.CbAutoClose.Checked Then EditRegDialog.Close()
            End If
        End If
    End Sub

    Private Delegate Sub InvokeWithDataGridViewValue(row As Integer, col As Integer, value As Object)
    ''' <summary>
    ''' Writes a status cell on the UI thread; a Color value sets the cell's background instead of
    ''' its content.
    ''' </summary>
    Private Sub SetGridViewValue(row As Integer, col As Integer, value As Object)
        If DataGridViewStatus.InvokeRequired Then
            Dim d As New InvokeWithDataGridViewValue(AddressOf SetGridViewValue)
            Invoke(d, New Object() {row, col, value})
        Else
            If TypeOf value Is Color Then
                DataGridViewStatus.Rows(row).Cells(col).Style.BackColor = value
            Else
                DataGridViewStatus.Rows(row).Cells(col).Value = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the request count, error count and scan rate; it is called after every reply and on
    ''' each start.
    ''' </summary>
    Private Sub UpdateLabelTx()
        SetLabelTx($"TX = {txCnt}: Err = {errCnt}: SR = {Model.scanrate}ms")
    End Sub

    Private Sub PloterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PloterToolStripMenuItem.Click
        Dim frm As New FormPloter()
        frm.Show()
    End Sub

    ''' <summary>
    ''' This helper and the three below marshal label and menu updates onto the UI thread, because
    ''' they are called from the Modbus response and timer paths.
    ''' </summary>
    Private Sub SetLabelTx(mess As String)
        If LabelTxCnt.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetLabelTx)
            Invoke(d, New Object() {mess})
        Else
            LabelTxCnt.Text = mess
        End If
    End Sub

    Private Sub SetLabelCommError(mess As String)
        If LabelCommError.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetLabelCommError)
            Invoke(d, New Object() {mess})
        Else
            LabelCommError.Text = mess
        End If
    End Sub

    Private Sub SetLabelConnSettings(mess As String)
        If LabelConnSettings.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetLabelConnSettings)
            Invoke(d, New Object() {mess})
        Else
            LabelConnSettings.Text = mess
        End If
    End Sub

    Private Sub SetConnectToolStripMenuItem(mess As String)
        If MenuStrip1.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetConnectToolStripMenuItem)
            Invoke(d, New Object() {mess})
        Else
            ConnectToolStripMenuItem.Text = mess
        End If
    End Sub

    ''' <summary>
    ''' Appends a line to the debug box on the UI thread; Nothing clears it, as MB_Start does at the
    ''' start of a session.
    ''' </summary>
    Private Sub AddLog(mess As String)
        If TbDebug.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf AddLog)
            Invoke(d, New Object() {mess})
        Else
            If IsNothing(mess) Then
                TbDebug.Clear()
            Else
                TbDebug.AppendText(mess & Environment.NewLine)
                TbDebug.ScrollToCaret()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Logs the message and also shows it in an error box.
    ''' </summary>
    Private Sub AddErrorLog(mess As String)
        AddLog(mess)
        MyFunction.ShowError(mess)
    End Sub

    ''' <summary>
    ''' Gives the enabled numeric series the UCOLORS palette in profile order, up to its seven
    ''' entries, and gives the rest new colours. Each colour is stored in the register's
    ''' chart_color, which CreateChart uses to colour that series.
    ''' </summary>
    Private Sub ChartColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChartColorToolStripMenuItem.Click
        Dim idx As Integer = 0
        For Each pg As MbGroup In Model.data
            For Each reg As MbRegister In pg.registers
                If IsNothing(reg.val_dp) Then
                    If ChartRealtime.Series(reg.key).Enabled AndAlso idx < UCOLORS.Count Then
                        reg.chart_color = UCOLORS.Item(idx)
                        idx += 1
                    Else
                        MyFunction.RandomCleanRGBColor(reg.chart_color)
                    End If
                    ChartRealtime.Series(reg.key).Color = MyFunction.GetColor(reg.chart_color)
                End If
            Next
        Next
    End Sub
End Class
