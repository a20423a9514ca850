<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecentOpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CreateProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EditProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataLoggingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PloterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelConnSettings = New System.Windows.Forms.Label()
        Me.LabelCommError = New System.Windows.Forms.Label()
        Me.LabelTxCnt = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DataGridViewStatus = New System.Windows.Forms.DataGridView()
        Me.TabControlEvents = New System.Windows.Forms.TabControl()
        Me.TabChart = New System.Windows.Forms.TabPage()
        Me.ChartRealtime = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.TabEvents = New System.Windows.Forms.TabPage()
        Me.DataGridViewEvents = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabDebug = New System.Windows.Forms.TabPage()
        Me.TbDebug = New System.Windows.Forms.TextBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DataGridViewStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControlEvents.SuspendLayout()
        Me.TabChart.SuspendLayout()
        CType(Me.ChartRealtime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabEvents.SuspendLayout()
        CType(Me.DataGridViewEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDebug.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ResetToolStripMenuItem, Me.ToolsToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(1067, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.RecentOpenToolStripMenuItem, Me.ToolStripSeparator1, Me.CreateProfileToolStripMenuItem, Me.ToolStripSeparator2, Me.EditProfileToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenToolStripMenuItem.Text = "Open..."
        '
        'RecentOpenToolStripMenuItem
        '
        Me.RecentOpenToolStripMenuItem.Enabled = False
        Me.RecentOpenToolStripMenuItem.Name = "RecentOpenToolStripMenuItem"
        Me.RecentOpenToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RecentOpenToolStripMenuItem.Text = "Recent Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'CreateProfileToolStripMenuItem
        '
        Me.CreateProfileToolStripMenuItem.Name = "CreateProfileToolStripMenuItem"
        Me.CreateProfileToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CreateProfileToolStripMenuItem.Text = "Create Profile..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(177, 6)
        '
        'EditProfileToolStripMenuItem
        '
        Me.EditProfileToolStripMenuItem.Enabled = False
        Me.EditProfileToolStripMenuItem.Name = "EditProfileToolStripMenuItem"
        Me.EditProfileToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.EditProfileToolStripMenuItem.Text = "Edit Profile..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem})
        Me.ConnectionToolStripMenuItem.Enabled = False
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect..."
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DataLoggingToolStripMenuItem})
        Me.ViewToolStripMenuItem.Enabled = False
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'DataLoggingToolStripMenuItem
        '
        Me.DataLoggingToolStripMenuItem.Name = "DataLoggingToolStripMenuItem"
        Me.DataLoggingToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.DataLoggingToolStripMenuItem.Text = "Data Logging..."
        '
        'ResetToolStripMenuItem
        '
        Me.ResetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ChartColorToolStripMenuItem})
        Me.ResetToolStripMenuItem.Enabled = False
        Me.ResetToolStripMenuItem.Name = "ResetToolStripMenuItem"
        Me.ResetToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ResetToolStripMenuItem.Text = "Reset"
        '
        'ChartColorToolStripMenuItem
        '
        Me.ChartColorToolStripMenuItem.Name = "ChartColorToolStripMenuItem"
        Me.ChartColorToolStripMenuItem.Size = New System.Drawing.Size(135, 22)
        Me.ChartColorToolStripMenuItem.Text = "Chart Color"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PloterToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'PloterToolStripMenuItem
        '
        Me.PloterToolStripMenuItem.Name = "PloterToolStripMenuItem"
        Me.PloterToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.PloterToolStripMenuItem.Text = "Ploter..."
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Panel1.Controls.Add(Me.LabelConnSettings)
        Me.Panel1.Controls.Add(Me.LabelCommError)
        Me.Panel1.Controls.Add(Me.LabelTxCnt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 529)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1067, 25)
        Me.Panel1.TabIndex = 1
        '
        'LabelConnSettings
        '
        Me.LabelConnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelConnSettings.AutoSize = True
        Me.LabelConnSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelConnSettings.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LabelConnSettings.Location = New System.Drawing.Point(937, 3)
        Me.LabelConnSettings.Name = "LabelConnSettings"
        Me.LabelConnSettings.Size = New System.Drawing.Size(127, 17)
        Me.LabelConnSettings.TabIndex = 2
        Me.LabelConnSettings.Text = "Port 6: 9600-8-N-1"
        Me.LabelConnSettings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCommError
        '
        Me.LabelCommError.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelCommError.AutoSize = True
        Me.LabelCommError.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelCommError.ForeColor = System.Drawing.Color.Crimson
        Me.LabelCommError.Location = New System.Drawing.Point(371, 3)
        Me.LabelCommError.Margin = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LabelCommError.Name = "LabelCommError"
        Me.LabelCommError.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.LabelCommError.Size = New System.Drawing.Size(118, 17)
        Me.LabelCommError.TabIndex = 1
        Me.LabelCommError.Text = "Not Connected"
        Me.LabelCommError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTxCnt
        '
        Me.LabelTxCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTxCnt.AutoSize = True
        Me.LabelTxCnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelTxCnt.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LabelTxCnt.Location = New System.Drawing.Point(3, 3)
        Me.LabelTxCnt.Name = "LabelTxCnt"
        Me.LabelTxCnt.Size = New System.Drawing.Size(236, 17)
        Me.LabelTxCnt.TabIndex = 0
        Me.LabelTxCnt.Text = "Tx = 0: Err = 0: ID = 1: SR = 1000ms"
        Me.LabelTxCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.DataGridViewStatus)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControlEvents)
        Me.SplitContainer1.Size = New System.Drawing.Size(1067, 505)
        Me.SplitContainer1.SplitterDistance = 306
        Me.SplitContainer1.TabIndex = 2
        '
        'DataGridViewStatus
        '
        Me.DataGridViewStatus.AllowUserToAddRows = False
        Me.DataGridViewStatus.AllowUserToDeleteRows = False
        Me.DataGridViewStatus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewStatus.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewStatus.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewStatus.EnableHeadersVisualStyles = False
        Me.DataGridViewStatus.Location = New System.Drawing.Point(0, 0)
        Me.DataGridViewStatus.MultiSelect = False
        Me.DataGridViewStatus.Name = "DataGridViewStatus"
        Me.DataGridViewStatus.RowHeadersVisible = False
        Me.DataGridViewStatus.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewStatus.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridViewStatus.Size = New System.Drawing.Size(1067, 306)
        Me.DataGridViewStatus.TabIndex = 0
        '
        'TabControlEvents
        '
        Me.TabControlEvents.Controls.Add(Me.TabChart)
        Me.TabControlEvents.Controls.Add(Me.TabEvents)
        Me.TabControlEvents.Controls.Add(Me.TabDebug)
        Me.TabControlEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlEvents.Location = New System.Drawing.Point(0, 0)
        Me.TabControlEvents.Name = "TabControlEvents"
        Me.TabControlEvents.SelectedIndex = 0
        Me.TabControlEvents.Size = New System.Drawing.Size(1067, 195)
        Me.TabControlEvents.TabIndex = 0
        '
        'TabChart
        '
        Me.TabChart.Controls.Add(Me.ChartRealtime)
        Me.TabChart.Location = New System.Drawing.Point(4, 25)
        Me.TabChart.Name = "TabChart"
        Me.TabChart.Padding = New System.Windows.Forms.Padding(3)
        Me.TabChart.Size = New System.Drawing.Size(1059, 166)
        Me.TabChart.TabIndex = 0
        Me.TabChart.Text = "Chart"
        Me.TabChart.UseVisualStyleBackColor = True
        '
        'ChartRealtime
        '
        Me.ChartRealtime.BackColor = System.Drawing.Color.Black
        Me.ChartRealtime.BorderlineColor = System.Drawing.Color.Black
        ChartArea1.AxisX.LabelStyle.ForeColor = System.Drawing.Color.White
        ChartArea1.AxisX.LabelStyle.Interval = 0R
        ChartArea1.AxisX.LabelStyle.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea1.AxisX.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.MinorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX.TitleForeColor = System.Drawing.Color.White
        ChartArea1.AxisX2.LineColor = System.Drawing.Color.White
        ChartArea1.AxisX2.TitleForeColor = System.Drawing.Color.White
        ChartArea1.AxisY.LabelStyle.ForeColor = System.Drawing.Color.White
        ChartArea1.AxisY.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MajorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.MinorTickMark.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY.TitleForeColor = System.Drawing.Color.White
        ChartArea1.AxisY2.LineColor = System.Drawing.Color.White
        ChartArea1.AxisY2.TitleForeColor = System.Drawing.Color.White
        ChartArea1.BackColor = System.Drawing.Color.Black
        ChartArea1.BorderWidth = 3
        ChartArea1.Name = "ChartArea1"
        Me.ChartRealtime.ChartAreas.Add(ChartArea1)
        Me.ChartRealtime.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.BackColor = System.Drawing.Color.Black
        Legend1.BorderWidth = 3
        Legend1.ForeColor = System.Drawing.Color.White
        Legend1.Name = "Legend1"
        Me.ChartRealtime.Legends.Add(Legend1)
        Me.ChartRealtime.Location = New System.Drawing.Point(3, 3)
        Me.ChartRealtime.Name = "ChartRealtime"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.[Double]
        Me.ChartRealtime.Series.Add(Series1)
        Me.ChartRealtime.Size = New System.Drawing.Size(1053, 160)
        Me.ChartRealtime.TabIndex = 0
        Me.ChartRealtime.Text = "Chart1"
        '
        'TabEvents
        '
        Me.TabEvents.Controls.Add(Me.DataGridViewEvents)
        Me.TabEvents.Location = New System.Drawing.Point(4, 22)
        Me.TabEvents.Name = "TabEvents"
        Me.TabEvents.Padding = New System.Windows.Forms.Padding(3)
        Me.TabEvents.Size = New System.Drawing.Size(1059, 169)
        Me.TabEvents.TabIndex = 1
        Me.TabEvents.Text = "Events"
        Me.TabEvents.UseVisualStyleBackColor = True
        '
        'DataGridViewEvents
        '
        Me.DataGridViewEvents.AllowUserToAddRows = False
        Me.DataGridViewEvents.AllowUserToDeleteRows = False
        Me.DataGridViewEvents.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewEvents.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewEvents.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewEvents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewEvents.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewEvents.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewEvents.EnableHeadersVisualStyles = False
        Me.DataGridViewEvents.Location = New System.Drawing.Point(3, 3)
        Me.DataGridViewEvents.Name = "DataGridViewEvents"
        Me.DataGridViewEvents.ReadOnly = True
        Me.DataGridViewEvents.RowHeadersVisible = False
        Me.DataGridViewEvents.RowTemplate.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewEvents.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewEvents.RowTemplate.ReadOnly = True
        Me.DataGridViewEvents.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewEvents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewEvents.Size = New System.Drawing.Size(1053, 163)
        Me.DataGridViewEvents.TabIndex = 0
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        Me.Time.Width = 64
        '
        'TabDebug
        '
        Me.TabDebug.Controls.Add(Me.TbDebug)
        Me.TabDebug.Location = New System.Drawing.Point(4, 22)
        Me.TabDebug.Name = "TabDebug"
        Me.TabDebug.Padding = New System.Windows.Forms.Padding(3)
        Me.TabDebug.Size = New System.Drawing.Size(1059, 169)
        Me.TabDebug.TabIndex = 2
        Me.TabDebug.Text = "Debug"
        Me.TabDebug.UseVisualStyleBackColor = True
        '
        'TbDebug
        '
        Me.TbDebug.BackColor = System.Drawing.Color.Black
        Me.TbDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TbDebug.ForeColor = System.Drawing.Color.Yellow
        Me.TbDebug.Location = New System.Drawing.Point(3, 3)
        Me.TbDebug.Multiline = True
        Me.TbDebug.Name = "TbDebug"
        Me.TbDebug.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TbDebug.Size = New System.Drawing.Size(1053, 163)
        Me.TbDebug.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "JSON Files (*.json*)|*.json"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1067, 554)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormMain"
        Me.Text = "eModbus vX.X | Model Name"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DataGridViewStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControlEvents.ResumeLayout(False)
        Me.TabChart.ResumeLayout(False)
        CType(Me.ChartRealtime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabEvents.ResumeLayout(False)
        CType(Me.DataGridViewEvents, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDebug.ResumeLayout(False)
        Me.TabDebug.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MenuStrip1 As MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConnectionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ViewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DataLoggingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LabelConnSettings As Label
    Friend WithEvents LabelCommError As Label
    Friend WithEvents LabelTxCnt As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents DataGridViewStatus As DataGridView
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents TabControlEvents As TabControl
    Friend WithEvents TabChart As TabPage
    Friend WithEvents TabEvents As TabPage
    Friend WithEvents TabDebug As TabPage
    Friend WithEvents TbDebug As TextBox
    Friend WithEvents ChartRealtime As DataVisualization.Charting.Chart
    Friend WithEvents DataGridViewEvents As DataGridView
    Friend WithEvents Time As DataGridViewTextBoxColumn
    Friend WithEvents CreateProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EditProfileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents RecentOpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ResetToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChartColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PloterToolStripMenuItem As ToolStripMenuItem
End Class
