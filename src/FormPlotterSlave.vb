' Shows the polling results for one Modbus slave as a timestamped grid and a chart of a single
' row. ShowResult drops responses whose request address or length differ from the Slave's, then
' converts each register and appends one row. Selecting a row plots its values against column
' position. Control updates go through Invoke so that ShowResult can run off the UI thread. Slave
' must be set before Load, because InitResult builds the columns and axis from it.
Imports System.Windows.Forms.DataVisualization.Charting

Public Class FormPlotterSlave
    ''' <summary>
    ''' Format of the timestamp in the first grid column.
    ''' </summary>
    Public Const TIME_FORMAT As String = "HH:mm:ss"
    Property Slave As PlotterData.Slave = Nothing
    Property TaskID As UShort = 0
    Public txCnt As Integer = 0
    ''' <summary>
    ''' Both counters appear in LabelTxCnt; ShowResult increments errCnt on each failed response,
    ''' and InitResult zeroes both.
    ''' </summary>
    Public errCnt As Integer = 0

    Private Sub FormPlotterSlave_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Me.Name
        InitResult()
        CbTacker.Checked = Slave.tracker
    End Sub

    Public Sub InitResult()
        ChartResult.Series(0).Points.Clear()
        '
        ' Init chart
        With ChartResult.ChartAreas(0).AxisX
            .Minimum = 0
            ' The X axis uses the register index rather than the address, because PlotChart plots
            ' by position. A length of 10 gives an axis from 0 to 9.
            .Maximum = Slave.length - 1
            .Interval = Slave.addrDiv
        End With
        '
        DataGridResults.Columns.Clear()
        '
        ' Init data grid
        Dim n As Integer
        n = DataGridResults.Columns.Add("Time", "Time")
        DataGridResults.Columns(n).Width = 80
        ' Adds one column per register, headed by its absolute address padded to four digits. With
        ' address 40 and i = 2, the name is "A42" and the header is "0042".
        For i As UInt16 = 0 To Slave.length - 1
            Dim addr = (Slave.address + i)
            n = DataGridResults.Columns.Add("A" + addr.ToString, addr.ToString("0000"))
            DataGridResults.Columns(n).Width = 80
        Next
        '
        txCnt = 0
        errCnt = 0
        UpdateLabelTx()
        SetLabelCommError("Not Connected")
    End Sub

    Public Sub ShowResult(res As ModbusData)
        ' A mismatched response is ignored without touching the counters or the labels.
        If res.Request(0) <> Slave.address OrElse res.Request(1) <> Slave.length Then
            Return
        End If
        If res.Err = ModbusError.None Then
            Dim v As List(Of String), value As Integer
            ' The row order is the time followed by one value per register, matching the column
            ' order built in InitResult.
            v = New List(Of String) From {Now.ToString(TIME_FORMAT)}
            '
            For i As UInt16 = 0 To Slave.length - 1
                If Slave.signed Then
                    ' When Signed is set, each raw register goes through MyFunction.GetS16;
                    ' otherwise the raw value is shown.
                    value = MyFunction.GetS16(res.Data(i))
                Else
                    value = res.Data(i)
                End If
                v.Add(value.ToString)
            Next
            ' Slave.tracker is read on every row, so toggling CbTacker takes effect from the next
            ' response.
            AddRowToDataGrid(v, Slave.tracker)
            SetLabelCommError("")
        Else
            errCnt += 1
            SetLabelCommError(res.Err.ToString)
        End If
        UpdateLabelTx()
    End Sub

    Private Delegate Sub InvokeWithPoints(ByVal values As List(Of Integer))

    Private Sub PlotChart(ByVal v As List(Of Integer))
        If ChartResult.InvokeRequired Then
            Dim d As New InvokeWithPoints(AddressOf PlotChart)
            ' Invoke blocks until the UI thread has run PlotChart with the same list.
            Me.Invoke(d, New Object() {v})
        Else
            ChartResult.Series(0).Points.Clear()
            For i = 0 To v.Count - 1
                ChartResult.Series(0).Points.AddXY(i, v(i))
            Next
        End If
    End Sub

    Private Delegate Sub InvokeWithDataGridView(ByVal values As List(Of String), ByVal insert As Boolean)

    Private Sub AddRowToDataGrid(ByVal v As List(Of String), ByVal track As Boolean)
        If DataGridResults.InvokeRequired Then
            Dim d As New InvokeWithDataGridView(AddressOf AddRowToDataGrid)
            Me.Invoke(d, New Object() {v, track})
        Else
            Dim rowId As Integer
            rowId = DataGridResults.Rows.Add(v.ToArray)
            If track Then
                ' Selecting the new row raises SelectionChanged, which replots the chart with that
                ' row.
                DataGridResults.Rows(rowId).Selected = True
                DataGridResults.FirstDisplayedScrollingRowIndex = rowId
            End If
        End If
    End Sub

    Private Sub UpdateLabelTx()
        SetLabelTx(
            $"TX = {txCnt}: " &
            $"Err = {errCnt}: " &
            $"ID = {Slave.id}: " &
            $"Addr = {Slave.address}: " &
            $"Len = {Slave.length}:")
    End Sub

    Private Delegate Sub InvokeWithString(ByVal text As String)

    Private Sub SetLabelTx(ByVal mess As String)
        If LabelTxCnt.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetLabelTx)
            Me.Invoke(d, New Object() {mess})
        Else
            LabelTxCnt.Text = mess
        End If
    End Sub

    Private Sub CbTacker_CheckedChanged(sender As Object, e As EventArgs) Handles CbTacker.CheckedChanged
        ' Writes back to the shared Slave object, so the setting lives there rather than in the
        ' form.
        Slave.tracker = CbTacker.Checked
    End Sub

    Private Sub FormPlotterSlave_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        Console.WriteLine("FormPlotterSlave_MdiChildActivate")
    End Sub

    Private Sub FormPlotterSlave_Click(sender As Object, e As EventArgs) Handles Me.Click
        Console.WriteLine("FormPlotterSlave_Click")
    End Sub

    Private Sub FormPlotterSlave_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged

    End Sub

    Private Sub DataGridResults_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridResults.SelectionChanged
        Console.WriteLine("DataGridResults_SelectionChanged")
        Dim v As New List(Of Integer), i As Integer
        ' With no row selected, the chart is left unchanged.
        If DataGridResults.SelectedRows.Count > 0 Then
            With DataGridResults.SelectedRows(0)
                ' Column 0 holds the time and is skipped. Register c lands at chart X = c − 1.
                For c = 1 To DataGridResults.Columns.Count - 1
                    i = CInt(.Cells(c).Value)
                    v.Add(i)
                Next
            End With
            PlotChart(v)
        End If
    End Sub

    ''' <summary>
    ''' InitResult sets "Not Connected", a successful response clears the label, and an error shows
    ''' the ModbusError name.
    ''' </summary>
    Public Sub SetLabelCommError(ByVal mess As String)
        If LabelCommError.InvokeRequired Then
            Dim d As New InvokeWithString(AddressOf SetLabelCommError)
            Me.Invoke(d, New Object() {mess})
        Else
            LabelCommError.Text = mess
        End If
    End Sub

End Class
