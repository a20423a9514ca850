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
        If TbValue.Enabled = True Then TbValue.Focus()
    End Sub
End Class
