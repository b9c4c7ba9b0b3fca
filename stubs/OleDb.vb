' Stand-in for System.Data.OleDb (the Jet/Access provider), which Mono does not implement.
' It keeps the local database in SQLite through Mono.Data.Sqlite and translates the Access SQL
' that the program sends into SQLite's: #date# literals, "text" literals, IIf with two
' arguments, Val, Format, table-qualified columns in UPDATE and select-list aliases used again
' in the same select list. "?" parameters are bound by position, as OleDb does.
' Only the members that the program calls are here. Compiled in on Mono only.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Public Property ConnectionString As String = ""
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(IIfFunction))
            SqliteFunction.RegisterFunction(GetType(ValFunction))
            SqliteFunction.RegisterFunction(GetType(FormatFunction))
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ''' <summary>
        ''' "Data Source=" of the Jet connection string, with Windows separators made into
        ''' slashes for the native library: \\srv\share\x.mdb becomes /srv/share/x.mdb.
        ''' </summary>
        Friend ReadOnly Property DataSource As String
            Get
                Dim m As Match = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
                Return Regex.Replace(m.Groups(1).Value.Trim().Replace("\", "/"), "^/+", "/")
            End Get
        End Property

        Public Sub Open()
            ' Like Jet, a database file that does not exist is an error, not a new file.
            If Not IO.File.Exists(DataSource) Then
                Throw New IO.FileNotFoundException("Could not find file '" & DataSource & "'.", DataSource)
            End If
            Sqlite = New SqliteConnection("Data Source=" & DataSource)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then
                Sqlite.Close()
                Sqlite.Dispose()
                Sqlite = Nothing
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Dim p As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        ''' <summary>The translated statement with its parameters bound in order.</summary>
        Friend Function ToSqlite() As SqliteCommand
            If Connection Is Nothing OrElse Connection.Sqlite Is Nothing Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim cmd As SqliteCommand = Connection.Sqlite.CreateCommand()
            cmd.CommandText = AccessSql.Translate(CommandText)
            For Each p As OleDbParameter In Parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = p.Value})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly m_Reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            m_Reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return m_Reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return m_Reader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return m_Reader.Read()
        End Function

        Public Sub Close()
            m_Reader.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Public Property SelectCommand As OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Function Fill(dataTable As DataTable) As Integer
            Using cmd As SqliteCommand = SelectCommand.ToSqlite()
                Using da As New SqliteDataAdapter(cmd)
                    Return da.Fill(dataTable)
                End Using
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Access SQL as the program writes it, made into SQLite SQL.</summary>
    Friend Module AccessSql

        Public Function Translate(sql As String) As String
            sql = Literals(sql)

            ' UPDATE ETCData SET ETCData.Fg = 1: SQLite takes no table name before a column here.
            Dim upd As Match = Regex.Match(sql, "^\s*UPDATE\s+(\w+)\s", RegexOptions.IgnoreCase)
            If upd.Success Then
                sql = Regex.Replace(sql, "\b" & upd.Groups(1).Value & "\.", "")
            End If

            If Regex.IsMatch(sql, "^\s*SELECT\s", RegexOptions.IgnoreCase) Then
                sql = ExpandAliases(sql)
            End If
            Return sql
        End Function

        ''' <summary>#date# becomes 'yyyy-MM-dd HH:mm:ss' and "text" becomes 'text'.</summary>
        Private Function Literals(sql As String) As String
            Dim sb As New StringBuilder
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                If c = "'"c OrElse c = "#"c OrElse c = """"c Then
                    Dim j As Integer = sql.IndexOf(c, i + 1)
                    ' A quote doubled inside a literal stands for the quote itself.
                    While c <> "#"c AndAlso j >= 0 AndAlso j + 1 < sql.Length AndAlso sql(j + 1) = c
                        j = sql.IndexOf(c, j + 2)
                    End While
                    If j < 0 Then j = sql.Length - 1
                    Dim body As String = sql.Substring(i + 1, j - i - 1)
                    If c = "'"c Then
                        sb.Append("'").Append(body).Append("'")
                    ElseIf c = "#"c Then
                        sb.Append("'").Append(Date.Parse(body, CultureInfo.CurrentCulture).ToString("yyyy-MM-dd HH:mm:ss")).Append("'")
                    Else
                        sb.Append("'").Append(body.Replace("""""", """").Replace("'", "''")).Append("'")
                    End If
                    i = j + 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Access lets a select-list item use an alias made earlier in the same list
        ''' (iif(DemandOriginal=0, ...) after Sum(...) AS DemandOriginal); SQLite does not, so
        ''' the alias is replaced by its expression.
        ''' </summary>
        Private Function ExpandAliases(sql As String) As String
            Dim start As Integer = Regex.Match(sql, "^\s*SELECT\s", RegexOptions.IgnoreCase).Length
            Dim items As New List(Of String)
            Dim depth As Integer = 0
            Dim inString As Boolean = False
            Dim itemStart As Integer = start
            Dim listEnd As Integer = -1
            For i As Integer = start To sql.Length - 1
                Dim c As Char = sql(i)
                If c = "'"c Then inString = Not inString
                If inString Then Continue For
                If c = "("c Then depth += 1
                If c = ")"c Then depth -= 1
                If depth = 0 AndAlso c = ","c Then
                    items.Add(sql.Substring(itemStart, i - itemStart))
                    itemStart = i + 1
                ElseIf depth = 0 AndAlso Regex.IsMatch(sql.Substring(i), "^\sFROM\s", RegexOptions.IgnoreCase) Then
                    listEnd = i
                    Exit For
                End If
            Next
            If listEnd < 0 Then Return sql
            items.Add(sql.Substring(itemStart, listEnd - itemStart))

            Dim aliases As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For n As Integer = 0 To items.Count - 1
                For Each a As KeyValuePair(Of String, String) In aliases
                    items(n) = Regex.Replace(items(n), "(?<![\w.\[])" & Regex.Escape(a.Key) & "(?![\w\]])", "(" & a.Value & ")", RegexOptions.IgnoreCase)
                Next
                Dim m As Match = Regex.Match(items(n), "^(.*)\sAS\s+(\w+)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then aliases(m.Groups(2).Value) = m.Groups(1).Value.Trim()
            Next
            Return sql.Substring(0, start) & String.Join(",", items) & sql.Substring(listEnd)
        End Function
    End Module

    ''' <summary>IIf(condition, truepart[, falsepart]): Null when false with no falsepart.</summary>
    <SqliteFunction(Name:="IIF", Arguments:=-1, FuncType:=FunctionType.Scalar)>
    Friend Class IIfFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            Dim cond As Boolean = Not (args(0) Is Nothing OrElse IsDBNull(args(0))) AndAlso Convert.ToDouble(args(0)) <> 0
            If cond Then Return args(1)
            If args.Length > 2 Then Return args(2)
            Return DBNull.Value
        End Function
    End Class

    ''' <summary>Val(text): the number at the start of the text, 0 when there is none.</summary>
    <SqliteFunction(Name:="VAL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class ValFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Return Microsoft.VisualBasic.Conversion.Val(args(0).ToString())
        End Function
    End Class

    ''' <summary>Format(value, "0000"): numbers padded to the pattern, other text as it is.</summary>
    <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FormatFunction
        Inherits SqliteFunction

        Public Overrides Function Invoke(args() As Object) As Object
            If args(0) Is Nothing OrElse IsDBNull(args(0)) Then Return DBNull.Value
            Dim d As Double
            If Double.TryParse(args(0).ToString(), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                Return d.ToString(args(1).ToString(), CultureInfo.InvariantCulture)
            End If
            Return args(0).ToString()
        End Function
    End Class

End Namespace
