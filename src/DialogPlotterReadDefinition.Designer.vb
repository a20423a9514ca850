<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogPlotterReadDefinition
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.LabelID = New System.Windows.Forms.Label()
        Me.NudID = New System.Windows.Forms.NumericUpDown()
        Me.LabelAddress = New System.Windows.Forms.Label()
        Me.NudAddress = New System.Windows.Forms.NumericUpDown()
        Me.LabelLength = New System.Windows.Forms.Label()
        Me.NudLength = New System.Windows.Forms.NumericUpDown()
        Me.LabelAddrDiv = New System.Windows.Forms.Label()
        Me.NudAddrDiv = New System.Windows.Forms.NumericUpDown()
        Me.CbSigned = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NudID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudAddrDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(85, 183)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'LabelID
        '
        Me.LabelID.AutoSize = True
        Me.LabelID.Location = New System.Drawing.Point(12, 17)
        Me.LabelID.Name = "LabelID"
        Me.LabelID.TabIndex = 2
        Me.LabelID.Text = "Slave ID:"
        '
        'NudID
        '
        Me.NudID.Location = New System.Drawing.Point(150, 15)
        Me.NudID.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NudID.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NudID.Name = "NudID"
        Me.NudID.Size = New System.Drawing.Size(120, 23)
        Me.NudID.TabIndex = 3
        '
        'LabelAddress
        '
        Me.LabelAddress.AutoSize = True
        Me.LabelAddress.Location = New System.Drawing.Point(12, 49)
        Me.LabelAddress.Name = "LabelAddress"
        Me.LabelAddress.TabIndex = 4
        Me.LabelAddress.Text = "Address:"
        '
        'NudAddress
        '
        Me.NudAddress.Location = New System.Drawing.Point(150, 47)
        Me.NudAddress.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudAddress.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NudAddress.Name = "NudAddress"
        Me.NudAddress.Size = New System.Drawing.Size(120, 23)
        Me.NudAddress.TabIndex = 5
        '
        'LabelLength
        '
        Me.LabelLength.AutoSize = True
        Me.LabelLength.Location = New System.Drawing.Point(12, 81)
        Me.LabelLength.Name = "LabelLength"
        Me.LabelLength.TabIndex = 6
        Me.LabelLength.Text = "Length:"
        '
        'NudLength
        '
        Me.NudLength.Location = New System.Drawing.Point(150, 79)
        Me.NudLength.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudLength.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudLength.Name = "NudLength"
        Me.NudLength.Size = New System.Drawing.Size(120, 23)
        Me.NudLength.TabIndex = 7
        '
        'LabelAddrDiv
        '
        Me.LabelAddrDiv.AutoSize = True
        Me.LabelAddrDiv.Location = New System.Drawing.Point(12, 113)
        Me.LabelAddrDiv.Name = "LabelAddrDiv"
        Me.LabelAddrDiv.TabIndex = 8
        Me.LabelAddrDiv.Text = "Address division:"
        '
        'NudAddrDiv
        '
        Me.NudAddrDiv.Location = New System.Drawing.Point(150, 111)
        Me.NudAddrDiv.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NudAddrDiv.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NudAddrDiv.Name = "NudAddrDiv"
        Me.NudAddrDiv.Size = New System.Drawing.Size(120, 23)
        Me.NudAddrDiv.TabIndex = 9
        '
        'CbSigned
        '
        Me.CbSigned.AutoSize = True
        Me.CbSigned.Location = New System.Drawing.Point(150, 143)
        Me.CbSigned.Name = "CbSigned"
        Me.CbSigned.TabIndex = 10
        Me.CbSigned.Text = "Signed"
        Me.CbSigned.UseVisualStyleBackColor = True
        '
        'DialogPlotterReadDefinition
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(293, 232)
        Me.Controls.Add(Me.LabelID)
        Me.Controls.Add(Me.NudID)
        Me.Controls.Add(Me.LabelAddress)
        Me.Controls.Add(Me.NudAddress)
        Me.Controls.Add(Me.LabelLength)
        Me.Controls.Add(Me.NudLength)
        Me.Controls.Add(Me.LabelAddrDiv)
        Me.Controls.Add(Me.NudAddrDiv)
        Me.Controls.Add(Me.CbSigned)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogPlotterReadDefinition"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Read Definition"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NudID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudAddrDiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents LabelID As Label
    Friend WithEvents NudID As NumericUpDown
    Friend WithEvents LabelAddress As Label
    Friend WithEvents NudAddress As NumericUpDown
    Friend WithEvents LabelLength As Label
    Friend WithEvents NudLength As NumericUpDown
    Friend WithEvents LabelAddrDiv As Label
    Friend WithEvents NudAddrDiv As NumericUpDown
    Friend WithEvents CbSigned As CheckBox
End Class
