''' <summary>
''' Edits a Modbus device profile held in ModelChanged and saves it to a file: the unique ID, name,
''' manufacturer and view rows, plus one tab per register group, each with a slave ID, start
''' address, quantity, remarks and an eight-column register grid. On load, InitialWithModel fills
''' the form from the model, adding tabs through AddGroup as needed. On save, SetModelChanged reads
''' every tab back, checks it and reports the first problem as a MapKey. CheckBeforeSave then picks
''' the file and writes the model. The grid event handlers keep the start address and quantity boxes
''' current while the user edits. The form finds every tab, grid and text box by name prefix plus
''' the group index, so names built in AddGroup must match those lookups.
''' </summary>
Public Class DialogProfile

#Region "Class members"
    ''' <summary>
    ''' Result handed to the caller when the form closes. It starts as Cancel, becomes OK after a
    ''' successful save and No after a failed one; the last save attempt decides.
    ''' </summary>
    Private mResult As DialogResult = DialogResult.Cancel
    ''' <summary>
    ''' The model being edited. The caller may supply one before showing the form; if none is given,
    ''' InitialWithModel creates an empty model.
    ''' </summary>
    Public Property ModelChanged As ModelData = Nothing
    'In order to save the model changed, user must be specified a file name to save
    Public Property ModelChangedFile As String = Nothing

    ''' <summary>
    ''' These indexes must match the column order in both the designer grid and AddGroup.
    ''' InitialWithModel builds its rows in the same order.
    ''' </summary>
    Private Const Col_Addr As Integer = 0
    Private Const Col_Key As Integer = 1
    Private Const Col_Title As Integer = 2
    Private Const Col_ValT As Integer = 3
    Private Const Col_Gain As Integer = 4
    Private Const Col_FnCV As Integer = 5
    Private Const Col_Unit As Integer = 6
    Private Const Col_ValDp As Integer = 7

    'Date format for UID
    Private Const UID_FORMAT As String = "DyyyyMMddTHHmmss"

    ''' <summary>
    ''' Holds references to the grid cells taken by Ctrl+C, not copies of their values, so Ctrl+V
    ''' pastes whatever those cells hold at paste time.
    ''' </summary>
    Private cellCopied As List(Of DataGridViewCell)

#End Region

#Region "Initialization"
    ''' <summary>
    ''' The clipboard list and the result are reset on every load, so a form shown again starts with
    ''' no copied cells and a Cancel result.
    ''' </summary>
    Private Sub DialogProfile_Load(sender As Object, e As EventArgs) Handles Me.Load
        cellCopied = New List(Of DataGridViewCell)
        mResult = DialogResult.Cancel
        InitialWithModel()
    End Sub

#End Region

#Region "Form Buttons' Events"
    ''' <summary>
    ''' Saves to the known file, asking for a file name only when none is set yet.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If CheckBeforeSave(False) Then
            mResult = DialogResult.OK
        Else
            mResult = DialogResult.No
        End If
    End Sub

    ''' <summary>
    ''' Save As first gives the profile a fresh time-stamped UID, so the saved copy is a new
    ''' profile, and it always asks for a file name.
    ''' </summary>
    Private Sub BtnSaveAs_Click(sender As Object, e As EventArgs) Handles BtnSaveAs.Click
        ' The custom format keeps the letters D and T as literal characters, so the UID starts
        ' with a letter and passes GetNameWithDbRule unchanged.
        TbUID.Text = Date.Now.ToString(UID_FORMAT)

        If CheckBeforeSave(True) Then
            mResult = DialogResult.OK
        Else
            mResult = DialogResult.No
        End If
    End Sub

    ''' <summary>
    ''' Copies the stored result into DialogResult at closing, so the caller sees OK only if the
    ''' last save attempt succeeded.
    ''' </summary>
    Private Sub DialogProfile_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.DialogResult = mResult
    End Sub

#End Region

#Region "Form Controls' Events"

    ''' <summary>
    ''' Forces the UID into the database naming rule on every edit. Assigning back the same text
    ''' raises no further TextChanged, so there is no loop.
    ''' </summary>
    Private Sub TbUID_TextChanged(sender As Object, e As EventArgs) Handles TbUID.TextChanged
        TbUID.Text = GetNameWithDbRule(TbUID.Text)
    End Sub

#End Region

#Region "Form Process"
    ''' <summary>
    ''' Runs the form-to-model transfer, then writes the file. Returns True only when the checks
    ''' pass, a file name is known or chosen, and the file is written; a cancelled file dialog
    ''' returns False with ModelChanged already updated.
    ''' </summary>
    Private Function CheckBeforeSave(ByVal newFile As Boolean) As Boolean
        ' A key of "O" means every check passed; any other key is an error code, and its mean
        ' holds the message to show.
        Dim setModel As MapKey = SetModelChanged()
        If setModel.key.Equals("O") Then

            'Setup the file name
            If String.IsNullOrEmpty(ModelChangedFile) OrElse newFile Then
                ' The save dialog proposes the UID as the file name.
                SaveFileDialog1.FileName = ModelChanged.uid
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    ModelChangedFile = SaveFileDialog1.FileName
                Else
                    Return False
                End If
            End If

            'Setup serial default
            If IsNothing(ModelChanged.serial) Then ModelChanged.serial = New SerialSettings()
            ' A scan rate under 10 is treated as unset, and all four timing values get their
            ' defaults together, for example scan rate 0 becomes 1000 with log rate 60000.
            If ModelChanged.scanrate < 10 Then
                ModelChanged.scanrate = 1000
                ModelChanged.lograte = 60000
                ModelChanged.poll_delay = 20
                ModelChanged.chart_range = 100
            End If

            Console.WriteLine("Saving...UID: {0}, Name: {1}, File: {2}", ModelChanged.uid, ModelChanged.name, ModelChangedFile)
            ' Success or failure is reported to the user here, so callers only read the returned
            ' flag.
            If Not MyFunction.SaveModelFile(ModelChangedFile, ModelChanged) Then
                MyFunction.ShowError("ไม่สามารถบันทึกไฟล์การตั้งค่าได้!" & vbCrLf & ModelChangedFile)
                Return False
            Else
                MyFunction.ShowAlert("บันทึกไฟล์สำเร็จ")
            End If
            Return True
        Else
            MyFunction.ShowError(setModel.mean)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes the form into ModelChanged step by step and returns at the first failure. On any
    ''' error ModelChanged is left partly updated, with uid, name and row already overwritten; its
    ''' data list is replaced only when every check passes.
    ''' </summary>
    Private Function SetModelChanged() As MapKey
        ' Snapshot taken before any field is overwritten, so the previous register list is still
        ' reachable when the view settings are carried over by key.
        Dim ModelOld As ModelData = ModelChanged.ShallowCopy

        ' These three fields are written before they are checked, so a failing check still leaves
        ' them changed in the model.
        ModelChanged.uid = TbUID.Text.Trim
        ModelChanged.name = TbName.Text.Trim
        ModelChanged.manufacturer = TbManu.Text.Trim

        'Check the meta at first
        If String.IsNullOrEmpty(ModelChanged.uid) Then
            ' Each failing check focuses the offending control before returning, so the user lands
            ' on the field named in the message.
            TbUID.Focus()
            Return New MapKey("E1", "กรุณาป้อน Unique ID")
        End If
        If String.IsNullOrEmpty(ModelChanged.name) Then
            TbName.Focus()
            Return New MapKey("E2", "กรุณาป้อน Name")
        End If
        ' Rows must parse as an integer of at least 1; "0", "-2" or "abc" all fail with E3.
        If Not Integer.TryParse(TbRows.Text.Trim, ModelChanged.row) OrElse ModelChanged.row < 1 Then
            TbRows.Focus()
            Return New MapKey("E3", "กรุณาป้อน View Rows ซึ่งมีค่ามากกว่า 0")
        End If

        'Read all data from Datagrids
        Dim data As New List(Of MbGroup)

        ' Tabs are read in index order and looked up by the name TabG plus the index, which relies
        ' on tabs being named 0 to TabCount-1 without gaps.
        For i As Integer = 0 To TabConReg.TabCount - 1
            Console.WriteLine("Read tab...{0}", i)
            ' Each tab becomes one MbGroup, appended to the data list in tab order.
            Dim tab As TabPage = TabConReg.TabPages("TabG" & i.ToString)
            Dim group As New MbGroup
            ' Selects each tab as it is read, so an early return leaves the user on the tab that
            ' holds the bad cell.
            TabConReg.SelectedIndex = i

            'Read grids in the tabs
            For Each innerGroup As GroupBox In tab.Controls.OfType(Of GroupBox)()
                ' Only the grid whose name starts with DataGrid is read; other controls in the
                ' group box are skipped.
                For Each grid As DataGridView In innerGroup.Controls.OfType(Of DataGridView)()
                    Console.WriteLine("DataGridView...{0}", grid.Name)

                    ' Clearing the selection before moving CurrentCell on an error keeps the
                    ' highlighted cell the one that failed.
                    If grid.Name.StartsWith("DataGrid") Then
                        grid.ClearSelection()
                        ' The register list is rebuilt from scratch on each read.
                        group.registers = New List(Of MbRegister)
                        ' Count - 2 skips the grid's trailing new-row placeholder; with only that
                        ' row present the loop does not run and E10 follows.
                        For r As Integer = 0 To grid.Rows.Count - 2 'Ignore last empty row
                            Dim row As DataGridViewRow = grid.Rows(r)
                            Dim register As New MbRegister
                            'ตรวจ Address ต้องมาก่อน
                            If Not UShort.TryParse(row.Cells(Col_Addr).Value, register.address) Then
                                ' Address is checked before anything else in the row, and it must
                                ' fit an unsigned 16-bit value, 0 to 65535.
                                grid.CurrentCell = row.Cells(Col_Addr)
                                Return New MapKey("E5", "กรุณาป้อน Address ค่าระหว่าง 0 ~ 65535")
                            End If

                            'ข้อความใน db column
                            register.key = row.Cells(Col_Key).Value
                            ' An empty Key stops the save with E6, since the Key is what the
                            ' duplicate check and the view setting lookup match on.
                            If String.IsNullOrEmpty(register.key) Then
                                grid.CurrentCell = row.Cells(Col_Key)
                                Return New MapKey("E6", "กรุณาป้อน Key")
                            End If

                            'ดึง Title
                            register.title = row.Cells(Col_Title).Value

                            'ดึง Value Type
                            register.val_t = row.Cells(Col_ValT).Value

                            'ดึง GAIN ก่อน Unit
                            If Not Double.TryParse(row.Cells(Col_Gain).Value, register.gain) OrElse register.gain = 0 Then
                                ' A bad or zero Gain is reset to 1 in the grid before returning,
                                ' so the next save succeeds unless the user changes it again.
                                grid.CurrentCell = row.Cells(Col_Gain)
                                ' Zero is refused because the Gain scales the raw Modbus value
                                ' into the actual value.
                                row.Cells(Col_Gain).Value = 1
                                Return New MapKey("E7", "กรุณาป้อน Gain ซึ่งเป็นตัวเลขทศนิยมไม่เท่ากับ 0")
                            End If

                            'ดึง Fn_Cv
                            If Not System.Enum.TryParse(row.Cells(Col_FnCV).Value, register.fn_cv) Then
                                grid.CurrentCell = row.Cells(Col_FnCV)
                                Return New MapKey("E0", "ไม่สามารถแปลงค่า FnConvert ได้")
                            End If

                            'ดึง Units
                            register.unit = row.Cells(Col_Unit).Value

                            'ดึง รายละเอียดแสดงผล
                            register.val_dp = New List(Of MbValDp)
                            ' Value Display text has the form "0 = OFF; 1 = ON", the same form
                            ' InitialWithModel writes, so a loaded profile reads back unchanged.
                            Dim dp As String = row.Cells(Col_ValDp).Value
                            If Not String.IsNullOrEmpty(dp) Then
                                ' For "0 = OFF; 1 = ON" the split on ";" gives "0 = OFF" and " 1 =
                                ' ON". Each splits on "=" into a trimmed number and text, giving
                                ' the pairs (0, OFF) and (1, ON).
                                For Each litem As String In dp.Split(";")
                                    Dim vn() = litem.Split("=")
                                    ' An entry without exactly one "=" is skipped silently. An
                                    ' entry whose left side is not an integer stops the save with
                                    ' E11.
                                    If vn.Count = 2 Then
                                        Dim num As Integer
                                        If Integer.TryParse(vn(0).Trim, num) Then
                                            register.val_dp.Add(New MbValDp With {.val = num, .dp = vn(1).Trim})
                                        Else
                                            Return New MapKey("E11", "ตั้งค่า Value Display ไม่ถูกต้อง! แถวๆ บรรทัด " & litem)
                                        End If
                                    End If
                                Next
                            End If
                            ' An empty display list is stored as Nothing rather than as an empty
                            ' list.
                            If register.val_dp.Count < 1 Then register.val_dp = Nothing

                            'ตรวจ Address ว่าต่อเนื่องกัน และไม่ซ้ำกัน
                            If r > 0 Then
                                ' Index r - 1 is valid because every earlier row of this grid was
                                ' added to the list or caused a return.
                                Dim prev_r As MbRegister = group.registers.Item(r - 1)
                                Dim prev_l As UShort = GetMbLen(prev_r.val_t)
                                Dim this_l As UShort = GetMbLen(register.val_t)
                                ' A row may repeat the previous address or start at or after the
                                ' end of the previous register. Example: previous 100 with u32
                                ' (length 2) allows 100 or 102 and above, but rejects 101.
                                Dim addrOK As Boolean = (register.address = prev_r.address OrElse Not register.address < (prev_r.address + prev_l))
                                If Not addrOK Then Return New MapKey("E9", String.Format("กรุณาป้อน Address เท่ากับ {0} หรือมากกว่าเท่ากับ {1}", prev_r.address, prev_r.address + prev_l))
                            End If

                            'ดึง View Half ของ Model เดิม
                            ' Matched by key, which is unique in the profile, so inserted or deleted
                            ' rows don't move the setting onto another register.
                            If Not IsNothing(ModelOld.data) Then
                                ' All old groups are searched, so the view setting follows a
                                ' register moved to another tab; if more than one old group holds
                                ' the key, the last one found wins.
                                For Each group_old As MbGroup In ModelOld.data
                                    If Not IsNothing(group_old.registers) Then
                                        Dim reg_old As MbRegister = group_old.registers.Find(Function(x) register.key.Equals(x.key))
                                        If Not IsNothing(reg_old) Then register.view_ct = reg_old.view_ct
                                    End If
                                Next
                            End If

                            ' Rows are added in grid order, which the start address and length
                            ' below rely on.
                            group.registers.Add(register)
                        Next
                        ' Each grid must hold at least one register, which keeps First and Last
                        ' below from failing on an empty list.
                        If group.registers.Count < 1 Then Return New MapKey("E10", "กรุณาป้อนค่าในตาราง Registers")
                    End If
                Next
            Next
            'Read other parameters
            For Each tb As TextBox In tab.Controls.OfType(Of TextBox)()
                Console.WriteLine("TextBox...{0}", tb.Name)

                ' The Slave ID must parse as a byte and lie between 1 and 247; for example 0 or
                ' 248 fails with E40.
                If tb.Name.StartsWith("TbS") Then
                    If Not Byte.TryParse(tb.Text.Trim, group.id) OrElse Not MyFunction.InRange(1, 247, group.id) Then
                        tb.Focus()
                        tb.SelectAll()
                        Return New MapKey("E40", "กรุณาป้อน Slave ID ซึ่งมีค่าระหว่าง 1 ~ 247")
                    End If
                End If

                ' The start address is not typed by the user. It comes from the first register and
                ' is written back to the read-only box.
                If tb.Name.StartsWith("TbA") Then
                    'set group address
                    group.address = group.registers.First.address
                    ' Writing the value back keeps the screen in step with what is saved.
                    tb.Text = group.address.ToString  'เนื่องจากค่า Address ไม่ประกาศใน Screen ดังนั้นกำหนดกลับไปที่หน้าจอ
                End If

                If tb.Name.StartsWith("TbQ") Then
                    'set group length
                    Dim startAddr As UShort = group.registers.First.address
                    ' The length runs from the first address to the end of the last register.
                    ' Example: first 100, last 104 of type s32 gives 104 - 100 + 2 = 6.
                    Dim startLastAddr As UShort = group.registers.Last.address
                    group.length = startLastAddr - startAddr + GetMbLen(group.registers.Last.val_t)
                    tb.Text = group.length.ToString
                End If

                If tb.Name.StartsWith("TbR") Then group.remarks = tb.Text.Trim
            Next
            ' A group is added only after its tab passes every check.
            data.Add(group)
        Next

        'รวบรวม Register จากทุก Group
        Dim registers As New List(Of MbRegister)
        ' All registers are gathered into one list so keys can be checked across every group, not
        ' only within one tab.
        For Each group As MbGroup In data
            registers.AddRange(group.registers)
        Next

        ' The idx/off pair walks each pair once: with three registers it compares (0,1), (0,2) and
        ' (1,2). It stops at the first pair with equal keys. The comparison is case-sensitive, so
        ' "Temp" and "temp" count as different.
        Dim idx As Integer = 0
        Dim off As Integer = 1
        While idx < registers.Count
            Dim key As String = registers.Item(idx).key
            If idx + off < registers.Count Then
                If key.Equals(registers.Item(idx + off).key) Then
                    Return New MapKey("E50", String.Format("พบ Key '{0}' ของ Address {1} ซ้ำกับ Address {2} กรุณาตั้งค่า Key ไม่ให้ซ้ำกัน", key, registers.Item(idx).address, registers.Item(idx + off).address))
                End If
                off += 1
            Else
                idx += 1
                off = 1
            End If
        End While

        ' The data list is replaced only here, after every check has passed.
        ModelChanged.data = data
        Return New MapKey("O", "Updated")
    End Function

    ''' <summary>
    ''' Fills the form from ModelChanged. Tab 0 already exists on the form, so AddGroup is called
    ''' only for groups beyond the existing tabs.
    ''' </summary>
    Private Sub InitialWithModel()
        ' With no model supplied, a new one is started with a fresh UID and the form keeps its
        ' single empty tab.
        If IsNothing(ModelChanged) Then
            ModelChanged = New ModelData
            TbUID.Text = Date.Now.ToString(UID_FORMAT)
            Exit Sub

        End If

        Console.WriteLine("Initial...baud={0}, fm={1}", ModelChanged.serial.baudrate, ModelChanged.serial.data_format)

        TbUID.Text = ModelChanged.uid
        TbName.Text = ModelChanged.name
        TbManu.Text = ModelChanged.manufacturer
        TbRows.Text = ModelChanged.row

        ' Puts the caret at the start of the UID box with nothing selected.
        TbUID.Select(0, 0)

        'Loop DataTable all groups
        For gIndex As Integer = 0 To ModelChanged.data.Count - 1
            'Add one tab
            If TabConReg.TabCount <= gIndex Then
                ' Adds one tab per missing group. Because tabs are added in index order, tab
                ' gIndex exists by the time it is looked up below.
                AddGroup()
            End If
            Console.WriteLine("Setting tab...{0}", gIndex)

            'Loop controls in the tab
            Dim tab As TabPage = TabConReg.TabPages("TabG" & gIndex.ToString)
            ' Groups and tabs correspond by index, the same pairing SetModelChanged uses on save.
            Dim group As MbGroup = ModelChanged.data.Item(gIndex)
            ' The text boxes are filled by name prefix: TbS for slave ID, TbA for start address,
            ' TbQ for quantity and TbR for remarks.
            For Each tb As TextBox In tab.Controls.OfType(Of TextBox)()
                Console.WriteLine("TextBox...{0}", tb.Name)
                'bind data model to group
                If tb.Name.StartsWith("TbS") Then tb.Text = group.id.ToString
                If tb.Name.StartsWith("TbA") Then tb.Text = group.address.ToString
                If tb.Name.StartsWith("TbQ") Then tb.Text = group.length.ToString
                If tb.Name.StartsWith("TbR") Then tb.Text = group.remarks.ToString
            Next

            'เติม DataGridView และเพิ่ม แถวใน Data
            For Each innerGroup As GroupBox In tab.Controls.OfType(Of GroupBox)()
                For Each grid As DataGridView In innerGroup.Controls.OfType(Of DataGridView)()
                    Console.WriteLine("DataGridView...{0}", grid.Name)
                    If grid.Name.StartsWith("DataGrid") Then
                        For Each mr As MbRegister In group.registers
                            ' The array follows the column order given by the Col_ constants; the
                            ' Value Display slot starts as Nothing and is built below.
                            Dim kv = New String() {mr.address.ToString, mr.key, mr.title, mr.val_t, mr.gain.ToString, mr.fn_cv.ToString, mr.unit, Nothing}
                            ' Pairs are written as "0 = OFF; 1 = ON", the form SetModelChanged
                            ' parses back.
                            If Not IsNothing(mr.val_dp) Then
                                Dim isSep As Boolean = False
                                For Each dp As MbValDp In mr.val_dp
                                    If isSep Then kv(Col_ValDp) &= "; "
                                    kv(Col_ValDp) &= dp.val.ToString & " = " & dp.dp
                                    isSep = True
                                Next
                            End If

                            ' Adding rows raises the grid's RowsAdded handler, which fills default
                            ' values into any blank Value Type, Gain or Function Convert cell of
                            ' the row above.
                            grid.Rows.Add(kv)
                        Next
                    End If
                Next
            Next

        Next

    End Sub

    ''' <summary>
    ''' Builds one more group tab in code, mirroring the designer's first tab. Every control name
    ''' ends with the new tab index, because the readers look controls up by prefix plus index.
    ''' </summary>
    Private Sub AddGroup()
        ' The new index equals the current tab count. Since only the last tab can be removed, the
        ' names stay contiguous from 0.
        Dim TabIndex As Integer = TabConReg.TabPages.Count

        Dim GbData As New GroupBox()
        Dim LbNote As New Label()
        Dim DGData As New DataGridView()
        Dim TbRemarks As New TextBox()
        Dim LbRemarks As New Label()
        Dim TbQuantity As New TextBox()
        Dim LbQuantity As New Label()
        Dim TbAddress As New TextBox()
        Dim LbAddress As New Label()
        Dim TbSlave As New TextBox()
        Dim LbSlave As New Label()
        'เตรียม DataGrid
        Dim Col0 As New DataGridViewTextBoxColumn()
        Dim Col1 As New DataGridViewTextBoxColumn()
        Dim Col2 As New DataGridViewTextBoxColumn()
        Dim Col3 As New DataGridViewTextBoxColumn()
        Dim Col4 As New DataGridViewTextBoxColumn()
        Dim Col5 As New DataGridViewComboBoxColumn()
        Dim Col6 As New DataGridViewTextBoxColumn()
        Dim Col7 As New DataGridViewTextBoxColumn()
        'Add Grid Context ภายใน DG
        Dim MyContainer As New System.ComponentModel.Container()
        Dim MyMenuStrip As New ContextMenuStrip(MyContainer)
        Dim InsertRowTool As New ToolStripMenuItem()
        Dim ToolStripSeparator1 As New ToolStripSeparator()
        Dim DeleteRowTool As New ToolStripMenuItem()
        'TabPage
        Dim TabP As TabPage = New TabPage() With {
            .Location = New Point(4, 25),
            .Name = "TabG" & TabIndex.ToString,
            .Padding = New Padding(3),
            .Size = New Size(1037, 400),
            .TabIndex = 0,
            .UseVisualStyleBackColor = True,
            .Text = "Group" & (TabIndex + 1).ToString
        }
        'add controls to tab
        TabP.Controls.Add(GbData)
        TabP.Controls.Add(TbRemarks)
        TabP.Controls.Add(LbRemarks)
        TabP.Controls.Add(TbQuantity)
        TabP.Controls.Add(LbQuantity)
        TabP.Controls.Add(TbAddress)
        TabP.Controls.Add(LbAddress)
        TabP.Controls.Add(TbSlave)
        TabP.Controls.Add(LbSlave)

        '
        'GbData
        '
        GbData.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        GbData.Controls.Add(LbNote)
        GbData.Controls.Add(DGData)
        GbData.Location = New Point(9, 35)
        GbData.Name = "GbSubReg" & TabIndex.ToString
        GbData.Size = New Size(1022, 359)
        GbData.TabIndex = 20
        GbData.TabStop = False
        GbData.Text = "Registers"
        '
        'LbNote
        '
        LbNote.Dock = DockStyle.Top
        LbNote.ForeColor = Color.Maroon
        LbNote.Location = New Point(3, 19)
        LbNote.Name = "LabelNote" & TabIndex.ToString
        LbNote.Size = New Size(1016, 41)
        LbNote.TabIndex = 0
        LbNote.Text = "> Actual Value = Modbus Value*Gain: Value Display = การ Map ค่า Modbus เป็นตัวอักษร เช่น 0 = Cool" & vbCrLf & "> Right click เพื่อจัดการแถว: ตั้งค่า Value Type และ Value Display ด้วยการ Double click"
        '
        'DGData
        '
        DGData.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        DGData.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Dim dw As New DataGridViewCellStyle() With {
                .Alignment = DataGridViewContentAlignment.MiddleCenter,
                .BackColor = Color.LightGray,
                .Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CType(222, Byte)),
                .ForeColor = SystemColors.WindowText,
                .SelectionBackColor = SystemColors.Highlight,
                .SelectionForeColor = SystemColors.HighlightText,
                .WrapMode = DataGridViewTriState.[False]
            }
        DGData.ColumnHeadersDefaultCellStyle = dw
        DGData.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        DGData.ColumnHeadersHeight = 30
        ' The columns are added in the order the Col_ constants expect.
        DGData.Columns.AddRange(New DataGridViewColumn() {Col0, Col1, Col2, Col3, Col4, Col5, Col6, Col7})
        DGData.ContextMenuStrip = MyMenuStrip
        DGData.EnableHeadersVisualStyles = False
        DGData.Location = New Point(6, 63)
        ' The name must start with DataGrid, since both SetModelChanged and the context menu find
        ' the grid by that name.
        DGData.Name = "DataGrid" & TabIndex.ToString
        Dim dc As New DataGridViewCellStyle() With {
                .Alignment = DataGridViewContentAlignment.MiddleLeft,
                .BackColor = SystemColors.Window,
                .Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CType(222, Byte)),
                .ForeColor = SystemColors.ControlText,
                .Padding = New Padding(4),
                .SelectionBackColor = SystemColors.Highlight,
                .SelectionForeColor = SystemColors.HighlightText,
                .WrapMode = DataGridViewTriState.[False]
            }
        DGData.RowHeadersDefaultCellStyle = dc
        '
        'RowsDefaultCellStyle
        '
        Dim dn As New DataGridViewCellStyle() With {
                .Alignment = DataGridViewContentAlignment.NotSet,
                .BackColor = SystemColors.Window,
                .Font = New Font("Microsoft Sans Serif", 10.0!, FontStyle.Regular, GraphicsUnit.Point, CType(222, Byte)),
                .ForeColor = SystemColors.ControlText,
                .Padding = New Padding(4),
                .SelectionBackColor = SystemColors.Highlight,
                .SelectionForeColor = SystemColors.HighlightText,
                .WrapMode = DataGridViewTriState.[False]
            }
        DGData.RowsDefaultCellStyle = dn
        DGData.RowTemplate.DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
        DGData.RowTemplate.DefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        ' Tall enough for the cell padding and a line of the font, which the grid needs to draw text.
        DGData.RowTemplate.Height = 30
        DGData.Size = New Size(1010, 290)
        DGData.TabIndex = 19
        ' Dynamic grids share the handlers of the designer grid, which all work on the grid passed
        ' as sender.
        AddHandler DGData.DoubleClick, AddressOf DataGrid0_DoubleClick
        AddHandler DGData.CurrentCellDirtyStateChanged, AddressOf DataGrid0_CurrentCellDirtyStateChanged
        AddHandler DGData.CellValueChanged, AddressOf DataGrid0_CellValueChanged
        AddHandler DGData.CellEndEdit, AddressOf DataGrid0_CellEndEdit
        AddHandler DGData.RowsAdded, AddressOf DataGrid0_RowsAdded
        AddHandler DGData.KeyDown, AddressOf DataGrid0_KeyDown
        '
        'TbRemarks
        '
        TbRemarks.Location = New Point(643, 6)
        ' The TbR, TbQ, TbA and TbS prefixes are the ones SetModelChanged, InitialWithModel and
        ' SetNumOfRegisters match on.
        TbRemarks.Name = "TbR" & TabIndex.ToString
        TbRemarks.Size = New Size(330, 23)
        TbRemarks.TabIndex = 18
        '
        'LbRemarks
        '
        LbRemarks.AutoSize = True
        LbRemarks.Location = New Point(569, 9)
        LbRemarks.Name = "LabelR" & TabIndex.ToString
        LbRemarks.Size = New Size(68, 17)
        LbRemarks.TabIndex = 17
        LbRemarks.Text = "Remarks:"
        '
        'TbQuantity
        '
        TbQuantity.Location = New Point(463, 6)
        TbQuantity.Name = "TbQ" & TabIndex.ToString
        TbQuantity.Size = New Size(100, 23)
        TbQuantity.TabIndex = 16
        ' Quantity and start address are read-only because they are always computed from the grid
        ' rows.
        TbQuantity.ReadOnly = True
        '
        'LbQuantity
        '
        LbQuantity.AutoSize = True
        LbQuantity.Location = New Point(392, 9)
        LbQuantity.Name = "LabelQ" & TabIndex.ToString
        LbQuantity.Size = New Size(65, 17)
        LbQuantity.TabIndex = 15
        LbQuantity.Text = "Quantity:"
        '
        'TbAddress
        '
        TbAddress.Location = New Point(286, 6)
        TbAddress.Name = "TbA" & TabIndex.ToString
        TbAddress.Size = New Size(100, 23)
        TbAddress.TabIndex = 14
        TbAddress.ReadOnly = True
        '
        'LbAddress
        '
        LbAddress.AutoSize = True
        LbAddress.Location = New Point(182, 9)
        LbAddress.Name = "LabelA" & TabIndex.ToString
        LbAddress.Size = New Size(98, 17)
        LbAddress.TabIndex = 13
        LbAddress.Text = "Start Address:"
        '
        'TbSlave
        '
        TbSlave.Location = New Point(76, 6)
        ' The new tab starts with Slave ID 1, the lowest value the save check accepts.
        TbSlave.Name = "TbS" & TabIndex.ToString
        TbSlave.Size = New Size(100, 23)
        TbSlave.TabIndex = 12
        TbSlave.Text = "1"
        '
        'LblSlave
        '
        LbSlave.AutoSize = True
        LbSlave.Location = New Point(6, 9)
        LbSlave.Name = "LabelS" & TabIndex.ToString
        LbSlave.Size = New Size(64, 17)
        LbSlave.TabIndex = 1
        LbSlave.Text = "Slave ID:"
        '
        'Col0 to Col7
        '
        'Column0 Address
        Col0.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col0.HeaderText = "Address"
        Col0.Name = "Address" & TabIndex.ToString
        Col0.SortMode = DataGridViewColumnSortMode.NotSortable
        Col0.ToolTipText = "Modbus Address"
        'Column1 Key
        Col1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col1.HeaderText = "Key"
        Col1.MaxInputLength = 20
        Col1.Name = "Key" & TabIndex.ToString
        Col1.SortMode = DataGridViewColumnSortMode.NotSortable
        Col1.ToolTipText = "ชื่อ Column ใน Database"
        'Column2 Title
        Col2.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Col2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col2.FillWeight = 150.0!
        Col2.HeaderText = "Title"
        Col2.Name = "Title" & TabIndex.ToString
        Col2.SortMode = DataGridViewColumnSortMode.NotSortable
        Col2.ToolTipText = "หัวข้อพารามิเตอร์"
        Col2.Width = 250
        'Column3 Value Type
        Col3.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Col3.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col3.FillWeight = 120.0!
        Col3.HeaderText = "Value Type"
        Col3.MinimumWidth = 100
        Col3.Name = "ValType" & TabIndex.ToString
        Col3.Resizable = DataGridViewTriState.[True]
        Col3.ToolTipText = "ประเภทตัวแปร"
        'Column4 Gain
        Col4.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col4.HeaderText = "Gain"
        Col4.Name = "Gain" & TabIndex.ToString
        Col4.SortMode = DataGridViewColumnSortMode.NotSortable
        Col4.ToolTipText = "ค่าคงที่สำหรับคูณกับค่า Modbus เพื่อหาค่าจริง"
        'Column5 Function Convert
        Col5.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        Col5.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col5.DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox
        Col5.HeaderText = "Function Convert"
        ' The Function Convert choices are copied from the designer grid's column, so every tab
        ' offers the same list.
        Col5.Items.AddRange(FuncCV0.Items)
        Col5.Name = "FuncCV" & TabIndex.ToString
        Col5.Resizable = DataGridViewTriState.[True]
        Col5.ToolTipText = "หมายเลขฟังชันก์ภายในโปรแกรมสำหรับแปลงค่า Modbus ให้เป็นค่าจริง"
        'Column6 Unit
        Col6.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        Col6.HeaderText = "Unit"
        Col6.Name = "Unit" & TabIndex.ToString
        Col6.SortMode = DataGridViewColumnSortMode.NotSortable
        Col6.ToolTipText = "หน่วยของค่าจริง"
        'Column7 Value Display
        Col7.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        Col7.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Col7.HeaderText = "Value Display"
        Col7.Name = "ValDp" & TabIndex.ToString
        Col7.SortMode = DataGridViewColumnSortMode.NotSortable
        Col7.ToolTipText = "รายละเอียดการ Map ค่า Modbus เป็นตัวอักษร"
        '
        'MyMenuStrip
        '
        MyMenuStrip.Items.AddRange(New ToolStripItem() {InsertRowTool, ToolStripSeparator1, DeleteRowTool})
        MyMenuStrip.Name = "ContextMenu" & TabIndex.ToString
        MyMenuStrip.Size = New Size(181, 76)
        ' Menu item names start with InsertRow or DeleteRow, the prefixes ContextMenu0_ItemClicked
        ' matches on.
        AddHandler MyMenuStrip.ItemClicked, AddressOf ContextMenu0_ItemClicked
        '
        'InsertRowTool
        '
        InsertRowTool.Name = "InsertRowTool" & TabIndex.ToString
        InsertRowTool.ShortcutKeys = CType((Keys.Control Or Keys.I), Keys)
        InsertRowTool.Size = New Size(180, 22)
        InsertRowTool.Text = "Insert Row"
        '
        'ToolStripSeparator1
        '
        ToolStripSeparator1.Name = "Separator" & TabIndex.ToString
        ToolStripSeparator1.Size = New Size(177, 6)
        '
        'DeleteRowTool
        '
        DeleteRowTool.Name = "DeleteRowTool" & TabIndex.ToString
        DeleteRowTool.ShortcutKeys = CType((Keys.Control Or Keys.Delete), Keys)
        DeleteRowTool.Size = New Size(180, 22)
        DeleteRowTool.Text = "Delete Row"

        'Add TabPage
        TabConReg.TabPages.Add(TabP)
        ' With a second tab present, removing a group is allowed again.
        BtnRemoveG.Enabled = True
    End Sub

#Region "inside tab"
    ''' <summary>
    ''' Opens an editor dialog for the Value Display and Value Type cells; double-clicks on other
    ''' columns do nothing.
    ''' </summary>
    Private Sub DataGrid0_DoubleClick(sender As Object, e As EventArgs) Handles DataGrid0.DoubleClick
        Dim grid As DataGridView = CType(sender, DataGridView)
        If IsNothing(grid) Then Exit Sub

        Dim cell As DataGridViewCell = grid.CurrentCell
        Console.WriteLine("Double click...{0} {1},{2}", grid.Name, cell.RowIndex, cell.ColumnIndex)

        ' A double-click uses the current cell, which the first click has already set.
        If cell.ColumnIndex = Col_ValDp Then
            Dim v As String = cell.Value
            If String.IsNullOrEmpty(v) Then v = ""
            ' Stored as "; "-separated pairs, edited one pair per line, and joined back on OK,
            ' whichever line end the text box gives.
            v = v.Replace("; ", vbCrLf)
            ' Edits are applied only when the dialog returns OK; the dialog is disposed either
            ' way.
            Dim vdp As New DialogTextBox With {.Text = "Editing a value display (one per line):"}
            vdp.LabelExample.Text = "Example: 0 = OFF"
            vdp.TextBoxEditor.Text = v
            If vdp.ShowDialog() = DialogResult.OK Then
                ' The edit the double-click opened ends first, so that its text can't overwrite
                ' the new value.
                grid.EndEdit()
                cell.Value = String.Join("; ", vdp.TextBoxEditor.Lines)
            End If
            vdp.Dispose()
        ElseIf cell.ColumnIndex = Col_ValT Then
            'Editing a ValT (u16, s16, u32, s32)
            Dim dc As New DialogValueTypeEditor With {.Text = "Editing a value display", .ValT = cell.Value}
            If dc.ShowDialog() = DialogResult.OK Then
                grid.EndEdit()
                cell.Value = dc.ValT
            End If
            dc.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Commits each change at once, so a combo box choice raises CellValueChanged without the user
    ''' leaving the cell.
    ''' </summary>
    Private Sub DataGrid0_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGrid0.CurrentCellDirtyStateChanged
        Dim grid As DataGridView = CType(sender, DataGridView)
        If IsNothing(grid) Then Exit Sub

        If grid.IsCurrentCellDirty Then
            ' This fires the cell value changed handler below
            grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Header row events, with index -1, are ignored.
    ''' </summary>
    Private Sub DataGrid0_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid0.CellValueChanged
        Dim grid As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 0 OrElse IsNothing(grid) Then Exit Sub
        Console.WriteLine("{0}_CellValueChanged...{1} {2}", grid.Name, e.RowIndex, e.ColumnIndex)

        ' Only address changes refresh the start address and quantity here; Value Type changes do
        ' it through CellEndEdit.
        If e.ColumnIndex = Col_Addr Then
            'In case of address value changed
            SetNumOfRegisters(grid)
        End If
    End Sub

    ''' <summary>
    ''' Fills defaults into blank cells of the row just above the first added index: u16 for Value
    ''' Type, 1 for Gain and None for Function Convert. An event with index 0 is ignored, so the
    ''' first row gets no defaults here.
    ''' </summary>
    Private Sub DataGrid0_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGrid0.RowsAdded
        Console.WriteLine("RowsAdded...{0} {1}", e.RowIndex, e.RowCount)
        Dim grid As DataGridView = CType(sender, DataGridView)
        If e.RowIndex < 1 OrElse IsNothing(grid) Then Exit Sub
        Console.WriteLine("{0}_RowsAdded...{1} {2}", grid.Name, e.RowIndex, e.RowCount)

        'Add default cell value
        Dim row As DataGridViewRow = grid.Rows.Item(e.RowIndex - 1)

        'Add ValT default
        If String.IsNullOrEmpty(row.Cells(Col_ValT).Value) Then row.Cells(Col_ValT).Value = "u16"

        'Add GAIN default
        Dim gain As Double = 0
        ' Any Gain that does not parse as a number is replaced, including a blank cell; a parsed
        ' zero is left as it is.
        If Not Double.TryParse(row.Cells(Col_Gain).Value, gain) Then row.Cells(Col_Gain).Value = 1

        'Add FN_Cv default
        If IsNothing(row.Cells(Col_FnCV).Value) Then row.Cells(Col_FnCV).Value = FnConvert.None.ToString

    End Sub

    ''' <summary>
    ''' Ctrl+C and Ctrl+V copy and paste cells within one column; Delete or Backspace resets the
    ''' selected cells to their column's default value.
    ''' </summary>
    Private Sub DataGrid0_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGrid0.KeyDown
        Dim grid As DataGridView = CType(sender, DataGridView)
        Console.WriteLine("{0}_KeyDown...{1} {2}", grid.Name, e.KeyCode, e.KeyValue)

        ' Ctrl+Z is caught but does nothing.
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.C
                    'Some cells are selected ------------------------------
                    cellCopied.Clear()
                    For Each scell As DataGridViewCell In grid.SelectedCells
                        Console.WriteLine("Copied Row{0},Col{1} {2}", scell.RowIndex, scell.ColumnIndex, scell.Value)
                        ' Inserting at the front reverses the order SelectedCells gives, so
                        ' cellCopied(0) is the cell the paste offset is measured from.
                        cellCopied.Insert(0, scell)
                    Next
                Case Keys.V
                    'Copied a cell before ------------------------------
                    If cellCopied.Count > 0 AndAlso grid.SelectedCells.Count > 0 Then
                        ' Pasting is anchored at the last entry of SelectedCells and requires it
                        ' to be in the same column as the first copied cell.
                        Dim firstCell As DataGridViewCell = grid.SelectedCells.Item(grid.SelectedCells.Count - 1)
                        Dim firstCopied As DataGridViewCell = cellCopied.Item(0)

                        'Validate the same type of column
                        If Not firstCell.ColumnIndex = firstCopied.ColumnIndex Then
                            Console.WriteLine("Column index don't match!")
                            Exit Sub
                        End If

                        ' Each copied cell moves down by the same row offset. Example: cells
                        ' copied from rows 2 and 3 and pasted at row 5 give an offset of 3,
                        ' landing in rows 5 and 6.
                        Dim indexOff As Integer = firstCell.RowIndex - firstCopied.RowIndex
                        Console.WriteLine("Start pasting at Row{0}, Cell{1} offset: {2}", firstCell.RowIndex, firstCell.ColumnIndex, indexOff)
                        For Each scell As DataGridViewCell In cellCopied
                            Dim pasteRow As Integer = scell.RowIndex + indexOff
                            ' Pasting stops at the first target row outside the grid, and any
                            ' later copied cells are dropped.
                            If pasteRow >= 0 AndAlso pasteRow < grid.Rows.Count Then
                                Console.WriteLine("Pasted at Row{0}, Cell{1}", pasteRow, scell.ColumnIndex)
                                grid.Rows.Item(pasteRow).Cells(scell.ColumnIndex).Value = scell.Value
                            Else
                                Console.WriteLine("Row{0} out of range!", pasteRow)
                                Exit For
                            End If
                        Next
                    End If
                Case Keys.Z
            End Select
        Else
            Select Case e.KeyCode
                ' Each column resets to the value the save checks accept (u16, a Gain of 1, None);
                ' other columns are blanked.
                Case Keys.Back, Keys.Delete
                    'Delete value all selected cells
                    For Each scell As DataGridViewCell In grid.SelectedCells
                        Select Case scell.ColumnIndex
                            Case Col_ValT
                                scell.Value = "u16"
                            Case Col_Gain
                                scell.Value = 1
                            Case Col_FnCV
                                scell.Value = FnConvert.None.ToString
                            Case Else
                                scell.Value = ""
                        End Select
                    Next
            End Select
        End If


    End Sub

    ''' <summary>
    ''' Acts on the grid of the selected tab, found by the name DataGrid plus the tab index.
    ''' </summary>
    Private Sub ContextMenu0_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles ContextMenu0.ItemClicked
        Dim gridname = String.Format("DataGrid{0}", TabConReg.SelectedIndex)
        Dim tab = TabConReg.SelectedTab
        Dim grid As DataGridView = CType(tab.Controls.Find(gridname, True)(0), DataGridView)

        If Not IsNothing(grid) Then
            Dim item As String = e.ClickedItem.Name
            Console.WriteLine("{0}...{1}", item, grid.CurrentRow.Index)

            'Grid context menu
            If item.StartsWith("InsertRow") Then
                ' Inserts a blank row above the current row; RowsAdded then fills defaults into
                ' the row above the new one.
                grid.Rows.Insert(grid.CurrentRow.Index)
            ElseIf item.StartsWith("DeleteRow") Then
                ' Never removes the grid's last remaining row, nor the new-row placeholder.
                If grid.Rows.Count > 1 AndAlso Not grid.CurrentRow.IsNewRow Then grid.Rows.RemoveAt(grid.CurrentRow.Index)
            ElseIf item.StartsWith("Paste") Then

            End If

        End If
    End Sub

    ''' <summary>
    ''' Checks and normalises a cell once editing ends: address bounds, the Key naming rule and a
    ''' nonzero Gain. A Value Type change refreshes the start address and quantity.
    ''' </summary>
    Private Sub DataGrid0_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid0.CellEndEdit
        Dim grid As DataGridView = CType(sender, DataGridView)
        If IsNothing(grid) Then Exit Sub

        Dim cell As DataGridViewCell = grid.CurrentCell
        Console.WriteLine("CellEndEdit...{0} {1}, {2}", grid.Name, cell.RowIndex, cell.ColumnIndex)
        ' A row still being the new-row placeholder holds no values yet; Save checks it (E5).
        If grid.Rows(e.RowIndex).IsNewRow Then Exit Sub

        ' Title, Unit and Value Display need no check here.
        Select Case e.ColumnIndex
            ' An address below the previous row's address is replaced by that address. Example:
            ' previous 120, typed 110, so the cell becomes 120.
            Case Col_Addr
                Dim iaddr As UShort = 0
                If Not UShort.TryParse(cell.Value, iaddr) Then
                    MyFunction.ShowError("กรุณาป้อนตัวเลขค่าระหว่าง 0 ~ 65535 เท่านั้น")
                    ClearAndFocusCell(grid)
                Else
                    ' The first row has no row above, so any valid address is accepted.
                    If cell.RowIndex > 0 Then
                        Dim l_length As UShort = GetMbLen(grid.Rows.Item(cell.RowIndex - 1).Cells(Col_ValT).Value) '1 or 2
                        ' A previous row without an address sets no lower bound.
                        Dim l_address As UShort = 0
                        UShort.TryParse(grid.Rows.Item(cell.RowIndex - 1).Cells(Col_Addr).Value, l_address)
                        If iaddr < l_address Then
                            MyFunction.ShowError(String.Format("กรุณาป้อนตัวเลขค่ามากกว่าหรือเท่ากับ {0} (บรรทัดบน)", l_address))
                            ClearAndFocusCell(grid)
                            cell.Value = l_address
                        End If
                    End If
                End If
            ' The Key is rewritten to the database naming rule; a reserved word becomes empty and
            ' is then caught by the E6 check on save.
            Case Col_Key
                cell.Value = GetNameWithDbRule(cell.Value)
            Case Col_Title
            Case Col_ValT
                SetNumOfRegisters(grid)
            ' A Gain that is not a number or is zero is reset to 1 after the error is shown.
            Case Col_Gain
                Dim igain As Double = 0
                If Not Double.TryParse(cell.Value, igain) OrElse igain = 0 Then
                    MyFunction.ShowError("กรุณาป้อนตัวเลขทศนิยมค่าไม่เท่ากับ 0")
                    cell.Value = 1
                End If
            Case Col_Unit
            Case Col_ValDp
        End Select

    End Sub

    ''' <summary>
    ''' Recomputes the start address and quantity boxes of the selected tab from the grid. Rows
    ''' whose address does not parse are skipped, and the boxes are left untouched if none parse.
    ''' </summary>
    Private Sub SetNumOfRegisters(grid As DataGridView)
        'add quantity and start address
        Dim firstAddress As Integer = -1
        Dim offsetB As Integer = 0
        Dim quantity As Integer = 0
        ' Count - 2 skips the new-row placeholder.
        For r As Integer = 0 To grid.Rows.Count - 2
            Dim riaddr As Integer = 0
            Dim rvalt As String = grid.Rows(r).Cells(Col_ValT).Value
            Dim rvaln As Integer = GetMbLen(rvalt)
            ' The first parsed address is the start. Each later row with a higher address sets
            ' quantity to its distance from the start plus its own length. Example: 100 u16, 101
            ' u32 and 103 u16 give 1, then 3, then 4.
            If Integer.TryParse(grid.Rows(r).Cells(Col_Addr).Value, riaddr) Then
                If firstAddress < 0 Then
                    firstAddress = riaddr
                    quantity = rvaln
                Else
                    'increase quantity if new address is incremented
                    Dim increment As Integer = (riaddr - firstAddress)
                    ' A row whose address is not above the first leaves quantity as it was.
                    If increment > 0 Then
                        quantity = increment + rvaln + offsetB
                    End If
                End If
            End If
        Next
        'set quantity and start address
        'if all address inputs does not match the parsing rule, use exist value then exit
        If firstAddress < 0 Then
            ' No row had a usable address, so the boxes keep their current values.
            Exit Sub
        End If
        '================================
        Dim seltag = TabConReg.SelectedIndex
        Dim tab As TabPage = TabConReg.TabPages("TabG" & seltag.ToString)
        For Each tb As TextBox In tab.Controls.OfType(Of TextBox)()
            Console.WriteLine("TextBox...{0}", tb.Name)
            If tb.Name.StartsWith("TbA") Then tb.Text = firstAddress.ToString
            If tb.Name.StartsWith("TbQ") Then tb.Text = quantity.ToString
        Next
    End Sub

    ''' <summary>
    ''' A register type is two Modbus registers wide if its name contains "32" (u32, s32) and one
    ''' wide otherwise, including when empty or Nothing.
    ''' </summary>
    Private Function GetMbLen(ByVal v As String) As Integer
        If Not String.IsNullOrEmpty(v) AndAlso v.Contains("32") Then
            Return 2
        End If
        Return 1
    End Function

#End Region

    ''' <summary>
    ''' Turns text into a database column name: it trims, drops characters until the first ASCII
    ''' letter, then keeps letters, digits and underscores and turns any other character into "_".
    ''' Example: " 1temp-in" becomes "temp_in".
    ''' </summary>
    Private Function GetNameWithDbRule(old As String) As String
        If String.IsNullOrEmpty(old) Then Return ""
        old = old.Trim

        'check each character for DB column rules
        'a-z
        'A-Z
        '0-9 but not as a 1st character
        '_ (underscore)
        Dim c As String = ""
        ' AscW gives the UTF-16 code, so any non-ASCII letter counts as invalid and becomes "_"
        ' after the first character.
        For Each n As Char In old
            Dim v As Integer = AscW(n)
            ' Once a first letter has been kept, digits and underscores are allowed too.
            If c.Length > 0 Then
                'intermediate
                If MyFunction.InRange(65, 90, v) OrElse MyFunction.InRange(97, 122, v) OrElse MyFunction.InRange(48, 57, v) OrElse v = 95 Then
                    c &= n.ToString
                Else
                    c &= "_"
                End If
            Else
                'a letter to start with
                If MyFunction.InRange(65, 90, v) OrElse MyFunction.InRange(97, 122, v) Then
                    c &= n.ToString
                End If
            End If
        Next

        ' Nothing usable was found, such as "123" or "---"; an error is shown and an empty string
        ' is returned.
        If String.IsNullOrEmpty(c) Then
            MyFunction.ShowError("กรุณากรอกค่าตามกฏของการตั้งชื่อตารางและคอลัมป์บน SQLite database!")
        Else
            'not system reserved word
            Dim rw() As String = SQLiteManager.COLUMN_RESERVED
            ' A name in the reserved column list is refused and Nothing is returned, which clears
            ' the text box or cell it is assigned to.
            If rw.Contains(c) Then
                MyFunction.ShowError("ชื่อ '" & c & "' ถูกจองสำหรับโปรแกรมภายในเท่านั้น!")
                c = Nothing
            End If
        End If

        Return c
    End Function

    ''' <summary>
    ''' Blanks the current cell and leaves it as the only selected cell, so the user sees which
    ''' value was rejected.
    ''' </summary>
    Private Sub ClearAndFocusCell(g As DataGridView)
        g.ClearSelection()
        g.CurrentCell.Value = ""
        g.CurrentCell.Selected = True
    End Sub

    ''' <summary>
    ''' Appends a new group tab after the last one.
    ''' </summary>
    Private Sub BtnAddG_Click(sender As Object, e As EventArgs) Handles BtnAddG.Click
        AddGroup()
    End Sub

    ''' <summary>
    ''' Only the last tab is removed, which keeps tab names contiguous for AddGroup. The button
    ''' turns off when one tab is left, so at least one group always remains.
    ''' </summary>
    Private Sub BtnRemoveG_Click(sender As Object, e As EventArgs) Handles BtnRemoveG.Click
        Dim tab As TabPage = TabConReg.TabPages(TabConReg.TabPages.Count - 1)
        TabConReg.TabPages.RemoveAt(TabConReg.TabPages.Count - 1)
        tab.Dispose()
        BtnRemoveG.Enabled = (TabConReg.TabPages.Count > 1)
    End Sub

#End Region

#Region "Private class"
    ''' <summary>
    ''' Result of SetModelChanged: key is "O" on success or an error code such as "E5", and mean
    ''' holds the message or "Updated".
    ''' </summary>
    Private Class MapKey
        Public Property key As String
        Public Property mean As String

        Public Sub New(key As String, mean As String)
            Me.key = key
            Me.mean = mean
        End Sub
    End Class

#End Region


End Class
