' Stand-in for the Chart control of System.Windows.Forms.DataVisualization, whose Mono build
' throws NotImplementedException. It holds only the members that eModbus calls: it keeps the
' series and their points, and paints each enabled series as a line scaled to its own points.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' This stub paints only each enabled series' line. It draws no axes, grid, labels or legend,
    ''' and ignores ChartAreas, Legends, axis Minimum and Maximum, and ChartType, which the
    ''' library's Chart uses to lay out and draw the plot.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' ChartAreas and Legends are plain lists here, without the library's lookup by name.
        ''' </summary>
        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Legends As New List(Of Legend)
        Public ReadOnly Property Series As SeriesCollection
        Public Property BorderlineColor As Color

        Public Sub New()
            Series = New SeriesCollection(Me)
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim area As Rectangle = ClientRectangle
            area.Inflate(-4, -4)
            For Each s As Series In Series
                Dim pts As List(Of DataPoint) = s.Points.Where(Function(p) Not Double.IsNaN(p.YValue)).ToList()
                If Not s.Enabled OrElse pts.Count < 2 Then Continue For
                ' Each series is scaled to its own minimum and maximum, so series with different
                ' ranges fill the same height. The library instead plots a chart area's series
                ' against shared axes.
                Dim x0 As Double = pts.Min(Function(p) p.XValue), x1 As Double = pts.Max(Function(p) p.XValue)
                Dim y0 As Double = pts.Min(Function(p) p.YValue), y1 As Double = pts.Max(Function(p) p.YValue)
                If x1 = x0 Then x1 = x0 + 1
                If y1 = y0 Then y0 -= 1 : y1 += 1
                Dim line As PointF() = pts.Select(Function(p) New PointF(
                    area.Left + CSng((p.XValue - x0) / (x1 - x0) * area.Width),
                    area.Bottom - CSng((p.YValue - y0) / (y1 - y0) * area.Height))).ToArray()
                Using pen As New Pen(If(s.Color.IsEmpty, ForeColor, s.Color), Math.Max(1, s.BorderWidth))
                    e.Graphics.DrawLines(pen, line)
                End Using
            Next
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Private ReadOnly Owner As Chart

        Friend Sub New(owner As Chart)
            Me.Owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Dim found As Series = Me.FirstOrDefault(Function(s) s.Name = name)
                If found Is Nothing Then Throw New ArgumentException($"A chart element with the name '{name}' could not be found.")
                Return found
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            If Me.Any(Function(s) s.Name = item.Name) Then Throw New ArgumentException($"A chart element with the name '{item.Name}' already exists.")
            item.Points.Owner = Owner
            MyBase.InsertItem(index, item)
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Invalidate()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property LegendText As String
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property ChartType As SeriesChartType
        Public Property Color As Color
        Public Property BorderWidth As Integer = 1
        Public Property IsValueShownAsLabel As Boolean
        Public Property IsVisibleInLegend As Boolean = True
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public Property Enabled As Boolean = True
        Public ReadOnly Property Points As New DataPointCollection()
    End Class

    Public Class DataPoint
        ''' <summary>
        ''' Each point holds a single Y here, where the library's DataPoint keeps YValues as an
        ''' array.
        ''' </summary>
        Public Property XValue As Double
        ''' <summary>NaN when the value given is no number.</summary>
        Public Property YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Owner As Chart

        ''' <summary>
        ''' A DateTime X is kept as an OLE date. A Y given as text is parsed in the current culture.
        ''' </summary>
        Public Sub AddXY(xValue As Object, yValue As Object)
            Dim x As Double = If(TypeOf xValue Is DateTime, CDate(xValue).ToOADate(), Convert.ToDouble(xValue))
            Dim y As Double = Double.NaN
            If TypeOf yValue Is String Then
                If Not Double.TryParse(CStr(yValue), y) Then y = Double.NaN
            ElseIf yValue IsNot Nothing Then
                y = Convert.ToDouble(yValue)
            End If
            Add(New DataPoint With {.XValue = x, .YValue = y})
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner?.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public Property BackColor As Color
        Public Property BorderWidth As Integer
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisX2 As New Axis()
        Public ReadOnly Property AxisY As New Axis()
        Public ReadOnly Property AxisY2 As New Axis()
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
        Public ReadOnly Property MinorGrid As New Grid()
        Public ReadOnly Property MajorTickMark As New TickMark()
        Public ReadOnly Property MinorTickMark As New TickMark()
        Public Property LineColor As Color
        Public Property TitleForeColor As Color
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
    End Class

    Public Class LabelStyle
        Public Property ForeColor As Color
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property Format As String
    End Class

    Public Class Grid
        Public Property LineColor As Color
    End Class

    Public Class TickMark
        Inherits Grid
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property BackColor As Color
        Public Property BorderWidth As Integer
        Public Property ForeColor As Color
    End Class

    Public Enum SeriesChartType
        FastLine
    End Enum

    Public Enum ChartValueType
        [Double]
        Time
        UInt32
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
    End Enum
End Namespace
