<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogValueTypeEditor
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
        Me.GbBits = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbB = New System.Windows.Forms.TextBox()
        Me.CbBits = New System.Windows.Forms.CheckedListBox()
        Me.TbA = New System.Windows.Forms.TextBox()
        Me.CbMain = New System.Windows.Forms.CheckedListBox()
        Me.GbCustom = New System.Windows.Forms.GroupBox()
        Me.TbCustom = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GbBits.SuspendLayout()
        Me.GbCustom.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(72, 349)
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
        'GbBits
        '
        Me.GbBits.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbBits.Controls.Add(Me.Label2)
        Me.GbBits.Controls.Add(Me.Label1)
        Me.GbBits.Controls.Add(Me.TbB)
        Me.GbBits.Controls.Add(Me.CbBits)
        Me.GbBits.Controls.Add(Me.TbA)
        Me.GbBits.Enabled = False
        Me.GbBits.Location = New System.Drawing.Point(13, 186)
        Me.GbBits.Margin = New System.Windows.Forms.Padding(4)
        Me.GbBits.Name = "GbBits"
        Me.GbBits.Padding = New System.Windows.Forms.Padding(4)
        Me.GbBits.Size = New System.Drawing.Size(258, 90)
        Me.GbBits.TabIndex = 2
        Me.GbBits.TabStop = False
        Me.GbBits.Text = "Bits Format"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(167, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(21, 17)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "B:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(89, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "A:"
        '
        'TbB
        '
        Me.TbB.Location = New System.Drawing.Point(189, 23)
        Me.TbB.Name = "TbB"
        Me.TbB.Size = New System.Drawing.Size(46, 23)
        Me.TbB.TabIndex = 4
        '
        'CbBits
        '
        Me.CbBits.CheckOnClick = True
        Me.CbBits.FormattingEnabled = True
        Me.CbBits.Items.AddRange(New Object() {"bA", "bA-B", "bA&B"})
        Me.CbBits.Location = New System.Drawing.Point(8, 24)
        Me.CbBits.Name = "CbBits"
        Me.CbBits.Size = New System.Drawing.Size(73, 58)
        Me.CbBits.TabIndex = 3
        '
        'TbA
        '
        Me.TbA.Location = New System.Drawing.Point(115, 23)
        Me.TbA.Name = "TbA"
        Me.TbA.Size = New System.Drawing.Size(46, 23)
        Me.TbA.TabIndex = 1
        '
        'CbMain
        '
        Me.CbMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbMain.BackColor = System.Drawing.SystemColors.Window
        Me.CbMain.CheckOnClick = True
        Me.CbMain.FormattingEnabled = True
        Me.CbMain.Items.AddRange(New Object() {"u8L (Low Byte)", "u8H (High Byte)", "u16 (Unsigned Short)", "s16 (Signed Short)", "s32L (Long)", "s32H (Long Inverse)", "Bits", "h4 (HEX)", "Custom"})
        Me.CbMain.Location = New System.Drawing.Point(13, 13)
        Me.CbMain.Name = "CbMain"
        Me.CbMain.Size = New System.Drawing.Size(258, 166)
        Me.CbMain.TabIndex = 3
        '
        'GbCustom
        '
        Me.GbCustom.Controls.Add(Me.TbCustom)
        Me.GbCustom.Enabled = False
        Me.GbCustom.Location = New System.Drawing.Point(9, 283)
        Me.GbCustom.Name = "GbCustom"
        Me.GbCustom.Size = New System.Drawing.Size(258, 56)
        Me.GbCustom.TabIndex = 4
        Me.GbCustom.TabStop = False
        Me.GbCustom.Text = "Custom Format"
        '
        'TbCustom
        '
        Me.TbCustom.Location = New System.Drawing.Point(7, 23)
        Me.TbCustom.Name = "TbCustom"
        Me.TbCustom.Size = New System.Drawing.Size(242, 23)
        Me.TbCustom.TabIndex = 0
        '
        'DialogValueTypeEditor
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(283, 400)
        Me.Controls.Add(Me.GbCustom)
        Me.Controls.Add(Me.CbMain)
        Me.Controls.Add(Me.GbBits)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogValueTypeEditor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Value Type Editor"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GbBits.ResumeLayout(False)
        Me.GbBits.PerformLayout()
        Me.GbCustom.ResumeLayout(False)
        Me.GbCustom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents GbBits As GroupBox
    Friend WithEvents TbA As TextBox
    Friend WithEvents CbMain As CheckedListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TbB As TextBox
    Friend WithEvents CbBits As CheckedListBox
    Friend WithEvents GbCustom As GroupBox
    Friend WithEvents TbCustom As TextBox
End Class
