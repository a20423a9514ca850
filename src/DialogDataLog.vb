' Queries one table of a SQLite database in pages, shows the rows in a grid and can export the
' grid to a CSV file. The query button builds a SELECT from the table name in UID, an optional
' event-only suffix and a WHERE clause, connects, and hands off to ReadNextData. ReadNextData
' counts the matching rows once to size the progress bar, then reads pages of ROWS_MAX rows into
' DataT and calls itself until a short page arrives. Only then does it disconnect and bind DataT
' to the grid. Export reads the grid rather than DataT, and its button is enabled only after the
' last page.
Option Strict On

Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class DialogDataLog

    ''' <summary>
    ''' Used as the table name in the FROM clause and as the default export file name, so it must be
    ''' set before a query runs.
    ''' </summary>
    Public Property UID As String = Nothing
    Private DB As SQLiteManager

    Private sqlHeader As String
    Private sqlFilter As String
    Private sqlOrder As String
    ''' <summary>
    ''' Created fresh for each query and passed to every page read; it becomes the grid's data
    ''' source only after the last page.
    ''' </summary>
    Private DataT As DataTable = Nothing
    Private Const RowIdKey As String = "R#ID"
    ''' <summary>
    ''' Start row for the next LIMIT clause; RowsTotal is the matching row count, where 0 means not
    ''' yet counted.
    ''' </summary>
    Private offset As Long = 0
    Private RowsTotal As Long = 0
    Private RowsCnt As Long = 0
    ''' <summary>
    ''' Page size for reads, and also the number of rows between CSV writes during export.
    ''' </summary>
    Const ROWS_MAX As Integer = 500

    Private Sub DialogDataLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DB = New SQLiteManager
        DataGridResults.Columns.Clear()

        BtnExport.Enabled = False
        ' Placed between the filter and LIMIT; an empty value adds no ORDER BY clause.
        sqlOrder = ""
    End Sub

    Private Function ReadDateTimeString(picker As DateTimePicker) As String
        ' A fixed en-US culture keeps the date text the same whatever the machine's regional
        ' settings, since it is pasted into SQL as a literal compared with the Time column.
        Dim culture As CultureInfo = New CultureInfo("en-US")
        Return picker.Value.ToString(FormMain.DATETIME_FORMAT, culture)
    End Function

    Private Sub BtnQuery_Click(sender As Object, e As EventArgs) Handles BtnQuery.Click

        Console.WriteLine("Start Query at {0}", Date.Now.ToString(FormMain.DATETIME_FORMAT))
        sqlHeader = "SELECT rowid, * FROM " & UID
        If CbEventOnly.Checked Then
            sqlHeader &= SQLiteManager.EVENT_CHANGED
        End If

        sqlFilter = ""
        ' Conditions are joined with AND and the custom text goes in as written; a start time plus
        ' custom text "Val>10" gives " WHERE Time>='...' AND Val>10".
        If CbStart.Checked Then
            sqlFilter = "Time>='" & ReadDateTimeString(DateTimePickerStart) & "'"
        End If
        If CbEnd.Checked Then
            If Not String.IsNullOrEmpty(sqlFilter) Then
                sqlFilter &= " AND "
            End If
            sqlFilter &= "Time<='" & ReadDateTimeString(DateTimePickerEnd) & "'"
        End If
        Dim strCustom As String = TbCustom.Text.Trim()
        If CbCustom.Checked AndAlso Not String.IsNullOrEmpty(strCustom) Then
            If Not String.IsNullOrEmpty(sqlFilter) Then
                sqlFilter &= " AND "
            End If
            sqlFilter &= strCustom
        End If
        If Not String.IsNullOrEmpty(sqlFilter) Then
            sqlFilter = " WHERE " & sqlFilter
        End If

        ' Resetting both makes ReadNextData start at the first page and recount the rows.
        offset = 0
        RowsTotal = 0

        PbQuery.Minimum = 0
        PbQuery.Value = 0
        LabelProgress.Text = "Loading..."

        DataT = New DataTable
        BtnExport.Enabled = False
        RowsCnt = 0

        ' An empty return means the connection succeeded; otherwise the message is shown and
        ' nothing is read.
        Dim msgErr As String = DB.Connect()
        If String.IsNullOrEmpty(msgErr) Then
            ' query
            ReadNextData()
        Else
            MyFunction.ShowError(msgErr)
        End If

    End Sub

    Private Sub DataGridResults_Sorted(sender As Object, e As EventArgs) Handles DataGridResults.Sorted
        Console.WriteLine("DataGridResults_Sorted...{0} {1}", DataGridResults.SortedColumn.Name, DataGridResults.SortOrder)

    End Sub

    Private Sub CbEventOnly_CheckedChanged(sender As Object, e As EventArgs) Handles CbEventOnly.CheckedChanged
        sqlOrder = ""
    End Sub

    Private Sub DataGridResults_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridResults.DataBindingComplete
        Console.WriteLine("DataGridResults_DataBindingComplete...")
        Console.WriteLine("Complete Query at {0}", Date.Now.ToString(FormMain.DATETIME_FORMAT))

    End Sub

    Private Sub ReadNextData()
        ' Uses SQLite's "LIMIT start,count" form; the second page reads " LIMIT 500,500; ".
        Dim strSQL As String = sqlHeader & sqlFilter & sqlOrder & " LIMIT " & offset.ToString() & "," & ROWS_MAX.ToString() & "; "
        Console.WriteLine(vbCrLf & strSQL)

        If RowsTotal = 0 Then
            Console.WriteLine("Reading total rows...")
            ' The count runs on the table that sqlHeader queries, the log or its event table.
            Dim strCount As String = sqlHeader.Replace("SELECT rowid, *", "SELECT COUNT(Time)") & sqlFilter & " LIMIT 1;"
            ' COUNT(Time) counts only rows whose Time is not null.
            Dim countList As List(Of LogData) = DB.SelectDataOneRow(strCount)
            If IsNothing(countList) OrElse countList.Count < 1 Then
                MyFunction.ShowError(String.Format("ไม่พบข้อมูลจากไฟล์ฐานข้อมูล: {0} หรือ command error: {1}", DB.Filename, strCount))
                LabelProgress.Text = "N/A"
                DB.Disconnect()
                Return
            Else
                ' The count goes through Int32, so it must fit that range, and it also becomes the
                ' progress bar maximum.
                RowsTotal = Convert.ToInt32(countList(0).val)
                Console.WriteLine("Found: {0}", RowsTotal)
                PbQuery.Maximum = CInt(RowsTotal)
            End If
        End If

        Dim cnt As Integer = DB.SelectData(strSQL, DataT)
        ' An empty page after a full one ends the result; an empty first page means no data.
        If cnt > 0 OrElse offset > 0 Then
            PbQuery.Value = DataT.Rows.Count
            ' A full page means more rows may follow, so the next page is read. A shorter or empty
            ' page is treated as the last one.
            If cnt = ROWS_MAX Then
                ' For 1200 matching rows the pages hold 500, 500 and 200 rows at offsets 0, 500
                ' and 1000, and the third stops the loop. With exactly 1000 rows the third page is
                ' empty, but offset is above 0, so the query still finishes normally. Each page
                ' adds one level of recursion.
                offset += ROWS_MAX
                ReadNextData()
            Else
                LabelProgress.Text = RowsTotal.ToString("N0") & " Rows"
                BtnExport.Enabled = True

                ' The connection is closed before binding, because from here on the grid reads
                ' only from DataT.
                DB.Disconnect()

                DataGridResults.AutoGenerateColumns = True
                DataGridResults.DataSource = DataT

            End If
        Else
            ' Reached only when the first page returns no rows.
            MyFunction.ShowError(String.Format("ไม่พบข้อมูลจากไฟล์ฐานข้อมูล: {0} หรือ command error: {1}", DB.Filename, strSQL))
            LabelProgress.Text = "N/A"
            DB.Disconnect()
        End If


    End Sub

    Private Sub DataGridResults_DataSourceChanged(sender As Object, e As EventArgs) Handles DataGridResults.DataSourceChanged
        Console.WriteLine("DataGridResults_DataSourceChanged...")

    End Sub

    Private Sub DataGridResults_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridResults.RowsAdded
        Console.WriteLine("DataGridResults_RowsAdded...{0},{1}", e.RowIndex, e.RowCount)

    End Sub

    Private Sub DataGridResults_ColumnAdded(sender As Object, e As DataGridViewColumnEventArgs) Handles DataGridResults.ColumnAdded
        Console.WriteLine("DataGridResults_ColumnAdded...{0} {1} {2}", e.Column.DataPropertyName, e.Column.Width, e.Column.FillWeight)
        ' Widens the Time column so the full timestamp text fits.
        If e.Column.DataPropertyName.Equals(SQLiteManager.TIME_KEY) Then
            e.Column.Width = 180
        End If
    End Sub

    Private Sub CbStart_CheckedChanged(sender As Object, e As EventArgs) Handles CbStart.CheckedChanged
        DateTimePickerStart.Enabled = CbStart.Checked
    End Sub

    Private Sub CbEnd_CheckedChanged(sender As Object, e As EventArgs) Handles CbEnd.CheckedChanged
        DateTimePickerEnd.Enabled = CbEnd.Checked
    End Sub

    Private Sub CbCustom_CheckedChanged(sender As Object, e As EventArgs) Handles CbCustom.CheckedChanged
        TbCustom.Enabled = CbCustom.Checked
    End Sub

    Private Sub BtnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        CSVBuilderFromTable()

    End Sub

    Private Sub CSVBuilderFromTable()
        Dim columnNames As List(Of String) = New List(Of String)()
        ' The header row uses each column's header text, in the same column order as the cells
        ' written below.
        For i As Integer = 0 To DataGridResults.Columns.Count - 1
            columnNames.Add(DataGridResults.Columns(i).HeaderText)
        Next
        Dim firstRowLine As String = String.Join(",", columnNames)
        Dim sb As StringBuilder = New StringBuilder(firstRowLine)
        sb.Append(Environment.NewLine)

        ' Only an empty name gets the default, so later exports keep the name chosen last.
        If String.IsNullOrEmpty(SaveFileDialog1.FileName) Then
            SaveFileDialog1.FileName = UID
        End If
        If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
            Dim rowsMax As Integer = DataGridResults.Rows.Count - 1
            Dim sw As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(SaveFileDialog1.FileName, False)

            For i As Integer = 0 To rowsMax
                For j As Integer = 0 To DataGridResults.Columns.Count - 1
                    ' A database null becomes an empty field.
                    Dim val As String = Convert.ToString(DataGridResults.Rows(i).Cells(j).Value)
                    ' Only a comma triggers quoting, and inner quotes are doubled: a,b"c becomes
                    ' "a,b""c".
                    If val.Contains(",") Then
                        val = """" & val.Replace("""", """""") & """"
                    End If
                    ' Every field, including the last one in a row, is followed by a comma.
                    sb.Append(val & ",")
                Next
                sb.Append(Environment.NewLine)
                ' Text is written at row 0, which also carries the header line, then at every
                ' 500th row and at the last row; 1200 rows are written at rows 0, 500, 1000 and
                ' 1199. The progress bar maximum is still the count from the query.
                If i = rowsMax OrElse i Mod ROWS_MAX = 0 Then
                    PbQuery.Value = i
                    Try
                        sw.Write(sb)
                    Catch ex As Exception
                        Console.WriteLine("ERROR: " & ex.Message)
                        ' The writer is passed to ShowWriteError and the export stops with no
                        ' confirmation.
                        MyFunction.ShowWriteError(SaveFileDialog1.FileName, ex, sw)
                        Return
                    End Try
                    ' A new builder after each write keeps text from being written twice.
                    sb = New StringBuilder()
                    Console.WriteLine("saved {0} rows", i)
                End If
            Next

            sw.Close()
            PbQuery.Value = PbQuery.Maximum

            Dim ret As MsgBoxResult = MyFunction.ShowConfirm("บันทึกไฟล์สำเร็จ: " & SaveFileDialog1.FileName & vbCrLf & vbCrLf & "คุณต้องการเปิดไฟล์หรือไม่?")
            If ret = MsgBoxResult.Yes Then
                ' The saved path is passed to Process.Start, which opens it with the program
                ' associated with its extension.
                System.Diagnostics.Process.Start(SaveFileDialog1.FileName)
            End If

        End If

    End Sub


End Class
