' Stand-in for Microsoft Access through the Jet OLE DB provider on this machine, where Mono's own
' System.Data.OleDb is not implemented. It is compiled into the programs in place of the framework's
' classes, with only the members they call. The "Access file" named by Data Source is an SQLite
' database, opened through Mono.Data.Sqlite; Provider and password are ignored. The Jet SQL that
' SQLite lacks is rewritten (Delete *, TOP n, =>) or added as functions (DateValue, CDate, Len,
' Last); parameters, ? or @name, are bound by position as Jet does. Dates are kept as ISO text
' 'yyyy-MM-dd HH:mm:ss' and read back as dates from DATETIME columns; date text given to Jet is read
' day first, as on the Italian Windows the programs were written for.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Sqlite As SqliteConnection
        Private columnTypes As Dictionary(Of String, String)

        Public Sub New(connectionString As String)
            Dim file = Regex.Match(connectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Trim()
            ' Jet opens only an existing file.
            Sqlite = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .FailIfMissing = True}.ToString())
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Sqlite.Dispose()
        End Sub

        ' True when a column of that name is declared as a date in some table of the file.
        Friend Function IsDateColumn(column As String) As Boolean
            If columnTypes Is Nothing Then
                columnTypes = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using cmd As New SqliteCommand("SELECT p.name, p.type FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table'", Sqlite)
                    Using r = cmd.ExecuteReader()
                        While r.Read()
                            columnTypes(r.GetString(0)) = r.GetString(1)
                        End While
                    End Using
                End Using
            End If
            Return columnTypes.ContainsKey(column) AndAlso Regex.IsMatch(columnTypes(column), "DATE|TIME", RegexOptions.IgnoreCase)
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        ' Jet binds by position: the name is not used.
        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly commandText As String
        Private ReadOnly connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            commandText = cmdText
            Me.connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using cmd = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Friend Function ToSqlite() As SqliteCommand
            Dim sql = Regex.Replace(commandText, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim top = Regex.Match(sql, "^\s*SELECT\s+TOP\s+(\d+)\s", RegexOptions.IgnoreCase)
            If top.Success Then sql = "SELECT " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
            Dim insert = Regex.Match(sql, "^\s*INSERT\s+INTO\s+[^(]+\(([^)]*)\)\s*VALUES", RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(connection.Sqlite)
            Dim text As New StringBuilder()
            Dim i = 0
            Do While i < sql.Length
                Dim c = sql(i)
                If c = "'"c OrElse c = """"c OrElse c = "["c Then
                    ' A literal or a [name] is copied as it is ('' inside a literal reopens it).
                    Dim j = sql.IndexOf(If(c = "["c, "]"c, c), i + 1)
                    If j < 0 Then j = sql.Length - 1
                    text.Append(sql, i, j - i + 1)
                    i = j + 1
                ElseIf c = "?"c OrElse (c = "@"c AndAlso i + 1 < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i + 1)) OrElse sql(i + 1) = "_"c)) Then
                    Dim n = cmd.Parameters.Count
                    Dim column As String
                    If insert.Success AndAlso n < insert.Groups(1).Value.Split(","c).Length Then
                        column = insert.Groups(1).Value.Split(","c)(n)
                    Else
                        column = Regex.Match(text.ToString(), "(\[[^\]]+\]|\w+)\s*[=<>]+\s*$").Groups(1).Value
                    End If
                    Dim value = If(n < Parameters.Values.Count, Parameters.Values(n), Nothing)
                    cmd.Parameters.Add(New SqliteParameter With {.Value = JetValue(value, column.Trim().Trim("["c, "]"c))})
                    text.Append("?"c)
                    i += 1
                    If c = "@"c Then
                        Do While i < sql.Length AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                            i += 1
                        Loop
                    End If
                ElseIf c = "="c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = ">"c Then
                    text.Append(">=")
                    i += 2
                Else
                    text.Append(c)
                    i += 1
                End If
            Loop
            cmd.CommandText = text.ToString()
            Return cmd
        End Function

        ' Dates go in as ISO text; date text bound to a date column is read as Jet reads it.
        Private Function JetValue(value As Object, column As String) As Object
            Dim d As Date
            If TypeOf value Is Date Then Return IsoText(CDate(value))
            If TypeOf value Is String AndAlso connection.IsDateColumn(column) AndAlso JetDate(CStr(value), d) Then Return IsoText(d)
            Return If(value, DBNull.Value)
        End Function

        Friend Shared Function JetDate(text As String, ByRef d As Date) As Boolean
            Return Date.TryParse(text, CultureInfo.GetCultureInfo("it-IT"), DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        ' A date as it is kept in the file.
        Friend Shared Function IsoText(d As Date) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return reader.GetValue(ordinal)
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Public Sub Close()
            reader.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            reader.Dispose()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly command As OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            command = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(dataSet As DataSet) As Integer
            Using cmd = command.ToSqlite(), adapter As New SqliteDataAdapter(cmd)
                Return adapter.Fill(dataSet)
            End Using
        End Function

        Public Function Fill(dataTable As DataTable) As Integer
            Using cmd = command.ToSqlite(), adapter As New SqliteDataAdapter(cmd)
                Return adapter.Fill(dataTable)
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ' Jet functions that SQLite lacks; Mono.Data.Sqlite finds them by their attribute.
    <SqliteFunction(Name:="DATEVALUE", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetDateValue
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As Date
            If TypeOf args(0) Is DBNull OrElse Not OleDbCommand.JetDate(CStr(args(0)), d) Then Return DBNull.Value
            Return OleDbCommand.IsoText(d.Date)
        End Function
    End Class

    <SqliteFunction(Name:="CDATE", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetCDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As Date
            If TypeOf args(0) Is DBNull OrElse Not OleDbCommand.JetDate(CStr(args(0)), d) Then Return DBNull.Value
            Return OleDbCommand.IsoText(d)
        End Function
    End Class

    <SqliteFunction(Name:="LEN", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetLen
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return CStr(args(0)).Length
        End Function
    End Class

    ' The value of the group's last row.
    <SqliteFunction(Name:="LAST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Friend Class JetLast
        Inherits SqliteFunction
        Public Overrides Sub [Step](args() As Object, stepNumber As Integer, ByRef contextData As Object)
            contextData = args(0)
        End Sub
        Public Overrides Function Final(contextData As Object) As Object
            Return If(contextData, DBNull.Value)
        End Function
    End Class

End Namespace
