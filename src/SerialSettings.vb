' Holds serial port parameters, with parity and stop bits typed by System.IO.Ports enums.
Imports System.IO.Ports

Public Class SerialSettings
    Public Property baudrate As Integer
    Public Property data_format As String
    Public Property data_bits As Integer
    Public Property parity As Parity
    Public Property stop_bits As StopBits
    Public Property timeout As Integer
    Public Property end_frame As Integer
    ''' <summary>
    ''' Only three values are set; data_bits and end_frame stay 0, parity and stop_bits keep their
    ''' enums' zero value, and none is derived from data_format.
    ''' </summary>
    Public Sub New()
        baudrate = 9600
        data_format = "8-N-1"
        timeout = 1000
    End Sub
    Public Function ShallowCopy() As SerialSettings
        Return DirectCast(Me.MemberwiseClone(), SerialSettings)
    End Function
End Class
