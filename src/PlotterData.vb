' Holds a plotter configuration of name, serial settings, timing values and a list of nested Slave
' entries, each with its own window state, size and location. The parameterless constructors fill
' in defaults, so a new object already has a SerialSettings instance and an empty slave list
' rather than Nothing.
Imports System.Drawing
Imports System.Windows.Forms

Public Class PlotterData
    Public Property name As String
    Public Property serial As SerialSettings
    Public Property scanrate As Integer
    Public Property poll_delay As Integer
    Public Property slaves As List(Of Slave)
    Public Property vWinSt As FormWindowState = FormWindowState.Normal

    ''' <summary>
    ''' SerialSettings supplies its own defaults here.
    ''' </summary>
    Public Sub New()
        name = "MbPlotter1"
        serial = New SerialSettings()
        scanrate = 1000
        poll_delay = 20
        slaves = New List(Of Slave)()
    End Sub

    Public Class Slave
        Public Property id As Byte
        Public Property address As UShort
        Public Property length As UShort
        Public Property signed As Boolean
        Public Property tracker As Boolean
        Public Property addrDiv As UShort
        Public Property vWinSt As FormWindowState = FormWindowState.Normal
        ''' <summary>
        ''' A new Size and Point start at zero width, height and coordinates.
        ''' </summary>
        Public Property vSize As Size = New Drawing.Size
        Public Property vLocation As Drawing.Point = New Drawing.Point

        Public Sub New(id As Byte, address As UShort, length As UShort, signed As Boolean, addrDiv As UShort, tracker As Boolean)
            Me.id = id
            Me.address = address
            Me.length = length
            Me.signed = signed
            Me.addrDiv = addrDiv
            Me.tracker = tracker
        End Sub

        ''' <summary>
        ''' Argument order puts addrDiv before tracker, so 5 is addrDiv and the final True is
        ''' tracker.
        ''' </summary>
        Public Sub New()
            Me.New(1, 10000, 100, True, 5, True)
        End Sub
    End Class
End Class
