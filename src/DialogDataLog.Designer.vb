<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDataLog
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogDataLog))
        Me.GbQuery = New System.Windows.Forms.GroupBox()
        Me.GbCustom = New System.Windows.Forms.GroupBox()
        Me.TbCustom = New System.Windows.Forms.TextBox()
        Me.CbCustom = New System.Windows.Forms.CheckBox()
        Me.CbEventOnly = New System.Windows.Forms.CheckBox()
        Me.GbEnd = New System.Windows.Forms.GroupBox()
        Me.CbEnd = New System.Windows.Forms.CheckBox()
        Me.DateTimePickerEnd = New System.Windows.Forms.DateTimePicker()
        Me.GbStart = New System.Windows.Forms.GroupBox()
        Me.CbStart = New System.Windows.Forms.CheckBox()
        Me.DateTimePickerStart = New System.Windows.Forms.DateTimePicker()
        Me.GbResults = New System.Windows.Forms.GroupBox()
        Me.DataGridResults = New System.Windows.Forms.DataGridView()
        Me.rowid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableManage = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnQuery = New System.Windows.Forms.Button()
        Me.BtnExport = New System.Windows.Forms.Button()
        Me.PbQuery = New System.Windows.Forms.ProgressBar()
        Me.LabelProgress = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GbQuery.SuspendLayout()
        Me.GbCustom.SuspendLayout()
        Me.GbEnd.SuspendLayout()
        Me.GbStart.SuspendLayout()
        Me.GbResults.SuspendLayout()
        CType(Me.DataGridResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableManage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GbQuery
        '
        Me.GbQuery.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbQuery.Controls.Add(Me.GbCustom)
        Me.GbQuery.Controls.Add(Me.CbEventOnly)
        Me.GbQuery.Controls.Add(Me.GbEnd)
        Me.GbQuery.Controls.Add(Me.GbStart)
        Me.GbQuery.Location = New System.Drawing.Point(13, 13)
        Me.GbQuery.Margin = New System.Windows.Forms.Padding(4)
        Me.GbQuery.Name = "GbQuery"
        Me.GbQuery.Padding = New System.Windows.Forms.Padding(4)
        Me.GbQuery.Size = New System.Drawing.Size(778, 86)
        Me.GbQuery.TabIndex = 1
        Me.GbQuery.TabStop = False
        Me.GbQuery.Text = "Query Filter"
        '
        'GbCustom
        '
        Me.GbCustom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbCustom.Controls.Add(Me.TbCustom)
        Me.GbCustom.Controls.Add(Me.CbCustom)
        Me.GbCustom.Location = New System.Drawing.Point(419, 20)
        Me.GbCustom.Name = "GbCustom"
        Me.GbCustom.Size = New System.Drawing.Size(222, 54)
        Me.GbCustom.TabIndex = 3
        Me.GbCustom.TabStop = False
        Me.GbCustom.Text = "End Date"
        '
        'TbCustom
        '
        Me.TbCustom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbCustom.Enabled = False
        Me.TbCustom.Location = New System.Drawing.Point(6, 25)
        Me.TbCustom.Name = "TbCustom"
        Me.TbCustom.Size = New System.Drawing.Size(210, 23)
        Me.TbCustom.TabIndex = 3
        '
        'CbCustom
        '
        Me.CbCustom.AutoSize = True
        Me.CbCustom.Location = New System.Drawing.Point(6, 0)
        Me.CbCustom.Name = "CbCustom"
        Me.CbCustom.Size = New System.Drawing.Size(74, 21)
        Me.CbCustom.TabIndex = 2
        Me.CbCustom.Text = "Custom"
        Me.CbCustom.UseVisualStyleBackColor = True
        '
        'CbEventOnly
        '
        Me.CbEventOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbEventOnly.AutoSize = True
        Me.CbEventOnly.Location = New System.Drawing.Point(647, 20)
        Me.CbEventOnly.Name = "CbEventOnly"
        Me.CbEventOnly.Size = New System.Drawing.Size(124, 21)
        Me.CbEventOnly.TabIndex = 2
        Me.CbEventOnly.Text = "Event Changed"
        Me.CbEventOnly.UseVisualStyleBackColor = True
        '
        'GbEnd
        '
        Me.GbEnd.Controls.Add(Me.CbEnd)
        Me.GbEnd.Controls.Add(Me.DateTimePickerEnd)
        Me.GbEnd.Location = New System.Drawing.Point(213, 20)
        Me.GbEnd.Name = "GbEnd"
        Me.GbEnd.Size = New System.Drawing.Size(200, 54)
        Me.GbEnd.TabIndex = 1
        Me.GbEnd.TabStop = False
        Me.GbEnd.Text = "End Date"
        '
        'CbEnd
        '
        Me.CbEnd.AutoSize = True
        Me.CbEnd.Location = New System.Drawing.Point(6, 0)
        Me.CbEnd.Name = "CbEnd"
        Me.CbEnd.Size = New System.Drawing.Size(86, 21)
        Me.CbEnd.TabIndex = 2
        Me.CbEnd.Text = "End Date"
        Me.CbEnd.UseVisualStyleBackColor = True
        '
        'DateTimePickerEnd
        '
        Me.DateTimePickerEnd.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DateTimePickerEnd.Enabled = False
        Me.DateTimePickerEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerEnd.Location = New System.Drawing.Point(6, 25)
        Me.DateTimePickerEnd.Name = "DateTimePickerEnd"
        Me.DateTimePickerEnd.Size = New System.Drawing.Size(188, 23)
        Me.DateTimePickerEnd.TabIndex = 0
        '
        'GbStart
        '
        Me.GbStart.Controls.Add(Me.CbStart)
        Me.GbStart.Controls.Add(Me.DateTimePickerStart)
        Me.GbStart.Location = New System.Drawing.Point(7, 20)
        Me.GbStart.Name = "GbStart"
        Me.GbStart.Size = New System.Drawing.Size(200, 54)
        Me.GbStart.TabIndex = 0
        Me.GbStart.TabStop = False
        Me.GbStart.Text = "Start Date"
        '
        'CbStart
        '
        Me.CbStart.AutoSize = True
        Me.CbStart.Location = New System.Drawing.Point(6, 0)
        Me.CbStart.Name = "CbStart"
        Me.CbStart.Size = New System.Drawing.Size(91, 21)
        Me.CbStart.TabIndex = 1
        Me.CbStart.Text = "Start Date"
        Me.CbStart.UseVisualStyleBackColor = True
        '
        'DateTimePickerStart
        '
        Me.DateTimePickerStart.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DateTimePickerStart.Enabled = False
        Me.DateTimePickerStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePickerStart.Location = New System.Drawing.Point(6, 25)
        Me.DateTimePickerStart.Name = "DateTimePickerStart"
        Me.DateTimePickerStart.Size = New System.Drawing.Size(188, 23)
        Me.DateTimePickerStart.TabIndex = 0
        '
        'GbResults
        '
        Me.GbResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbResults.Controls.Add(Me.DataGridResults)
        Me.GbResults.Location = New System.Drawing.Point(12, 106)
        Me.GbResults.Name = "GbResults"
        Me.GbResults.Size = New System.Drawing.Size(1043, 436)
        Me.GbResults.TabIndex = 2
        Me.GbResults.TabStop = False
        Me.GbResults.Text = "Results"
        '
        'DataGridResults
        '
        Me.DataGridResults.AllowUserToAddRows = False
        Me.DataGridResults.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridResults.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridResults.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.rowid, Me.Time})
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridResults.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridResults.EnableHeadersVisualStyles = False
        Me.DataGridResults.Location = New System.Drawing.Point(3, 19)
        Me.DataGridResults.Name = "DataGridResults"
        Me.DataGridResults.ReadOnly = True
        Me.DataGridResults.RowHeadersVisible = False
        Me.DataGridResults.Size = New System.Drawing.Size(1037, 414)
        Me.DataGridResults.TabIndex = 0
        '
        'rowid
        '
        Me.rowid.HeaderText = "rowid"
        Me.rowid.Name = "rowid"
        Me.rowid.ReadOnly = True
        '
        'Time
        '
        Me.Time.HeaderText = "Time"
        Me.Time.Name = "Time"
        Me.Time.ReadOnly = True
        '
        'TableManage
        '
        Me.TableManage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableManage.ColumnCount = 2
        Me.TableManage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableManage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableManage.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableManage.Controls.Add(Me.BtnQuery, 0, 0)
        Me.TableManage.Controls.Add(Me.BtnExport, 1, 0)
        Me.TableManage.Location = New System.Drawing.Point(798, 13)
        Me.TableManage.Name = "TableManage"
        Me.TableManage.RowCount = 1
        Me.TableManage.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableManage.Size = New System.Drawing.Size(257, 40)
        Me.TableManage.TabIndex = 3
        '
        'BtnQuery
        '
        Me.BtnQuery.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnQuery.ForeColor = System.Drawing.Color.DarkGreen
        Me.BtnQuery.Location = New System.Drawing.Point(3, 3)
        Me.BtnQuery.Name = "BtnQuery"
        Me.BtnQuery.Size = New System.Drawing.Size(122, 34)
        Me.BtnQuery.TabIndex = 0
        Me.BtnQuery.Text = "Query"
        Me.BtnQuery.UseVisualStyleBackColor = True
        '
        'BtnExport
        '
        Me.BtnExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnExport.Enabled = False
        Me.BtnExport.ForeColor = System.Drawing.Color.Blue
        Me.BtnExport.Location = New System.Drawing.Point(131, 3)
        Me.BtnExport.Name = "BtnExport"
        Me.BtnExport.Size = New System.Drawing.Size(123, 34)
        Me.BtnExport.TabIndex = 1
        Me.BtnExport.Text = "Export"
        Me.BtnExport.UseVisualStyleBackColor = True
        '
        'PbQuery
        '
        Me.PbQuery.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PbQuery.Location = New System.Drawing.Point(801, 59)
        Me.PbQuery.Name = "PbQuery"
        Me.PbQuery.Size = New System.Drawing.Size(251, 23)
        Me.PbQuery.TabIndex = 4
        '
        'LabelProgress
        '
        Me.LabelProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelProgress.Location = New System.Drawing.Point(801, 86)
        Me.LabelProgress.Name = "LabelProgress"
        Me.LabelProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelProgress.Size = New System.Drawing.Size(251, 26)
        Me.LabelProgress.TabIndex = 0
        Me.LabelProgress.Text = "N/A"
        Me.LabelProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "CSV Files (*.csv*)|*.csv"
        '
        'DialogDataLog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1067, 554)
        Me.Controls.Add(Me.LabelProgress)
        Me.Controls.Add(Me.PbQuery)
        Me.Controls.Add(Me.TableManage)
        Me.Controls.Add(Me.GbResults)
        Me.Controls.Add(Me.GbQuery)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "DialogDataLog"
        Me.Text = "Data Logging"
        Me.GbQuery.ResumeLayout(False)
        Me.GbQuery.PerformLayout()
        Me.GbCustom.ResumeLayout(False)
        Me.GbCustom.PerformLayout()
        Me.GbEnd.ResumeLayout(False)
        Me.GbEnd.PerformLayout()
        Me.GbStart.ResumeLayout(False)
        Me.GbStart.PerformLayout()
        Me.GbResults.ResumeLayout(False)
        CType(Me.DataGridResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableManage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GbQuery As System.Windows.Forms.GroupBox
    Friend WithEvents GbEnd As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents GbStart As System.Windows.Forms.GroupBox
    Friend WithEvents DateTimePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents TableManage As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BtnQuery As Button
    Friend WithEvents BtnExport As Button
    Friend WithEvents GbResults As GroupBox
    Friend WithEvents DataGridResults As DataGridView
    Friend WithEvents CbStart As CheckBox
    Friend WithEvents CbEnd As CheckBox
    Friend WithEvents CbEventOnly As CheckBox
    Friend WithEvents PbQuery As ProgressBar
    Friend WithEvents LabelProgress As Label
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents rowid As DataGridViewTextBoxColumn
    Friend WithEvents Time As DataGridViewTextBoxColumn
    Friend WithEvents GbCustom As GroupBox
    Friend WithEvents TbCustom As TextBox
    Friend WithEvents CbCustom As CheckBox
End Class
