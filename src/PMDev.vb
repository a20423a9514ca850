''' <summary>
''' Pairs a byte ID with a Scaler; the one-argument constructor sets Scaler to -1.
''' </summary>
Public Class PMDev
    Public Property ID As Byte
    Public Property Scaler As Short
    Public Sub New(ID As Byte, Scaler As Short)
        Me.ID = ID
        Me.Scaler = Scaler
    End Sub
    Public Sub New(ID As Byte)
        Me.New(ID, -1)
    End Sub
End Class
