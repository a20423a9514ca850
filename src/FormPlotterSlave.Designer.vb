<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormPlotterSlave
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPlotterSlave))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CbTacker = New System.Windows.Forms.CheckBox()
        Me.LabelCommError = New System.Windows.Forms.Label()
        Me.LabelTxCnt = New System.Windows.Forms.Label()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.ChartResult = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.DataGridResults = New System.Windows.Forms.DataGridView()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.ChartResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Panel1.Controls.Add(Me.CbTacker)
        Me.Panel1.Controls.Add(Me.LabelCommError)
        Me.Panel1.Controls.Add(Me.LabelTxCnt)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 421)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(800, 29)
        Me.Panel1.TabIndex = 2
        '
        'CbTacker
        '
        Me.CbTacker.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbTacker.AutoSize = True
        Me.CbTacker.Location = New System.Drawing.Point(687, 6)
        Me.CbTacker.Name = "CbTacker"
        Me.CbTacker.Size = New System.Drawing.Size(110, 17)
        Me.CbTacker.TabIndex = 2
        Me.CbTacker.Text = "Track a new data"
        Me.CbTacker.UseVisualStyleBackColor = True
        '
        'LabelCommError
        '
        Me.LabelCommError.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelCommError.AutoSize = True
        Me.LabelCommError.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LabelCommError.ForeColor = System.Drawing.Color.Crimson
        Me.LabelCommError.Location = New System.Drawing.Point(327, 5)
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
        Me.LabelTxCnt.Location = New System.Drawing.Point(3, 5)
        Me.LabelTxCnt.Name = "LabelTxCnt"
        Me.LabelTxCnt.Size = New System.Drawing.Size(313, 17)
        Me.LabelTxCnt.TabIndex = 0
        Me.LabelTxCnt.Text = "Tx = 0: Err = 0: ID = 1: Addr = 10000: Len = 100:"
        Me.LabelTxCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.ChartResult)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.DataGridResults)
        Me.SplitContainerMain.Size = New System.Drawing.Size(800, 421)
        Me.SplitContainerMain.SplitterDistance = 263
        Me.SplitContainerMain.TabIndex = 3
        '
        'ChartResult
        '
        ChartArea1.AxisX.LabelStyle.IntervalType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea1.Name = "ChartArea1"
        Me.ChartResult.ChartAreas.Add(ChartArea1)
        Me.ChartResult.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartResult.Location = New System.Drawing.Point(0, 0)
        Me.ChartResult.Name = "ChartResult"
        Series1.BorderWidth = 3
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.FastLine
        Series1.IsVisibleInLegend = False
        Series1.Name = "Series1"
        Series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.UInt32
        Me.ChartResult.Series.Add(Series1)
        Me.ChartResult.Size = New System.Drawing.Size(800, 263)
        Me.ChartResult.TabIndex = 0
        Me.ChartResult.Text = "Chart1"
        '
        'DataGridResults
        '
        Me.DataGridResults.AllowUserToAddRows = False
        Me.DataGridResults.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Time})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridResults.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridResults.EnableHeadersVisualStyles = False
        Me.DataGridResults.Location = New System.Drawing.Point(0, 0)
        Me.DataGridResults.MultiSelect = False
        Me.DataGridResults.Name = "DataGridResults"
        Me.DataGridResults.ReadOnly = True
        Me.DataGridResults.RowHeadersVisible = False
        Me.DataGridResults.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridResults.Size = New System.Drawing.Size(800, 154)
        Me.DataGridResults.TabIndex = 1
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        '
        'FormPlotterSlave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormPlotterSlave"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plotter Slave"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.ChartResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelCommError As System.Windows.Forms.Label
    Friend WithEvents LabelTxCnt As System.Windows.Forms.Label
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents ChartResult As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents CbTacker As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridResults As DataGridView
    Friend WithEvents Time As DataGridViewTextBoxColumn
End Class
