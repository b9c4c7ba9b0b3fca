' Stand-in for the cloud SQL Server, which cannot run here: a small TDS 7.4 server on 127.0.0.1
' that keeps its tables (IDTable, Device, Nexco) in SQLite. It answers PRELOGIN (no encryption),
' LOGIN7 (any user), SQL batches and sp_executesql RPCs with parameters, with column metadata,
' rows, row counts and errors, as System.Data.SqlClient expects. The statements run as SQLite SQL.
' Usage: mono CloudServer.exe PORT [DATABASE]; the database is made from seed.sql when missing.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Module Program
    Public Sub Main(args() As String)
        Dim server As New TdsServer(CInt(args(0)), If(args.Length > 1, args(1), Path.Combine(TdsServer.Folder, "cloud.db")))
        server.RunUntilKilled("cloud stand-in")
    End Sub
End Module

Public Class TdsServer
    Inherits LoopbackServer
    Private Const PACKET As Integer = 4096
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly m_Database As String
    Private ReadOnly m_Lock As New Object

    Public Sub New(port As Integer, database As String)
        MyBase.New(port)
        m_Database = database
        If Not File.Exists(database) Then
            Using cn = Open(), cmd = cn.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(Folder, "seed.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End If
    End Sub

    Private Function Open() As SqliteConnection
        Dim cn As New SqliteConnection("Data Source=" & m_Database)
        cn.Open()
        Return cn
    End Function

    Protected Overrides Sub Serve(client As TcpClient)
        Try
            Using stream As NetworkStream = client.GetStream(), cn As SqliteConnection = Open()
                Do
                    Dim type As Byte
                    Dim msg As Byte() = ReadMessage(stream, type)
                    If msg Is Nothing Then Exit Do
                    Select Case type
                        Case &H12 : Send(stream, PreLogin())
                        Case &H10 : Send(stream, Login())
                        Case &H1 : Send(stream, Batch(cn, msg))
                        Case &H3 : Send(stream, Rpc(cn, msg))
                        Case &H6 : Send(stream, Done(&HFD, &H20, 0))
                        Case Else : Exit Do
                    End Select
                Loop
            End Using
        Catch ex As IOException
            ' The client went away.
        Finally
            client.Close()
        End Try
    End Sub

    '' ---- packets

    Private Shared Function ReadMessage(stream As Stream, ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFully(stream, header, 8) Then Return Nothing
            type = header(0)
            Dim length As Integer = header(2) * 256 + header(3) - 8
            Dim data(length - 1) As Byte
            If Not ReadFully(stream, data, length) Then Return Nothing
            body.Write(data, 0, length)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Shared Function ReadFully(stream As Stream, buffer As Byte(), count As Integer) As Boolean
        Dim read As Integer = 0
        While read < count
            Dim n As Integer = stream.Read(buffer, read, count - read)
            If n <= 0 Then Return False
            read += n
        End While
        Return True
    End Function

    ''' <summary>Sends a tabular result (type 4), split into packets.</summary>
    Private Shared Sub Send(stream As Stream, payload As Byte())
        Dim offset As Integer = 0, id As Byte = 1
        Do
            Dim size As Integer = Math.Min(PACKET - 8, payload.Length - offset)
            Dim last As Boolean = offset + size >= payload.Length
            Dim header As Byte() = {4, CByte(If(last, 1, 0)), CByte((size + 8) \ 256), CByte((size + 8) Mod 256), 0, 0, id, 0}
            stream.Write(header, 0, 8)
            stream.Write(payload, offset, size)
            offset += size
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub

    '' ---- PRELOGIN and LOGIN7

    Private Shared Function PreLogin() As Byte()
        ' VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS, then the terminator.
        Dim options As Byte()() = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim out As New MemoryStream
        Dim offset As Integer = options.Length * 5 + 1
        For i As Integer = 0 To options.Length - 1
            out.Write(New Byte() {CByte(i), CByte(offset \ 256), CByte(offset Mod 256), 0, CByte(options(i).Length)}, 0, 5)
            offset += options(i).Length
        Next
        out.WriteByte(&HFF)
        For Each o As Byte() In options
            out.Write(o, 0, o.Length)
        Next
        Return out.ToArray()
    End Function

    Private Shared Function Login() As Byte()
        Dim out As New MemoryStream
        ' ENVCHANGE: the SQL collation, which the client sends back with string parameters.
        Dim env As New MemoryStream
        env.WriteByte(7) : env.WriteByte(5) : env.Write(Collation, 0, 5) : env.WriteByte(0)
        out.WriteByte(&HE3) : WriteU16(out, CInt(env.Length)) : env.WriteTo(out)
        ' LOGINACK: T-SQL, TDS 7.4, program name and version.
        Dim ack As New MemoryStream
        ack.WriteByte(1) : ack.Write(New Byte() {&H74, 0, 0, 4}, 0, 4)
        WriteBVarChar(ack, "CloudServer") : ack.Write(New Byte() {11, 0, 0, 0}, 0, 4)
        out.WriteByte(&HAD) : WriteU16(out, CInt(ack.Length)) : ack.WriteTo(out)
        Dim doneBytes As Byte() = Done(&HFD, 0, 0)
        out.Write(doneBytes, 0, doneBytes.Length)
        Return out.ToArray()
    End Function

    '' ---- requests

    Private Function Batch(cn As SqliteConnection, msg As Byte()) As Byte()
        Dim start As Integer = BitConverter.ToInt32(msg, 0)
        Return Execute(cn, Encoding.Unicode.GetString(msg, start, msg.Length - start), New Dictionary(Of String, Object), False)
    End Function

    ''' <summary>sp_executesql: the statement, its parameter declarations, then the parameters.</summary>
    Private Function Rpc(cn As SqliteConnection, msg As Byte()) As Byte()
        Dim pos As Integer = BitConverter.ToInt32(msg, 0)
        Dim nameLength As Integer = BitConverter.ToUInt16(msg, pos) : pos += 2
        pos += If(nameLength = &HFFFF, 2, nameLength * 2)
        pos += 2 ' option flags
        Dim values As New List(Of KeyValuePair(Of String, Object))
        While pos < msg.Length
            Dim n As Integer = msg(pos) : pos += 1
            Dim name As String = Encoding.Unicode.GetString(msg, pos, n * 2) : pos += n * 2
            pos += 1 ' status flags
            values.Add(New KeyValuePair(Of String, Object)(name, ReadValue(msg, pos)))
        End While
        Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 2 To values.Count - 1
            params(values(i).Key) = values(i).Value
        Next
        Return Execute(cn, values(0).Value.ToString(), params, True)
    End Function

    ''' <summary>A parameter's TYPE_INFO and value.</summary>
    Private Shared Function ReadValue(msg As Byte(), ByRef pos As Integer) As Object
        Dim type As Byte = msg(pos) : pos += 1
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF ' nvarchar, nchar, varchar, char
                Dim maxLength As Integer = BitConverter.ToUInt16(msg, pos) : pos += 2 + 5
                Dim bytes As New MemoryStream
                If maxLength = &HFFFF Then
                    ' PLP: total length, then chunks up to a zero-length one.
                    If BitConverter.ToUInt64(msg, pos) = ULong.MaxValue Then pos += 8 : Return DBNull.Value
                    pos += 8
                    Do
                        Dim chunk As Integer = BitConverter.ToInt32(msg, pos) : pos += 4
                        If chunk = 0 Then Exit Do
                        bytes.Write(msg, pos, chunk) : pos += chunk
                    Loop
                Else
                    Dim length As Integer = BitConverter.ToUInt16(msg, pos) : pos += 2
                    If length = &HFFFF Then Return DBNull.Value
                    bytes.Write(msg, pos, length) : pos += length
                End If
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(bytes.ToArray())
                Return Encoding.UTF8.GetString(bytes.ToArray())
            Case &H26, &H6F ' intn, datetimen
                pos += 1
                Dim length As Integer = msg(pos) : pos += 1
                If length = 0 Then Return DBNull.Value
                Dim value As Object = FixedValue(type, length, msg, pos)
                pos += length
                Return value
            Case Else ' fixed-length types: int1, int2, int4, int8, datetime
                Dim length As Integer = New Dictionary(Of Byte, Integer) From {{&H30, 1}, {&H34, 2}, {&H38, 4}, {&H7F, 8}, {&H3D, 8}}(type)
                Dim value As Object = FixedValue(type, length, msg, pos)
                pos += length
                Return value
        End Select
    End Function

    Private Shared Function FixedValue(type As Byte, length As Integer, msg As Byte(), pos As Integer) As Object
        Select Case type
            Case &H6F, &H3D
                If length = 4 Then Return New Date(1900, 1, 1).AddDays(BitConverter.ToUInt16(msg, pos)).AddMinutes(BitConverter.ToUInt16(msg, pos + 2))
                Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(msg, pos)).AddMilliseconds(BitConverter.ToUInt32(msg, pos + 4) * 10 / 3.0)
            Case Else
                Select Case length
                    Case 1 : Return CLng(msg(pos))
                    Case 2 : Return CLng(BitConverter.ToInt16(msg, pos))
                    Case 4 : Return CLng(BitConverter.ToInt32(msg, pos))
                    Case Else : Return BitConverter.ToInt64(msg, pos)
                End Select
        End Select
    End Function

    '' ---- execution and results

    Private Function Execute(cn As SqliteConnection, sql As String, params As Dictionary(Of String, Object), rpc As Boolean) As Byte()
        Dim out As New MemoryStream
        Dim doneToken As Byte = If(rpc, CByte(&HFF), CByte(&HFD))
        Try
            ' Statements from all clients run one at a time under this lock, whereas SQL Server
            ' runs sessions concurrently.
            SyncLock m_Lock
                Using cmd As SqliteCommand = cn.CreateCommand()
                    cmd.CommandText = sql
                    For Each p As KeyValuePair(Of String, Object) In params
                        If Regex.IsMatch(sql, Regex.Escape(p.Key) & "\b", RegexOptions.IgnoreCase) Then cmd.Parameters.AddWithValue(p.Key, p.Value)
                    Next
                    Dim count As Long
                    ' Only statements that begin with SELECT send rows. Anything else is run for
                    ' its affected-row count, so a batch such as an INSERT followed by a SELECT
                    ' returns no rows, unlike SQL Server.
                    If Regex.IsMatch(sql, "^\s*SELECT\b", RegexOptions.IgnoreCase) Then
                        Using dr As SqliteDataReader = cmd.ExecuteReader()
                            count = WriteRows(out, dr)
                        End Using
                    Else
                        count = cmd.ExecuteNonQuery()
                    End If
                    Dim doneBytes As Byte() = Done(doneToken, &H10, count)
                    out.Write(doneBytes, 0, doneBytes.Length)
                End Using
            End SyncLock
        Catch ex As Exception
            ' Every failure, including SQL that SQLite rejects but SQL Server would accept, comes
            ' back as one error with a fixed number and severity. SQL Server would send the number
            ' of the actual error.
            WriteError(out, ex.Message)
            Dim doneBytes As Byte() = Done(doneToken, &H2, 0)
            out.Write(doneBytes, 0, doneBytes.Length)
        End Try
        If rpc Then
            out.WriteByte(&H79) : out.Write(BitConverter.GetBytes(0), 0, 4)
            Dim doneBytes As Byte() = Done(&HFE, 0, 0)
            out.Write(doneBytes, 0, doneBytes.Length)
        End If
        Return out.ToArray()
    End Function

    ''' <summary>COLMETADATA and one ROW a row; returns the row count.</summary>
    Private Shared Function WriteRows(out As Stream, dr As SqliteDataReader) As Long
        Dim rows As New List(Of Object())
        While dr.Read()
            Dim values(dr.FieldCount - 1) As Object
            dr.GetValues(values)
            rows.Add(values)
        End While

        Dim types(dr.FieldCount - 1) As Byte
        out.WriteByte(&H81) : WriteU16(out, dr.FieldCount)
        For i As Integer = 0 To dr.FieldCount - 1
            Dim column As Integer = i
            ' Each column's wire type comes from its first non-null value, so an empty result or
            ' an all-null column is described as a string column. SQL Server sends the column's
            ' declared type.
            Dim sample As Object = rows.Select(Function(r) r(column)).FirstOrDefault(Function(v) Not IsDBNull(v))
            types(i) = TypeOf_(sample)
            out.Write(New Byte() {0, 0, 0, 0, 1, 0}, 0, 6) ' user type, flags (nullable)
            out.WriteByte(types(i))
            If types(i) = &HE7 Then
                WriteU16(out, 8000) : out.Write(Collation, 0, 5)
            Else
                out.WriteByte(CByte(If(types(i) = &H68, 1, 8)))
            End If
            WriteBVarChar(out, dr.GetName(i))
        Next

        For Each values As Object() In rows
            out.WriteByte(&HD1)
            For i As Integer = 0 To values.Length - 1
                WriteValue(out, types(i), values(i))
            Next
        Next
        Return rows.Count
    End Function

    Private Shared Function TypeOf_(sample As Object) As Byte
        If TypeOf sample Is Boolean Then Return &H68
        If TypeOf sample Is Date Then Return &H6F
        If TypeOf sample Is Double OrElse TypeOf sample Is Single OrElse TypeOf sample Is Decimal Then Return &H6D
        If TypeOf sample Is Long OrElse TypeOf sample Is Integer OrElse TypeOf sample Is Short OrElse TypeOf sample Is Byte Then Return &H26
        Return &HE7
    End Function

    Private Shared Sub WriteValue(out As Stream, type As Byte, value As Object)
        If IsDBNull(value) OrElse value Is Nothing Then
            If type = &HE7 Then WriteU16(out, &HFFFF) Else out.WriteByte(0)
            Return
        End If
        Select Case type
            Case &H68 : out.WriteByte(1) : out.WriteByte(CByte(If(CBool(value), 1, 0)))
            ' Every integer column is sent as an 8-byte value, so SqlClient reads it as Long,
            ' whereas a SQL Server int column arrives as Integer.
            Case &H26 : out.WriteByte(8) : out.Write(BitConverter.GetBytes(Convert.ToInt64(value)), 0, 8)
            Case &H6D : out.WriteByte(8) : out.Write(BitConverter.GetBytes(Convert.ToDouble(value)), 0, 8)
            Case &H6F
                Dim d As Date = CDate(value)
                out.WriteByte(8)
                out.Write(BitConverter.GetBytes(CInt((d.Date - New Date(1900, 1, 1)).TotalDays)), 0, 4)
                out.Write(BitConverter.GetBytes(CUInt(d.TimeOfDay.TotalMilliseconds * 3 / 10)), 0, 4)
            Case Else
                Dim bytes As Byte() = Encoding.Unicode.GetBytes(value.ToString())
                ' Text longer than 8000 bytes is cut off, whereas SQL Server returns the whole
                ' value of an nvarchar(max) column.
                Dim length As Integer = Math.Min(bytes.Length, 8000)
                WriteU16(out, length) : out.Write(bytes, 0, length)
        End Select
    End Sub

    Private Shared Sub WriteError(out As Stream, message As String)
        Dim body As New MemoryStream
        body.Write(BitConverter.GetBytes(50000), 0, 4) : body.WriteByte(1) : body.WriteByte(16)
        Dim text As Byte() = Encoding.Unicode.GetBytes(message)
        WriteU16(body, message.Length) : body.Write(text, 0, text.Length)
        WriteBVarChar(body, "CloudServer") : WriteBVarChar(body, "")
        body.Write(BitConverter.GetBytes(1), 0, 4)
        out.WriteByte(&HAA) : WriteU16(out, CInt(body.Length)) : body.WriteTo(out)
    End Sub

    Private Shared Function Done(token As Byte, status As Integer, count As Long) As Byte()
        Dim out As New MemoryStream
        out.WriteByte(token) : WriteU16(out, status) : WriteU16(out, 0)
        out.Write(BitConverter.GetBytes(count), 0, 8)
        Return out.ToArray()
    End Function

    Private Shared Sub WriteU16(out As Stream, value As Integer)
        out.WriteByte(CByte(value And &HFF)) : out.WriteByte(CByte((value >> 8) And &HFF))
    End Sub

    Private Shared Sub WriteBVarChar(out As Stream, text As String)
        out.WriteByte(CByte(text.Length))
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(text)
        out.Write(bytes, 0, bytes.Length)
    End Sub

End Class
