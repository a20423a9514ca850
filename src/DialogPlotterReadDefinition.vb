Public Class DialogPlotterReadDefinition
    ''' <summary>
    ''' Set before showing and read back after OK. The inputs' ranges keep ID a byte, the others
    ''' 0 ~ 65535 and Length at least 1.
    ''' </summary>
    Public Property ID As Integer = 1
    Public Property Address As Integer = 0
    Public Property Length As Integer = 1
    Public Property Signed As Boolean = False
    Public Property AddrDiv As Integer = 1

    Private Sub DialogPlotterReadDefinition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NudID.Value = ID
        NudAddress.Value = Address
        NudLength.Value = Length
        CbSigned.Checked = Signed
        NudAddrDiv.Value = AddrDiv
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ID = CInt(NudID.Value)
        Address = CInt(NudAddress.Value)
        Length = CInt(NudLength.Value)
        Signed = CbSigned.Checked
        AddrDiv = CInt(NudAddrDiv.Value)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
