''' <summary>
''' Pairs an integer with a string; ShallowCopy duplicates both members.
''' </summary>
Public Class MbValDp
    Public Property val As Integer
    Public Property dp As String
    Public Function ShallowCopy() As MbValDp
        Return DirectCast(Me.MemberwiseClone(), MbValDp)
    End Function
End Class
