<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogProfile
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogProfile))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TbUID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TbName = New System.Windows.Forms.TextBox()
        Me.TbManu = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GbBasic = New System.Windows.Forms.GroupBox()
        Me.BtnRemoveG = New System.Windows.Forms.Button()
        Me.TbRows = New System.Windows.Forms.TextBox()
        Me.BtnAddG = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GbReg = New System.Windows.Forms.GroupBox()
        Me.TabConReg = New System.Windows.Forms.TabControl()
        Me.TabG0 = New System.Windows.Forms.TabPage()
        Me.GbSubReg0 = New System.Windows.Forms.GroupBox()
        Me.LabelNote0 = New System.Windows.Forms.Label()
        Me.DataGrid0 = New System.Windows.Forms.DataGridView()
        Me.Address0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Key0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Title0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValType0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Gain0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FuncCV0 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Unit0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValDp0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenu0 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.InsertRowTool0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteRowTool0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TbR0 = New System.Windows.Forms.TextBox()
        Me.LabelR0 = New System.Windows.Forms.Label()
        Me.TbQ0 = New System.Windows.Forms.TextBox()
        Me.LabelQ1 = New System.Windows.Forms.Label()
        Me.TbA0 = New System.Windows.Forms.TextBox()
        Me.LabelA0 = New System.Windows.Forms.Label()
        Me.TbS0 = New System.Windows.Forms.TextBox()
        Me.LabelS0 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BtnSaveAs = New System.Windows.Forms.Button()
        Me.BtnSave = New System.Windows.Forms.Button()
        Me.GbBasic.SuspendLayout()
        Me.GbReg.SuspendLayout()
        Me.TabConReg.SuspendLayout()
        Me.TabG0.SuspendLayout()
        Me.GbSubReg0.SuspendLayout()
        CType(Me.DataGrid0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu0.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "UID:"
        '
        'TbUID
        '
        Me.TbUID.Enabled = False
        Me.TbUID.Location = New System.Drawing.Point(47, 16)
        Me.TbUID.MaxLength = 15
        Me.TbUID.Name = "TbUID"
        Me.TbUID.Size = New System.Drawing.Size(139, 23)
        Me.TbUID.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(192, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name:"
        '
        'TbName
        '
        Me.TbName.Location = New System.Drawing.Point(247, 16)
        Me.TbName.Name = "TbName"
        Me.TbName.Size = New System.Drawing.Size(363, 23)
        Me.TbName.TabIndex = 3
        '
        'TbManu
        '
        Me.TbManu.Location = New System.Drawing.Point(718, 16)
        Me.TbManu.Name = "TbManu"
        Me.TbManu.Size = New System.Drawing.Size(176, 23)
        Me.TbManu.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(616, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 17)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Manufacturer:"
        '
        'GbBasic
        '
        Me.GbBasic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbBasic.Controls.Add(Me.BtnRemoveG)
        Me.GbBasic.Controls.Add(Me.TbRows)
        Me.GbBasic.Controls.Add(Me.BtnAddG)
        Me.GbBasic.Controls.Add(Me.Label4)
        Me.GbBasic.Controls.Add(Me.Label1)
        Me.GbBasic.Controls.Add(Me.TbManu)
        Me.GbBasic.Controls.Add(Me.TbUID)
        Me.GbBasic.Controls.Add(Me.Label3)
        Me.GbBasic.Controls.Add(Me.Label2)
        Me.GbBasic.Controls.Add(Me.TbName)
        Me.GbBasic.Location = New System.Drawing.Point(8, 8)
        Me.GbBasic.Name = "GbBasic"
        Me.GbBasic.Size = New System.Drawing.Size(900, 87)
        Me.GbBasic.TabIndex = 6
        Me.GbBasic.TabStop = False
        Me.GbBasic.Text = "Basic"
        '
        'BtnRemoveG
        '
        Me.BtnRemoveG.Enabled = False
        Me.BtnRemoveG.Location = New System.Drawing.Point(362, 45)
        Me.BtnRemoveG.Name = "BtnRemoveG"
        Me.BtnRemoveG.Size = New System.Drawing.Size(161, 28)
        Me.BtnRemoveG.TabIndex = 18
        Me.BtnRemoveG.Text = "Remove Last Group"
        Me.BtnRemoveG.UseVisualStyleBackColor = True
        '
        'TbRows
        '
        Me.TbRows.Location = New System.Drawing.Point(86, 48)
        Me.TbRows.Name = "TbRows"
        Me.TbRows.Size = New System.Drawing.Size(100, 23)
        Me.TbRows.TabIndex = 17
        Me.TbRows.Text = "20"
        '
        'BtnAddG
        '
        Me.BtnAddG.Location = New System.Drawing.Point(195, 45)
        Me.BtnAddG.Name = "BtnAddG"
        Me.BtnAddG.Size = New System.Drawing.Size(161, 28)
        Me.BtnAddG.TabIndex = 10
        Me.BtnAddG.Text = "Add New Group"
        Me.BtnAddG.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "View Rows:"
        '
        'GbReg
        '
        Me.GbReg.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbReg.Controls.Add(Me.TabConReg)
        Me.GbReg.Location = New System.Drawing.Point(8, 95)
        Me.GbReg.Name = "GbReg"
        Me.GbReg.Size = New System.Drawing.Size(1051, 451)
        Me.GbReg.TabIndex = 7
        Me.GbReg.TabStop = False
        Me.GbReg.Text = "Modbus Register Group"
        '
        'TabConReg
        '
        Me.TabConReg.Controls.Add(Me.TabG0)
        Me.TabConReg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabConReg.Location = New System.Drawing.Point(3, 19)
        Me.TabConReg.Name = "TabConReg"
        Me.TabConReg.SelectedIndex = 0
        Me.TabConReg.Size = New System.Drawing.Size(1045, 429)
        Me.TabConReg.TabIndex = 0
        '
        'TabG0
        '
        Me.TabG0.Controls.Add(Me.GbSubReg0)
        Me.TabG0.Controls.Add(Me.TbR0)
        Me.TabG0.Controls.Add(Me.LabelR0)
        Me.TabG0.Controls.Add(Me.TbQ0)
        Me.TabG0.Controls.Add(Me.LabelQ1)
        Me.TabG0.Controls.Add(Me.TbA0)
        Me.TabG0.Controls.Add(Me.LabelA0)
        Me.TabG0.Controls.Add(Me.TbS0)
        Me.TabG0.Controls.Add(Me.LabelS0)
        Me.TabG0.Location = New System.Drawing.Point(4, 25)
        Me.TabG0.Name = "TabG0"
        Me.TabG0.Padding = New System.Windows.Forms.Padding(3)
        Me.TabG0.Size = New System.Drawing.Size(1037, 400)
        Me.TabG0.TabIndex = 0
        Me.TabG0.Text = "Group1"
        Me.TabG0.UseVisualStyleBackColor = True
        '
        'GbSubReg0
        '
        Me.GbSubReg0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GbSubReg0.Controls.Add(Me.LabelNote0)
        Me.GbSubReg0.Controls.Add(Me.DataGrid0)
        Me.GbSubReg0.Location = New System.Drawing.Point(9, 35)
        Me.GbSubReg0.Name = "GbSubReg0"
        Me.GbSubReg0.Size = New System.Drawing.Size(1022, 344)
        Me.GbSubReg0.TabIndex = 20
        Me.GbSubReg0.TabStop = False
        Me.GbSubReg0.Text = "Registers"
        '
        'LabelNote0
        '
        Me.LabelNote0.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelNote0.ForeColor = System.Drawing.Color.Maroon
        Me.LabelNote0.Location = New System.Drawing.Point(3, 19)
        Me.LabelNote0.Name = "LabelNote0"
        Me.LabelNote0.Size = New System.Drawing.Size(1016, 41)
        Me.LabelNote0.TabIndex = 0
        Me.LabelNote0.Text = "> Actual Value = Modbus Value*Gain: Value Display = การ Map ค่า Modbus เป็นตัวอัก" &
    "ษร เช่น 0 = Cool" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "> Right click เพื่อจัดการแถว: ตั้งค่า Value Type และ Valu" &
    "e Display ด้วยการ Double click"
        '
        'DataGrid0
        '
        Me.DataGrid0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid0.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid0.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid0.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid0.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Address0, Me.Key0, Me.Title0, Me.ValType0, Me.Gain0, Me.FuncCV0, Me.Unit0, Me.ValDp0})
        Me.DataGrid0.ContextMenuStrip = Me.ContextMenu0
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.Padding = New System.Windows.Forms.Padding(4)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid0.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid0.EnableHeadersVisualStyles = False
        Me.DataGrid0.Location = New System.Drawing.Point(6, 63)
        Me.DataGrid0.Name = "DataGrid0"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(4)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGrid0.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid0.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGrid0.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid0.RowTemplate.Height = 30
        Me.DataGrid0.Size = New System.Drawing.Size(1010, 275)
        Me.DataGrid0.TabIndex = 19
        '
        'Address0
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Address0.DefaultCellStyle = DataGridViewCellStyle5
        Me.Address0.HeaderText = "Address"
        Me.Address0.Name = "Address0"
        Me.Address0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Address0.ToolTipText = "Modbus Address"
        '
        'Key0
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Key0.DefaultCellStyle = DataGridViewCellStyle6
        Me.Key0.HeaderText = "Key"
        Me.Key0.MaxInputLength = 20
        Me.Key0.Name = "Key0"
        Me.Key0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Key0.ToolTipText = "ชื่อ Column ใน Database"
        '
        'Title0
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Title0.DefaultCellStyle = DataGridViewCellStyle7
        Me.Title0.HeaderText = "Title"
        Me.Title0.MinimumWidth = 150
        Me.Title0.Name = "Title0"
        Me.Title0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Title0.ToolTipText = "หัวข้อพารามิเตอร์"
        Me.Title0.Width = 250
        '
        'ValType0
        '
        Me.ValType0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ValType0.DefaultCellStyle = DataGridViewCellStyle8
        Me.ValType0.FillWeight = 120.0!
        Me.ValType0.HeaderText = "Value Type"
        Me.ValType0.MinimumWidth = 100
        Me.ValType0.Name = "ValType0"
        Me.ValType0.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ValType0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValType0.ToolTipText = "ประเภทตัวแปร"
        '
        'Gain0
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Gain0.DefaultCellStyle = DataGridViewCellStyle9
        Me.Gain0.HeaderText = "Gain"
        Me.Gain0.Name = "Gain0"
        Me.Gain0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Gain0.ToolTipText = "ค่าคงที่สำหรับคูณกับค่า Modbus เพื่อหาค่าจริง"
        '
        'FuncCV0
        '
        Me.FuncCV0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.FuncCV0.DefaultCellStyle = DataGridViewCellStyle10
        Me.FuncCV0.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.FuncCV0.FillWeight = 120.0!
        Me.FuncCV0.HeaderText = "Function Convert"
        Me.FuncCV0.Items.AddRange(New Object() {"None", "IntronicTemp", "PM3P"})
        Me.FuncCV0.MinimumWidth = 120
        Me.FuncCV0.Name = "FuncCV0"
        Me.FuncCV0.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FuncCV0.ToolTipText = "ชื่อฟังชันก์ภายในโปรแกรมสำหรับแปลงค่า Modbus ให้เป็นค่าจริง"
        Me.FuncCV0.Width = 129
        '
        'Unit0
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Unit0.DefaultCellStyle = DataGridViewCellStyle11
        Me.Unit0.HeaderText = "Unit"
        Me.Unit0.Name = "Unit0"
        Me.Unit0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Unit0.ToolTipText = "หน่วยของค่าจริง"
        '
        'ValDp0
        '
        Me.ValDp0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.ValDp0.DefaultCellStyle = DataGridViewCellStyle12
        Me.ValDp0.HeaderText = "Value Display"
        Me.ValDp0.Name = "ValDp0"
        Me.ValDp0.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValDp0.ToolTipText = "รายละเอียดการ Map ค่า Modbus เป็นตัวอักษร"
        '
        'ContextMenu0
        '
        Me.ContextMenu0.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsertRowTool0, Me.ToolStripSeparator1, Me.DeleteRowTool0})
        Me.ContextMenu0.Name = "ContextMenu0"
        Me.ContextMenu0.Size = New System.Drawing.Size(185, 76)
        '
        'InsertRowTool0
        '
        Me.InsertRowTool0.Name = "InsertRowTool0"
        Me.InsertRowTool0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.InsertRowTool0.Size = New System.Drawing.Size(184, 22)
        Me.InsertRowTool0.Text = "Insert Row"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(181, 6)
        '
        'DeleteRowTool0
        '
        Me.DeleteRowTool0.Name = "DeleteRowTool0"
        Me.DeleteRowTool0.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Delete), System.Windows.Forms.Keys)
        Me.DeleteRowTool0.Size = New System.Drawing.Size(184, 22)
        Me.DeleteRowTool0.Text = "Delete Row"
        '
        'TbR0
        '
        Me.TbR0.Location = New System.Drawing.Point(643, 6)
        Me.TbR0.Name = "TbR0"
        Me.TbR0.Size = New System.Drawing.Size(330, 23)
        Me.TbR0.TabIndex = 18
        '
        'LabelR0
        '
        Me.LabelR0.AutoSize = True
        Me.LabelR0.Location = New System.Drawing.Point(569, 9)
        Me.LabelR0.Name = "LabelR0"
        Me.LabelR0.Size = New System.Drawing.Size(68, 17)
        Me.LabelR0.TabIndex = 17
        Me.LabelR0.Text = "Remarks:"
        '
        'TbQ0
        '
        Me.TbQ0.Location = New System.Drawing.Point(463, 6)
        Me.TbQ0.Name = "TbQ0"
        Me.TbQ0.ReadOnly = True
        Me.TbQ0.Size = New System.Drawing.Size(100, 23)
        Me.TbQ0.TabIndex = 16
        '
        'LabelQ1
        '
        Me.LabelQ1.AutoSize = True
        Me.LabelQ1.Location = New System.Drawing.Point(392, 9)
        Me.LabelQ1.Name = "LabelQ1"
        Me.LabelQ1.Size = New System.Drawing.Size(65, 17)
        Me.LabelQ1.TabIndex = 15
        Me.LabelQ1.Text = "Quantity:"
        '
        'TbA0
        '
        Me.TbA0.Location = New System.Drawing.Point(286, 6)
        Me.TbA0.Name = "TbA0"
        Me.TbA0.ReadOnly = True
        Me.TbA0.Size = New System.Drawing.Size(100, 23)
        Me.TbA0.TabIndex = 14
        '
        'LabelA0
        '
        Me.LabelA0.AutoSize = True
        Me.LabelA0.Location = New System.Drawing.Point(182, 9)
        Me.LabelA0.Name = "LabelA0"
        Me.LabelA0.Size = New System.Drawing.Size(98, 17)
        Me.LabelA0.TabIndex = 13
        Me.LabelA0.Text = "Start Address:"
        '
        'TbS0
        '
        Me.TbS0.Location = New System.Drawing.Point(76, 6)
        Me.TbS0.Name = "TbS0"
        Me.TbS0.Size = New System.Drawing.Size(100, 23)
        Me.TbS0.TabIndex = 12
        Me.TbS0.Text = "1"
        '
        'LabelS0
        '
        Me.LabelS0.AutoSize = True
        Me.LabelS0.Location = New System.Drawing.Point(6, 9)
        Me.LabelS0.Name = "LabelS0"
        Me.LabelS0.Size = New System.Drawing.Size(64, 17)
        Me.LabelS0.TabIndex = 1
        Me.LabelS0.Text = "Slave ID:"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "JSON Files (*.json*)|*.json"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.BtnSaveAs, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnSave, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(914, 13)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(145, 68)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'BtnSaveAs
        '
        Me.BtnSaveAs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnSaveAs.Location = New System.Drawing.Point(3, 37)
        Me.BtnSaveAs.Name = "BtnSaveAs"
        Me.BtnSaveAs.Size = New System.Drawing.Size(139, 28)
        Me.BtnSaveAs.TabIndex = 1
        Me.BtnSaveAs.Text = "Save As"
        Me.BtnSaveAs.UseVisualStyleBackColor = True
        '
        'BtnSave
        '
        Me.BtnSave.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BtnSave.Location = New System.Drawing.Point(3, 3)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(139, 28)
        Me.BtnSave.TabIndex = 0
        Me.BtnSave.Text = "Save"
        Me.BtnSave.UseVisualStyleBackColor = True
        '
        'DialogProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1067, 554)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GbReg)
        Me.Controls.Add(Me.GbBasic)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimizeBox = False
        Me.Name = "DialogProfile"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profile"
        Me.GbBasic.ResumeLayout(False)
        Me.GbBasic.PerformLayout()
        Me.GbReg.ResumeLayout(False)
        Me.TabConReg.ResumeLayout(False)
        Me.TabG0.ResumeLayout(False)
        Me.TabG0.PerformLayout()
        Me.GbSubReg0.ResumeLayout(False)
        CType(Me.DataGrid0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu0.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents TbUID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents TbName As TextBox
    Friend WithEvents TbManu As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GbBasic As GroupBox
    Friend WithEvents BtnAddG As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents GbReg As GroupBox
    Friend WithEvents TabConReg As TabControl
    Friend WithEvents TabG0 As TabPage
    Friend WithEvents LabelS0 As Label
    Friend WithEvents TbRows As TextBox
    Friend WithEvents TbQ0 As TextBox
    Friend WithEvents LabelQ1 As Label
    Friend WithEvents TbA0 As TextBox
    Friend WithEvents LabelA0 As Label
    Friend WithEvents TbS0 As TextBox
    Friend WithEvents TbR0 As TextBox
    Friend WithEvents LabelR0 As Label
    Friend WithEvents BtnRemoveG As Button
    Friend WithEvents DataGrid0 As DataGridView
    Friend WithEvents GbSubReg0 As GroupBox
    Friend WithEvents LabelNote0 As Label
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents BtnSaveAs As Button
    Friend WithEvents BtnSave As Button
    Friend WithEvents ContextMenu0 As ContextMenuStrip
    Friend WithEvents InsertRowTool0 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents DeleteRowTool0 As ToolStripMenuItem
    Friend WithEvents Address0 As DataGridViewTextBoxColumn
    Friend WithEvents Key0 As DataGridViewTextBoxColumn
    Friend WithEvents Title0 As DataGridViewTextBoxColumn
    Friend WithEvents ValType0 As DataGridViewTextBoxColumn
    Friend WithEvents Gain0 As DataGridViewTextBoxColumn
    Friend WithEvents FuncCV0 As DataGridViewComboBoxColumn
    Friend WithEvents Unit0 As DataGridViewTextBoxColumn
    Friend WithEvents ValDp0 As DataGridViewTextBoxColumn
End Class
