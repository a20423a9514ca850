' Holds one register's description together with its latest raw and actual values as a data
' object, with chart_color kept out of JSON.
Imports Newtonsoft.Json


Public Class MbRegister

    Public Property address As UShort
    Public Property key As String
    Public Property title As String
    Public Property val_t As String
    Public Property gain As Double
    Public Property fn_cv As FnConvert
    Public Property unit As String
    Public Property val_dp As List(Of MbValDp) = Nothing
    Public Property view_ct As Boolean = True
    Public Property mb_value As String = Nothing
    Public Property actual_value As String
    Public Property row_id As Integer
    Public Property col_id As Integer

    ''' <summary>
    ''' New Integer(2) makes three elements, indices 0 to 2; Newtonsoft.Json skips this property.
    ''' </summary>
    <JsonIgnore>
    Public Property chart_color As Integer() = New Integer(2) {}

    ''' <summary>
    ''' MemberwiseClone copies references, so the copy shares val_dp and chart_color with the
    ''' original.
    ''' </summary>
    Public Function ShallowCopy() As MbRegister
        Return DirectCast(Me.MemberwiseClone(), MbRegister)
    End Function
End Class
