<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogConnection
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CbBaud = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CbFormat = New System.Windows.Forms.ComboBox()
        Me.CbPort = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TbTimeout = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TbSR = New System.Windows.Forms.TextBox()
        Me.GbDataLog = New System.Windows.Forms.GroupBox()
        Me.CbLogDelete = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CbLogScanRate = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TbLogRate = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TbDelay = New System.Windows.Forms.TextBox()
        Me.GbChartRange = New System.Windows.Forms.GroupBox()
        Me.CbChartRange = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TbChartRange = New System.Windows.Forms.TextBox()
        Me.GbChartType = New System.Windows.Forms.GroupBox()
        Me.CbXAxis = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GbDataLog.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GbChartRange.SuspendLayout()
        Me.GbChartType.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(288, 299)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(386, 299)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CbBaud)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.CbFormat)
        Me.GroupBox1.Controls.Add(Me.CbPort)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 13)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(144, 182)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Serial Settings"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 74)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Baudrate (bps):"
        '
        'CbBaud
        '
        Me.CbBaud.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbBaud.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbBaud.FormattingEnabled = True
        Me.CbBaud.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "38400", "56000", "57600", "115200"})
        Me.CbBaud.Location = New System.Drawing.Point(8, 95)
        Me.CbBaud.Margin = New System.Windows.Forms.Padding(4)
        Me.CbBaud.Name = "CbBaud"
        Me.CbBaud.Size = New System.Drawing.Size(126, 24)
        Me.CbBaud.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 123)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Data Format:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 22)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "COM Port:"
        '
        'CbFormat
        '
        Me.CbFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbFormat.FormattingEnabled = True
        Me.CbFormat.Items.AddRange(New Object() {"8-N-1", "8-O-1", "8-E-1", "8-N-2", "8-O-2", "8-E-2"})
        Me.CbFormat.Location = New System.Drawing.Point(8, 144)
        Me.CbFormat.Margin = New System.Windows.Forms.Padding(4)
        Me.CbFormat.Name = "CbFormat"
        Me.CbFormat.Size = New System.Drawing.Size(126, 24)
        Me.CbFormat.TabIndex = 1
        '
        'CbPort
        '
        Me.CbPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbPort.FormattingEnabled = True
        Me.CbPort.Location = New System.Drawing.Point(8, 46)
        Me.CbPort.Margin = New System.Windows.Forms.Padding(4)
        Me.CbPort.Name = "CbPort"
        Me.CbPort.Size = New System.Drawing.Size(126, 24)
        Me.CbPort.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.TbTimeout)
        Me.GroupBox2.Location = New System.Drawing.Point(164, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(144, 60)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Response Timeout"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(112, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "ms"
        '
        'TbTimeout
        '
        Me.TbTimeout.Location = New System.Drawing.Point(7, 23)
        Me.TbTimeout.Name = "TbTimeout"
        Me.TbTimeout.Size = New System.Drawing.Size(100, 23)
        Me.TbTimeout.TabIndex = 0
        Me.TbTimeout.Text = "1000"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TbSR)
        Me.GroupBox3.Location = New System.Drawing.Point(164, 79)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(144, 60)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Scan Rate"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(112, 29)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(26, 17)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "ms"
        '
        'TbSR
        '
        Me.TbSR.Location = New System.Drawing.Point(7, 23)
        Me.TbSR.Name = "TbSR"
        Me.TbSR.Size = New System.Drawing.Size(100, 23)
        Me.TbSR.TabIndex = 0
        Me.TbSR.Text = "1000"
        '
        'GbDataLog
        '
        Me.GbDataLog.Controls.Add(Me.CbLogDelete)
        Me.GbDataLog.Controls.Add(Me.GroupBox5)
        Me.GbDataLog.Location = New System.Drawing.Point(164, 145)
        Me.GbDataLog.Name = "GbDataLog"
        Me.GbDataLog.Size = New System.Drawing.Size(144, 138)
        Me.GbDataLog.TabIndex = 5
        Me.GbDataLog.TabStop = False
        Me.GbDataLog.Text = "Data Log"
        '
        'CbLogDelete
        '
        Me.CbLogDelete.AutoSize = True
        Me.CbLogDelete.Location = New System.Drawing.Point(9, 108)
        Me.CbLogDelete.Name = "CbLogDelete"
        Me.CbLogDelete.Size = New System.Drawing.Size(123, 21)
        Me.CbLogDelete.TabIndex = 6
        Me.CbLogDelete.Text = "Delete old data"
        Me.CbLogDelete.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CbLogScanRate)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.TbLogRate)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 22)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(132, 80)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Rate"
        '
        'CbLogScanRate
        '
        Me.CbLogScanRate.AutoSize = True
        Me.CbLogScanRate.Checked = True
        Me.CbLogScanRate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CbLogScanRate.Location = New System.Drawing.Point(6, 22)
        Me.CbLogScanRate.Name = "CbLogScanRate"
        Me.CbLogScanRate.Size = New System.Drawing.Size(93, 21)
        Me.CbLogScanRate.TabIndex = 6
        Me.CbLogScanRate.Text = "Scan Rate"
        Me.CbLogScanRate.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(108, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(15, 17)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "s"
        '
        'TbLogRate
        '
        Me.TbLogRate.Location = New System.Drawing.Point(3, 49)
        Me.TbLogRate.Name = "TbLogRate"
        Me.TbLogRate.Size = New System.Drawing.Size(96, 23)
        Me.TbLogRate.TabIndex = 0
        Me.TbLogRate.Text = "60"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.TbDelay)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 202)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(144, 60)
        Me.GroupBox6.TabIndex = 6
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Poll Delay"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(112, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(26, 17)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "ms"
        '
        'TbDelay
        '
        Me.TbDelay.Location = New System.Drawing.Point(7, 23)
        Me.TbDelay.Name = "TbDelay"
        Me.TbDelay.Size = New System.Drawing.Size(100, 23)
        Me.TbDelay.TabIndex = 0
        Me.TbDelay.Text = "20"
        '
        'GbChartRange
        '
        Me.GbChartRange.Controls.Add(Me.CbChartRange)
        Me.GbChartRange.Controls.Add(Me.Label8)
        Me.GbChartRange.Controls.Add(Me.TbChartRange)
        Me.GbChartRange.Location = New System.Drawing.Point(314, 13)
        Me.GbChartRange.Name = "GbChartRange"
        Me.GbChartRange.Size = New System.Drawing.Size(164, 60)
        Me.GbChartRange.TabIndex = 5
        Me.GbChartRange.TabStop = False
        '
        'CbChartRange
        '
        Me.CbChartRange.AutoSize = True
        Me.CbChartRange.Location = New System.Drawing.Point(7, 0)
        Me.CbChartRange.Name = "CbChartRange"
        Me.CbChartRange.Size = New System.Drawing.Size(107, 21)
        Me.CbChartRange.TabIndex = 7
        Me.CbChartRange.Text = "Chart Range"
        Me.CbChartRange.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(111, 29)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 17)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Points"
        '
        'TbChartRange
        '
        Me.TbChartRange.Location = New System.Drawing.Point(7, 23)
        Me.TbChartRange.Name = "TbChartRange"
        Me.TbChartRange.Size = New System.Drawing.Size(101, 23)
        Me.TbChartRange.TabIndex = 0
        Me.TbChartRange.Text = "100"
        '
        'GbChartType
        '
        Me.GbChartType.Controls.Add(Me.CbXAxis)
        Me.GbChartType.Location = New System.Drawing.Point(314, 79)
        Me.GbChartType.Name = "GbChartType"
        Me.GbChartType.Size = New System.Drawing.Size(164, 60)
        Me.GbChartType.TabIndex = 7
        Me.GbChartType.TabStop = False
        Me.GbChartType.Text = "Chart X-axis type"
        '
        'CbXAxis
        '
        Me.CbXAxis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbXAxis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CbXAxis.FormattingEnabled = True
        Me.CbXAxis.Items.AddRange(New Object() {"Realtime", "Seconds"})
        Me.CbXAxis.Location = New System.Drawing.Point(7, 23)
        Me.CbXAxis.Margin = New System.Windows.Forms.Padding(4)
        Me.CbXAxis.Name = "CbXAxis"
        Me.CbXAxis.Size = New System.Drawing.Size(146, 24)
        Me.CbXAxis.TabIndex = 1
        '
        'DialogConnection
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(491, 342)
        Me.Controls.Add(Me.GbChartType)
        Me.Controls.Add(Me.GbChartRange)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GbDataLog)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogConnection"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connection"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GbDataLog.ResumeLayout(False)
        Me.GbDataLog.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GbChartRange.ResumeLayout(False)
        Me.GbChartRange.PerformLayout()
        Me.GbChartType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents CbPort As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TbTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CbBaud As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TbSR As System.Windows.Forms.TextBox
    Friend WithEvents GbDataLog As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TbLogRate As System.Windows.Forms.TextBox
    Friend WithEvents CbLogScanRate As System.Windows.Forms.CheckBox
    Friend WithEvents CbLogDelete As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TbDelay As System.Windows.Forms.TextBox
    Friend WithEvents GbChartRange As System.Windows.Forms.GroupBox
    Friend WithEvents CbChartRange As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TbChartRange As System.Windows.Forms.TextBox
    Friend WithEvents GbChartType As System.Windows.Forms.GroupBox
    Friend WithEvents CbXAxis As System.Windows.Forms.ComboBox
End Class
