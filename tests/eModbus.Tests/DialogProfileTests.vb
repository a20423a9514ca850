''' <summary>The profile dialog's checks and save, as Save runs them.</summary>
Public Class DialogProfileTests
    ''' <summary>
    ''' The key is read by reflection from whatever object SetModelChanged returns. "O" means the
    ''' check passed, and codes starting with E name the rule that failed.
    ''' </summary>
    Private Shared Function KeyOf(result As Object) As String
        Return CStr(result.GetType().GetProperty("key").GetValue(result))
    End Function

    ''' <summary>Types View Rows and the first group's rows, then checks the form as Save does.</summary>
    Private Shared Function Check(dlg As DialogProfile, rows As String, ParamArray registers As String()()) As String
        ' The grid is cleared, so each check sees only the rows given. A row lists address, key,
        ' title, type and so on, with the value display text in its last cell.
        dlg.TbRows.Text = rows
        dlg.DataGrid0.Rows.Clear()
        For Each r As String() In registers
            dlg.DataGrid0.Rows.Add(r)
        Next
        ' SetModelChanged is private, so it is called by reflection.
        Return KeyOf(CallPrivate(dlg, "SetModelChanged"))
    End Function

    ''' <summary>Double-clicks a cell that is being edited, as the user does, and answers its editor.</summary>
    Private Shared Sub EditWith(Of T As Form)(grid As DataGridView, row As Integer, col As Integer, answer As Action(Of T))
        ' Setting the current cell and starting an edit reproduces the state the double-click
        ' handler expects. WhenShown is registered before the handler runs, so the answer acts on
        ' the editor once it appears.
        grid.CurrentCell = grid.Rows(row).Cells(col)
        grid.BeginEdit(False)
        WhenShown(answer)
        CallPrivate(grid.FindForm(), "DataGrid0_DoubleClick", grid, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub SaveRefusesBadRowsAddressesKeysAndDisplays()
        Dim dlg As New DialogProfile()
        dlg.Show()
        dlg.TbName.Text = "Meter"
        Try
            Dim good As String() = {"10", "k1", "First", "u16", "1", "None", "", ""}
            ' Zero View Rows is refused with E3, and the same register passes with one row.
            Assert.Equal("E3", Check(dlg, "0", good))
            Assert.Equal("O", Check(dlg, "1", good))
            ' A 32-bit register takes two addresses, so the next one may not start at 11.
            Assert.Equal("E9", Check(dlg, "1", {"10", "k1", "", "s32L", "1", "None", "", ""}, {"11", "k2", "", "u16", "1", "None", "", ""}))
            ' Key k1 used twice gives E50 even though the addresses do not collide.
            Assert.Equal("E50", Check(dlg, "1", good, {"12", "k1", "", "u16", "1", "None", "", ""}))
            ' The display entry's left side is not a number, which gives E11.
            Assert.Equal("E11", Check(dlg, "1", {"10", "k1", "", "u16", "1", "None", "", "x = OFF"}))
        Finally
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FailedCheckKeepsTheViewOfLaterGroups()
        ' The register in the second group has view_ct False, so the test can see whether a failed
        ' check on the first group resets later groups' view settings.
        Dim hidden As MbRegister = Reg(101, "temp", "s16")
        hidden.view_ct = False
        Dim dlg As New DialogProfile With {.ModelChanged = MyFunction.ReadModelFile(SaveProfile("Views" & DateTime.Now.Ticks,
            Group(1, "G1", Reg(100, "volt", "u16")), Group(1, "G2", hidden)))}
        dlg.Show()
        Try
            ' The first group's missing key stops the check; the next check passes.
            dlg.DataGrid0.Rows(0).Cells(1).Value = ""
            Assert.Equal("E6", KeyOf(CallPrivate(dlg, "SetModelChanged")))
            dlg.DataGrid0.Rows(0).Cells(1).Value = "volt"
            Assert.Equal("O", KeyOf(CallPrivate(dlg, "SetModelChanged")))
            Assert.False(dlg.ModelChanged.data(1).registers(0).view_ct)
        Finally
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub BlankRowsNeitherStopTheNextAddressNorDeletion()
        Dim dlg As New DialogProfile()
        dlg.Show()
        Try
            dlg.DataGrid0.Rows.Add({"", "k1", "", "u16", "1", "None", "", ""})
            dlg.DataGrid0.Rows.Add({"5", "k2", "", "u16", "1", "None", "", ""})
            ' An address typed below a row whose address was cleared.
            dlg.DataGrid0.CurrentCell = dlg.DataGrid0.Rows(1).Cells(0)
            ' The row above has no address, and the end-of-edit handler must leave the typed 5 as
            ' it is.
            CallPrivate(dlg, "DataGrid0_CellEndEdit", dlg.DataGrid0, New DataGridViewCellEventArgs(0, 1))
            Assert.Equal("5", dlg.DataGrid0.Rows(1).Cells(0).Value)
            ' Delete Row on the new-row placeholder.
            dlg.DataGrid0.CurrentCell = dlg.DataGrid0.Rows(2).Cells(0)
            ' Row 2 is the grid's new-row placeholder. Deleting there must leave the count at 3:
            ' two data rows plus the placeholder.
            CallPrivate(dlg, "ContextMenu0_ItemClicked", dlg.ContextMenu0, New ToolStripItemClickedEventArgs(dlg.DeleteRowTool0))
            Assert.Equal(3, dlg.DataGrid0.Rows.Count)
        Finally
            dlg.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditedProfileSavesAndReopensWithItsRegisters()
        Dim md As ModelData = MyFunction.ReadModelFile(SaveProfile("Prof" & DateTime.Now.Ticks,
            Group(3, "Meter", Reg(100, "volt", "u16", 0.1, "V"), Reg(102, "pump", "u16", valDp:=OnOff))))
        Dim dlg As New DialogProfile With {.ModelChanged = md}
        dlg.Show()
        Try
            ' The group's slave ID 3 appears in the slave box.
            Assert.Equal("3", dlg.TbS0.Text)
            ' A value display table is shown as its entries joined with "; ".
            Assert.Equal("0 = OFF; 1 = ON", dlg.DataGrid0.Rows(1).Cells(7).Value)
            dlg.DataGrid0.Rows(0).Cells(2).Value = "Line voltage"
            ' Checking item 3 in the type editor sets the type that is saved as s16, as the
            ' reopened profile shows.
            EditWith(Of DialogValueTypeEditor)(dlg.DataGrid0, 0, 3, Sub(d)
                                                                       d.CbMain.SetItemChecked(3, True)
                                                                       d.OK_Button.PerformClick()
                                                                   End Sub)
            ' The editor may end its lines with a bare line feed.
            EditWith(Of DialogTextBox)(dlg.DataGrid0, 1, 7, Sub(d)
                                                               d.TextBoxEditor.Text = "0 = Stop" & vbLf & "1 = Run"
                                                               d.OK_Button.PerformClick()
                                                           End Sub)
            ' A custom code opens in the custom box.
            dlg.DataGrid0.Rows(1).Cells(3).Value = "x9"
            Dim custom As String = Nothing
            EditWith(Of DialogValueTypeEditor)(dlg.DataGrid0, 1, 3, Sub(d)
                                                                       custom = d.TbCustom.Text
                                                                       d.Cancel_Button.PerformClick()
                                                                   End Sub)
            Assert.Equal("x9", custom)
            ' Changing the slave box to 4 is saved as the group's id.
            dlg.TbS0.Text = "4"
            Assert.Equal("O", KeyOf(CallPrivate(dlg, "SetModelChanged")))

            Dim path As String = IO.Path.GetTempFileName()
            Assert.True(MyFunction.SaveModelFile(path, dlg.ModelChanged))
            Dim back As ModelData = MyFunction.ReadModelFile(path)
            Assert.Equal(4, back.data(0).id)
            ' The registers at 100 and 102, each one word long, give a group from 100 of length 3.
            Assert.Equal({100US, 3US}, {back.data(0).address, back.data(0).length})
            Assert.Equal({"Line voltage", "s16"}, {back.data(0).registers(0).title, back.data(0).registers(0).val_t})
            Assert.Null(back.data(0).registers(0).val_dp)
            Assert.Equal({"Stop", "Run"}, back.data(0).registers(1).val_dp.Select(Function(d) d.dp).ToArray())
        Finally
            dlg.Close()
        End Try
    End Sub
End Class
