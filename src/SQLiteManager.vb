' Stores each reading of a model's registers through one SQLite connection. PrepareLogTable checks
' the table named by the model uid against the register list and, when they differ, drops and
' rebuilds it with its uid + "_event_changed" companion; SaveLog then inserts a row of actual
' values, plus on request a row of the val_dp registers into the event table; ReadEvents returns
' the newest event rows. Connect must open the connection before any query. SQL is built by
' concatenation, with values quoted and table and column names inserted as given.
Imports System.Data.SQLite

Public Class SQLiteManager
    ''' <summary>
    ''' The only connection; every command runs on it, Connect opens it and Disconnect closes it.
    ''' </summary>
    Private ReadOnly Conn As SQLiteConnection
    ''' <summary>
    ''' Suffix added to a model uid to name its event table.
    ''' </summary>
    Public Const EVENT_CHANGED As String = "_event_changed"
    Public Const ROW_ID_KEY As String = "rowid"
    Public Const TIME_KEY As String = "Time"
    ''' <summary>
    ''' rowid is SQLite's implicit row id and Time is the primary key column CreateTable puts first
    ''' in every table.
    ''' </summary>
    Public Shared ReadOnly COLUMN_RESERVED As String() = {ROW_ID_KEY, TIME_KEY}
    Public ReadOnly Property Connected() As Boolean
        Get
            Return Conn.State = ConnectionState.Open
        End Get
    End Property
    Public ReadOnly Property Filename() As String
        Get
            Return Conn.FileName
        End Get
    End Property
    Public Sub New(ByVal dataSourceFile As String)
        ' datetimeformat=CurrentCulture makes System.Data.SQLite convert DateTime values using the
        ' current culture's format.
        Dim connectionString As String = String.Format("Data Source={0};Version=3;datetimeformat=CurrentCulture;", dataSourceFile)
        Conn = New SQLiteConnection(connectionString)
    End Sub
    Public Sub New()
        Me.New("database.sqlite")
    End Sub
    ''' <summary>
    ''' Returns Nothing on success and also when the connection is not Closed, in which case nothing
    ''' is attempted; otherwise returns the open error's message.
    ''' </summary>
    Public Function Connect() As String
        Console.Write("Connecting database...")
        If Conn.State = ConnectionState.Closed Then
            Try
                Conn.Open()
                Console.WriteLine("connected")
            Catch ex As Exception
                Console.WriteLine(ex.Message)
                Return ex.Message
            End Try

        End If
        Return Nothing
    End Function
    Public Sub Disconnect()
        Console.WriteLine("Disconnecting database...")
        If Conn.State = ConnectionState.Open Then
            Conn.Close()
            Console.WriteLine("disconnected")
        End If
    End Sub
    ''' <summary>
    ''' Runs statement text without results, including several statements separated by semicolons as
    ''' SaveLog and DeleteTable pass. A failure is logged, shown in a message box and reported as
    ''' False.
    ''' </summary>
    Public Function InsertUpdateData(ByVal sql As String) As Boolean
        Console.WriteLine("sql_message: " + sql)
        Dim cmd As New SQLiteCommand(sql, Conn)
        Try
            cmd.ExecuteNonQuery()
            Console.WriteLine("Saved")
            Return True
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            ShowError(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Every value becomes a quoted text literal with single quotes doubled and Nothing read as
    ''' empty; column names are bracketed, the table name is not. Example: m1 with (A, 1) and (B,
    ''' x'y) gives INSERT INTO m1([A], [B]) VALUES ('1', 'x''y');. The trailing semicolon lets
    ''' SaveLog append a second INSERT. results must not be empty.
    ''' </summary>
    Public Function CreateInsertCommand(ByVal table As String, ByVal results As List(Of LogData)) As String
        Dim keyStr As String = "(["
        Dim valStr As String = "('"
        Dim notFirst As Boolean = False
        For Each d In results
            If notFirst Then
                keyStr += "], ["
                valStr += "', '"
            End If
            keyStr += d.key
            valStr += Replace(CStr(d.val), "'", "''")
            notFirst = True
        Next
        keyStr += "])"
        valStr += "')"
        Return "INSERT INTO " + table + keyStr + " VALUES " + valStr + ";"
    End Function
    ''' <summary>
    ''' Builds [key]='value' pairs joined by ", " with the same quoting as CreateInsertCommand;
    ''' Nothing or empty conditions updates every row. Example: m1, (A, 1), (B, 2), "rowid=3" gives
    ''' UPDATE m1 SET [A]='1', [B]='2' WHERE rowid=3, with no trailing semicolon.
    ''' </summary>
    Public Function CreateUpdateCommand(ByVal table As String, ByVal results As List(Of LogData), ByVal conditions As String) As String
        Dim valStr As String = "["
        Dim notFirst As Boolean = False
        For Each d In results
            If notFirst Then
                valStr += "', ["
            End If
            valStr += d.key + "]='" + Replace(CStr(d.val), "'", "''")
            notFirst = True
        Next
        valStr += "'"
        If String.IsNullOrEmpty(conditions) Then
            conditions = ""
        Else
            conditions = " WHERE " + conditions
        End If
        Return "UPDATE " + table + " SET " + valStr + conditions
    End Function
    ''' <summary>
    ''' Returns each row as LogData entries in column order, key being the column name and val_t the
    ''' .NET type name of the value, so a NULL shows as DBNull. DateTime values become text in
    ''' FormMain.DATETIME_FORMAT. Returns Nothing on any error and an empty list when no row
    ''' matches.
    ''' </summary>
    Public Function SelectData(ByVal sql As String) As List(Of List(Of LogData))
        Dim cmd As SQLiteCommand = Conn.CreateCommand()
        cmd.CommandText = sql
        Try
            Dim result As New List(Of List(Of LogData))
            Dim rd As SQLiteDataReader = cmd.ExecuteReader()
            While rd.Read()
                Dim res As New List(Of LogData)
                For i As Integer = 0 To rd.FieldCount - 1
                    Dim t As Type = rd(i).GetType
                    Dim l As LogData = New LogData() With {.key = rd.GetName(i), .val_t = t.Name}
                    If l.val_t.Equals("DateTime") Then
                        l.val = Convert.ToDateTime(rd(i)).ToString(FormMain.DATETIME_FORMAT)
                    Else
                        l.val = CTypeDynamic(rd(i), t)
                    End If
                    res.Add(l)
                Next
                result.Add(res)
            End While

            rd.Close()
            Console.WriteLine("Read success...{0}", result.Count)
            Return result
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends to the caller's table instead of replacing it and returns only the rows added: a
    ''' table holding 5 rows that ends with 8 returns 3. Errors are logged and return 0.
    ''' </summary>
    Public Function SelectData(ByVal sql As String, ByRef dt As DataTable) As Integer
        Console.WriteLine("sql_message: " + sql)
        Dim cmd As SQLiteCommand = Conn.CreateCommand()
        cmd.CommandText = sql
        Dim cnt As Integer = dt.Rows.Count
        Dim ra As Integer = 0
        Try
            Dim data As New SQLiteDataAdapter
            data.SelectCommand = cmd
            data.Fill(dt)
            ra = dt.Rows.Count - cnt

            Console.WriteLine("Read success...+{0}", ra)
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
        End Try
        Return ra
    End Function
    ''' <summary>
    ''' First row only; Nothing when the query fails or matches no row.
    ''' </summary>
    Public Function SelectDataOneRow(ByVal sql As String) As List(Of LogData)
        Dim result As List(Of List(Of LogData)) = SelectData(sql)
        If Not IsNothing(result) AndAlso result.Count > 0 Then
            Return result(0)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Reads the names from the result layout of a one-row query, so an empty table still reports
    ''' its columns; a missing table makes the query fail and returns Nothing, which
    ''' PrepareLogTable0 takes as no table.
    ''' </summary>
    Public Function GetColumnNames(ByVal table As String) As List(Of String)
        Console.WriteLine("Getting column names of {0} table", table)
        Dim cmd As SQLiteCommand = Conn.CreateCommand()
        cmd.CommandText = String.Format("SELECT * FROM {0} LIMIT 1", table)
        Try
            Dim names As New List(Of String)
            Dim rd As SQLiteDataReader = cmd.ExecuteReader()
            Console.WriteLine("Total column: " + rd.FieldCount.ToString)
            For x As Integer = 0 To rd.FieldCount - 1
                If x > 0 Then Console.Write(", ")
                Console.Write(rd.GetName(x))
                names.Add(rd.GetName(x))
            Next
            Console.WriteLine()
            rd.Close()
            Return names
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Fills a DataTable with at most one row so its columns carry the names and .NET types the
    ''' adapter reports; PrepareLogTable compares those types with String and Double. Returns
    ''' Nothing when the query fails, as for a missing table.
    ''' </summary>
    Public Function GetColumnTypes(ByVal table As String) As DataTable
        Console.WriteLine("Getting column type of {0} table", table)
        Dim cmd As SQLiteCommand = Conn.CreateCommand()
        cmd.CommandText = String.Format("SELECT * FROM {0} LIMIT 1", table)
        Try
            Dim dt As New DataTable
            Dim td As New SQLiteDataAdapter
            td.SelectCommand = cmd
            td.Fill(dt)

            Console.WriteLine("Found: {0} columns", dt.Columns.Count)
            Return dt
        Catch ex As Exception
            Console.WriteLine("ERROR: " + ex.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Each title adds "key val_t" after Time, with names unquoted. Example: m1 with (A, DOUBLE),
    ''' (B, TEXT) gives CREATE TABLE IF NOT EXISTS m1 (Time Text PRIMARY KEY, A DOUBLE, B TEXT);. An
    ''' existing table is left as it is, and a second row with the same Time text fails to insert.
    ''' </summary>
    Public Function CreateTable(ByVal table As String, ByVal titles As List(Of LogData)) As Boolean
        Dim sql As String = "CREATE TABLE IF NOT EXISTS " + table + " (Time Text PRIMARY KEY"
        Dim strFormat As String = ", {0} {1}"
        For Each d In titles
            sql += String.Format(strFormat, d.key, d.val_t)
        Next
        sql += ");"
        Return InsertUpdateData(sql)
    End Function
    ''' <summary>
    ''' Compares the existing table with the registers by column name and position only, ignoring
    ''' types, and gives every register with val_dp a TEXT column and the rest DOUBLE.
    ''' </summary>
    Public Function PrepareLogTable0(ByVal model As ModelData) As Boolean
        Dim cols As New List(Of LogData)
        Dim ev_cols As New List(Of LogData)
        Dim tableEvent As String = model.uid + EVENT_CHANGED
        For Each g In model.data
            For Each d In g.registers
                Dim ld As New LogData(d.key, "")
                If IsNothing(d.val_dp) Then
                    ld.val_t = "DOUBLE"
                Else
                    ld.val_t = "TEXT"
                    ev_cols.Add(ld)
                End If
                cols.Add(ld)
            Next
        Next

        Dim acolNames = GetColumnNames(model.uid)
        If Not IsNothing(acolNames) Then
            ' Time comes from CreateTable, not from the registers, so it is left out before
            ' counting.
            acolNames.Remove(TIME_KEY)
            Console.WriteLine("Checking data field...{0} = {1}", acolNames.Count, cols.Count)
            ' A set log_delete forces a drop and rebuild even when every name matches.
            Dim tableMatches As Boolean = acolNames.Count = cols.Count AndAlso Not model.log_delete
            If tableMatches Then
                For i As Integer = 0 To acolNames.Count - 1
                    If Not cols(i).key.Equals(acolNames(i)) Then
                        tableMatches = False
                        Console.WriteLine("key '{0}' don't match!", cols(i).key)
                        Exit For
                    End If
                Next
            End If
            If Not tableMatches Then
                If DeleteTable(model.uid) Then
                    Console.WriteLine("Table is removed.")
                End If
            Else
                Console.WriteLine("Log table don't change.")
                Return True
            End If
        End If

        ' The event table is created only after the main one succeeds; with no val_dp registers it
        ' holds only Time.
        Return CreateTable(model.uid, cols) AndAlso CreateTable(tableEvent, ev_cols)
    End Function
    ''' <summary>
    ''' Keeps the existing table only when, after Time, it has one column per register and each
    ''' matches by position in name and type: TEXT registers need String columns, all others Double.
    ''' Any difference, or log_delete, drops both tables and recreates them, losing their rows.
    ''' </summary>
    Public Function PrepareLogTable(ByVal model As ModelData) As Boolean
        Dim cols As New List(Of LogData)
        Dim ev_cols As New List(Of LogData)
        Dim tableEvent As String = model.uid + EVENT_CHANGED
        For Each g In model.data
            For Each d In g.registers
                Dim ld As New LogData(d.key, "")
                ' An h4 value is text such as "0x00ff", so it gets a TEXT column but no event column.
                If IsNothing(d.val_dp) Then
                    ld.val_t = If(d.val_t = "h4", "TEXT", "DOUBLE")
                Else
                    ld.val_t = "TEXT"
                    ev_cols.Add(ld)
                End If
                cols.Add(ld)
            Next
        Next

        Dim dt As DataTable = GetColumnTypes(model.uid)
        If Not IsNothing(dt) Then
            ' Without a Time column nothing is dropped, and CreateTable's IF NOT EXISTS leaves the
            ' existing table unchanged.
            If dt.Columns.Contains(TIME_KEY) Then
                dt.Columns.Remove(TIME_KEY)
                Dim tableMatches As Boolean = dt.Columns.Count = cols.Count AndAlso Not model.log_delete
                If tableMatches Then
                    For i As Integer = 0 To dt.Columns.Count - 1
                        Dim c As DataColumn = dt.Columns(i)
                        Dim d As LogData = cols(i)
                        Console.WriteLine("[{0}] {1} {2}", i, c.ColumnName, c.DataType.Name)
                        If d.val_t.Equals("TEXT") Then
                            If Not c.DataType.Equals(GetType(String)) Then
                                tableMatches = False
                                Console.WriteLine("Column type '{0}' don't match!", cols(i).val_t)
                                Exit For
                            End If
                        Else
                            If Not c.DataType.Equals(GetType(Double)) Then
                                tableMatches = False
                                Console.WriteLine("Column type '{0}' don't match!", cols(i).val_t)
                                Exit For
                            End If
                        End If

                        If Not c.ColumnName.Equals(d.key) Then
                            tableMatches = False
                            Console.WriteLine("key '{0}' don't match!", cols(i).key)
                            Exit For
                        End If
                    Next
                End If
                If Not tableMatches Then
                    If DeleteTable(model.uid) Then
                        Console.WriteLine("Table is removed.")
                    End If
                Else
                    Console.WriteLine("Log table don't change.")
                    Return True
                End If
            End If
        End If

        Return CreateTable(model.uid, cols) AndAlso CreateTable(tableEvent, ev_cols)
    End Function
    ''' <summary>
    ''' Time is the first column of both rows and the event list reuses the same LogData, so both
    ''' tables get one timestamp. Example: register A without val_dp and B with it give a main row
    ''' Time, A, B and an event row Time, B, each holding actual_value.
    ''' </summary>
    Public Function SaveLog(ByVal model As ModelData, ByVal eventChanged As Boolean) As Boolean
        Console.WriteLine("Saving...")
        Dim cols As New List(Of LogData) From {
            New LogData(TIME_KEY, DateTime.Now.ToString(FormMain.DATETIME_FORMAT))
            }
        Dim evcols As New List(Of LogData) From {
            cols(0)
        }
        For Each g In model.data
            For Each d In g.registers
                Dim ld As New LogData(d.key, d.actual_value)
                cols.Add(ld)
                If Not IsNothing(d.val_dp) Then
                    evcols.Add(ld)
                End If
            Next
        Next

        Dim sql As String = CreateInsertCommand(model.uid, cols)
        ' The event row is written only when eventChanged is True and at least one register has
        ' val_dp besides Time. Both INSERTs run as one command text.
        If eventChanged Then
            If evcols.Count > 1 Then
                sql += CreateInsertCommand(model.uid + EVENT_CHANGED, evcols)
            End If
        End If
        Return InsertUpdateData(sql)
    End Function
    Public Function ReadEvents(ByVal model As ModelData) As List(Of List(Of LogData))
        Console.WriteLine("Reading events...")
        ' Time is text, so the newest 100 rows come first only if FormMain.DATETIME_FORMAT sorts
        ' in time order as a string.
        Dim sql As String = String.Format("SELECT * FROM {0} ORDER BY Time DESC LIMIT 100", model.uid + EVENT_CHANGED)
        Return SelectData(sql)
    End Function
    Public Function DeleteTable(ByVal uid As String) As Boolean
        Dim evtable As String = uid + EVENT_CHANGED
        ' Drops the main and event tables together; IF EXISTS makes a missing table no error.
        Dim sql As String = String.Format("DROP TABLE IF EXISTS {0}; DROP TABLE IF EXISTS {1};", uid, evtable)
        Return InsertUpdateData(sql)
    End Function
End Class
