''' <summary>
''' Dialog form that reports which button closed it: each button stores OK or Cancel in
''' DialogResult, then closes the form.
''' </summary>
Public Class DialogTextBox
    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        ' ShowDialog returns this value to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogTextBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

End Class
