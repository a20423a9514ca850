' Holds a saved configuration of serial settings, rates, register groups and layout values as
' plain settable properties.
Imports System.IO.Ports


Public Class ModelData
    Public Property uid As String
    Public Property name As String
    Public Property manufacturer As String
    Public Property serial As SerialSettings
    Public Property row As Integer
    Public Property scanrate As Integer
    Public Property lograte As Integer
    Public Property log_delete As Boolean
    Public Property poll_delay As Integer
    Public Property data As List(Of MbGroup)
    Public Property chart_sliding As Boolean
    Public Property chart_range As Integer
    Public Property column_width As List(Of Integer)
    Public Property splitter_distance As Double
    Public Property x_axis As Integer = 0

    ''' <summary>
    ''' MemberwiseClone leaves serial, data and column_width shared with the original, so edits
    ''' through the copy reach the source.
    ''' </summary>
    Public Function ShallowCopy() As ModelData
        Return DirectCast(Me.MemberwiseClone(), ModelData)
    End Function

End Class
