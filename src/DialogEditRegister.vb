Public Class DialogEditRegister
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        ' The designer already gives this button Cancel; Close also ends a dialog shown without
        ' ShowDialog.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogEditRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The form is not visible yet, so the value box is made the active control instead of
        ' taking focus.
        If TbValue.Enabled = True Then Me.ActiveControl = TbValue
    End Sub
End Class
