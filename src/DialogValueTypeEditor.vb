''' <summary>
''' A modal dialog that edits a short value-type code held in ValT. On load it reads an existing
''' code and checks the matching CbMain item, filling TbA, TbB or TbCustom. On OK it rebuilds the
''' code from the checked items: an enum member name, the trimmed custom text, or a bit form "bA",
''' "bA-B" or "bA&amp;B". SelectOne makes both checked lists single-choice. The ItemCheck handlers
''' enable only the group for the chosen item. The caller sets ValT before showing the dialog and
''' reads it back after DialogResult.OK.
''' </summary>
Public Class DialogValueTypeEditor
    ''' <summary>
    ''' Member order must match the item order in CbMain, because list indices are compared with
    ''' these values and items are checked by them.
    ''' </summary>
    Enum ValueType
        u8L
        u8H
        u16
        s16
        s32L
        s32H
        Bits
        h4
        Custom
    End Enum

    Friend ValT As String = Nothing

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Console.WriteLine("OK: ")
        ' Resetting first means that if nothing is checked, ValT stays Nothing and the empty test
        ' below shows an error instead of closing.
        ValT = Nothing
        For i As Integer = 0 To CbMain.Items.Count - 1
            If CbMain.GetItemChecked(i) Then
                Console.WriteLine("CbMain_checked: {0}", i)
                Select Case i
                    Case ValueType.Bits
                        Dim bA, bB As Byte
                        bA = 0
                        bB = 0

                        ' Only the first checked bit form is used, because of the Exit For below,
                        ' and SelectOne keeps at most one checked anyway. If none is checked, ValT
                        ' stays Nothing and the dialog reports an error.
                        For j As Integer = 0 To CbBits.Items.Count - 1
                            If CbBits.GetItemChecked(j) Then
                                Console.WriteLine("CbBits_checked: {0}", j)
                                Select Case j
                                    Case 0
                                        If Not SetBitV(TbA, bA) Then Exit Sub
                                        ValT = "b" & bA.ToString
                                    Case 1
                                        ' bA-B
                                        If SetBitV(TbA, bA) AndAlso SetBitV(TbB, bB) Then
                                            ' B must be strictly greater than A: A=3 with B=3 is
                                            ' refused, while A=3 with B=7 gives "b3-7".
                                            If bB <= bA Then
                                                ShowError(String.Format("กรุณาป้อนค่ามากกว่า {0} (A)", bA))
                                                TbB.Focus()
                                                TbB.SelectAll()
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                        ValT = "b" & bA.ToString & "-" & bB.ToString
                                    Case 2
                                        ' bA&B
                                        If SetBitV(TbA, bA) AndAlso SetBitV(TbB, bB) Then
                                            ' Only equal values are refused here, so the order is
                                            ' free: A=9 with B=2 gives "b9&2".
                                            If bB = bA Then
                                                ShowError(String.Format("กรุณาป้อนค่าไม่เท่ากับ {0} (A)", bA))
                                                TbB.Focus()
                                                TbB.SelectAll()
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If

                                        ValT = "b" & bA.ToString & "&" & bB.ToString
                                    Case Else
                                        TbA.Focus()
                                End Select

                                Exit For
                            End If
                        Next
                    Case ValueType.Custom
                        ValT = TbCustom.Text.Trim
                    Case Else
                        ' Any other main item stores its enum member name, e.g. index 2 gives
                        ' "u16".
                        ValT = CType(i, ValueType).ToString
                End Select

                Exit For
            End If
        Next

        ' Custom text made only of spaces trims to empty and is also rejected here.
        If String.IsNullOrEmpty(ValT) Then
            ShowError("กรุณาตั้งค่า")
        Else
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Function SetBitV(tb As TextBox, ByRef b As Byte) As Boolean
        ' TryParse fails on text outside 0..255, and InRange then limits the value to 0..15. On
        ' failure, the box is focused and its text selected so the user can retype it.
        If Byte.TryParse(tb.Text.Trim, b) AndAlso InRange(0, 15, b) Then
            Return True
        Else
            ShowError("กรุณาป้อนค่าเป็นตัวเลขระหว่าง 0 ~ 15")
            tb.Focus()
            tb.SelectAll()
            Return False
        End If
    End Function

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub DialogValueTypeEditor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not String.IsNullOrEmpty(ValT) Then
            Dim m As ValueType
            ' Only a member name counts: the parser also takes numbers and comma lists.
            If [Enum].TryParse(ValT, m) AndAlso [Enum].IsDefined(GetType(ValueType), ValT) Then
                CbMain.SetItemChecked(m, True)
            Else
                ' A code that is not a member name is read as a bit form if it starts with "b".
                ' Anything else loads as custom text.
                If ValT.StartsWith("b") Then
                    CbMain.SetItemChecked(ValueType.Bits, True)

                    ' This removes every "b", not just the leading one, leaving e.g. "3-7" or
                    ' "9&2".
                    ValT = ValT.Replace("b", "")

                    Dim ar(1) As String
                    ar(0) = ""
                    ar(1) = ""

                    If ValT.Contains("&") Then
                        ' The Split yields at least two parts because the separator is present, so
                        ' copying two elements fits ar. "&" is tested before "-".
                        Array.Copy(ValT.Split("&"c), ar, 2)
                        CbBits.SetItemChecked(2, True)
                    ElseIf ValT.Contains("-") Then
                        Array.Copy(ValT.Split("-"c), ar, 2)
                        CbBits.SetItemChecked(1, True)
                    Else
                        ar(0) = ValT
                        CbBits.SetItemChecked(0, True)
                    End If

                    TbA.Text = ar(0)
                    TbB.Text = ar(1)
                Else
                    CbMain.SetItemChecked(ValueType.Custom, True)
                    TbCustom.Text = ValT
                End If
            End If
        End If
    End Sub

    Private Sub CbMain_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CbMain.ItemCheck
        Console.WriteLine("CbMain_ItemCheck...{0} {1}", e.Index, e.NewValue)
        SelectOne(sender, e)

        ' ItemCheck fires before the state changes, so e.NewValue is used. Both groups are
        ' recomputed each time, so checking one item disables the other group, and unchecking
        ' disables both.
        GbBits.Enabled = e.Index = ValueType.Bits AndAlso e.NewValue = CheckState.Checked
        GbCustom.Enabled = e.Index = ValueType.Custom AndAlso e.NewValue = CheckState.Checked
    End Sub

    Private Sub CbBits_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CbBits.ItemCheck
        Console.WriteLine("CbBits_ItemCheck...{0} {1}", e.Index, e.CurrentValue)
        SelectOne(sender, e)

        ' A single bit (item 0) needs only A, so B is disabled and cleared. Any other index
        ' enables B, even when that item is being unchecked.
        TbB.Enabled = e.Index <> 0
        If Not TbB.Enabled Then
            TbB.Clear()
        End If
    End Sub

    ''' <summary>
    ''' When an item is being checked, every other checked item is unchecked. Those SetItemChecked
    ''' calls raise ItemCheck again with NewValue Unchecked, which this method ignores.
    ''' </summary>
    Private Sub SelectOne(sender As Object, e As ItemCheckEventArgs)
        Dim CbList As CheckedListBox = CType(sender, CheckedListBox)

        If Not IsNothing(CbList) AndAlso e.NewValue = CheckState.Checked Then
            For i As Integer = 0 To CbList.Items.Count - 1
                If i <> e.Index AndAlso CbList.GetItemChecked(i) Then CbList.SetItemChecked(i, False)
            Next
        End If
    End Sub
End Class

''' <summary>
''' Event data carrying a single text message.
''' </summary>
Public Class MessageEventArgs
    Inherits EventArgs

    Public Property Message As String
End Class

''' <summary>
''' Event data carrying one ModbusData response.
''' </summary>
Public Class ModbusResponseEventArgs
    Inherits EventArgs

    Public Property Response As ModbusData
End Class
