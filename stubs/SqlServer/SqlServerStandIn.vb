' A stand-in for SQL Server: a small TDS listener on 127.0.0.1 that the program's unchanged
' System.Data.SqlClient connects to, and that hands every call on to PostgreSQL through Npgsql.
' A stored-procedure call runs the PostgreSQL function of the same name, with the parameters passed
' by name (without the @); a text batch runs as it is, with its @parameters bound; `EXEC name @a, ...`
' calls the function name; `USE name` only reports the database change (PostgreSQL stays on the
' login's database). Usage: SqlServerStandIn <port> [pg host] [pg port]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text
Imports System.Text.RegularExpressions
Imports Npgsql

''' <summary>
''' Answers TDS clients from PostgreSQL instead of running anything itself. Main accepts loopback
''' connections and gives each one its own TdsSession thread. That session reads whole messages,
''' answers prelogin and login, and turns batches and RPC calls into Npgsql commands. TokenWriter
''' encodes the results as TDS tokens, and TdsValue decodes the RPC parameters. Unlike SQL Server,
''' the login's user, password and database go straight to PostgreSQL, and each session keeps one
''' unpooled PostgreSQL connection for as long as it runs.
''' </summary>
Module SqlServerStandIn
    Friend PgHost As String = "127.0.0.1"
    Friend PgPort As Integer = 5432

    Sub Main(args As String())
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 14330)
        If args.Length > 1 Then PgHost = args(1)
        If args.Length > 2 Then PgPort = CInt(args(2))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", PostgreSQL at " & PgHost & ":" & PgPort)
        Do
            Dim session As New TdsSession(listener.AcceptTcpClient())
            Dim t As New Threading.Thread(AddressOf session.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Module

''' <summary>A parameter of an RPC request: its name, output flag, TDS type and value.</summary>
Class RpcParam
    Public Name As String
    Public IsOutput As Boolean
    Public TdsType As Byte
    Public Value As Object
End Class

''' <summary>One client connection: reads TDS messages and answers them from PostgreSQL.</summary>
Class TdsSession
    Private ReadOnly Client As TcpClient
    Private Stream As NetworkStream
    Private Pg As NpgsqlConnection
    Private PacketSize As Integer = 4096
    Private PacketID As Byte

    Sub New(c As TcpClient)
        Client = c
    End Sub

    Sub Run()
        Try
            Stream = Client.GetStream()
            Do
                Dim type As Byte
                Dim msg = ReadMessage(type)
                If msg Is Nothing Then Exit Do
                Select Case type
                    Case &H12 : Send(PreloginAnswer())
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Batch(msg)
                    Case &H3 : Rpc(msg)
                    Case &H6
                        Dim w As New TokenWriter
                        w.Done(&HFD, &H20, 0)
                        Send(w.ToArray())
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Finally
            If Pg IsNot Nothing Then Pg.Dispose()
            Client.Close()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked end-of-message.</summary>
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            Dim data(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExactly(data) Then Return Nothing
            body.Write(data, 0, data.Length)
        Loop Until (header(1) And 1) = 1
        Return body.ToArray()
    End Function

    Private Function ReadExactly(buffer As Byte()) As Boolean
        Dim done = 0
        While done < buffer.Length
            Dim n = Stream.Read(buffer, done, buffer.Length - done)
            If n = 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a reply (type 4, tabular result) cut into packets of the agreed size.</summary>
    Private Sub Send(data As Byte())
        Dim pos = 0
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim header As Byte() = {4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, PacketID, 0}
            PacketID = CByte((PacketID + 1) And &HFF)
            Stream.Write(header, 0, 8)
            Stream.Write(data, pos, n)
            pos += n
        Loop Until pos >= data.Length
    End Sub

    Private Function PreloginAnswer() As Byte()
        ' Options: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS; then the data.
        Dim lengths As Integer() = {6, 1, 1, 4, 1}
        Dim w As New TokenWriter
        Dim offset = lengths.Length * 5 + 1
        For i = 0 To lengths.Length - 1
            w.B(i) : w.B(offset >> 8) : w.B(offset And &HFF) : w.B(0) : w.B(lengths(i))
            offset += lengths(i)
        Next
        w.B(&HFF)
        ' Unlike SQL Server, no TLS handshake follows this answer, so a client that demands
        ' encryption cannot connect.
        w.Bytes({15, 0, 7, &HD0, 0, 0}) : w.B(2) : w.B(0) : w.I32(0) : w.B(0)
        Return w.ToArray()
    End Function

    Private Shared Function LoginText(msg As Byte(), at As Integer) As String
        Return Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, at), BitConverter.ToUInt16(msg, at + 2) * 2)
    End Function

    ''' <summary>LOGIN7: opens PostgreSQL with the login's database, user and password.</summary>
    Private Function Login(msg As Byte()) As Boolean
        Dim user = LoginText(msg, 40)
        Dim database = LoginText(msg, 68)
        Dim pw = New Byte(BitConverter.ToUInt16(msg, 46) * 2 - 1) {}
        For i = 0 To pw.Length - 1
            Dim b = msg(BitConverter.ToUInt16(msg, 44) + i) Xor &HA5
            pw(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(msg, 8)))
        Dim w As New TokenWriter
        Try
            Dim cs As New NpgsqlConnectionStringBuilder With {.Host = PgHost, .Port = PgPort, .Username = user,
                .Password = Encoding.Unicode.GetString(pw), .Database = database, .Pooling = False}
            Pg = New NpgsqlConnection(cs.ConnectionString)
            Pg.Open()
        Catch ex As Exception
            w.ErrorToken(18456, 14, "Login failed for user '" & user & "'. " & ex.Message)
            w.Done(&HFD, 2, 0)
            Send(w.ToArray())
            Return False
        End Try
        w.EnvChange(1, database, "master")
        w.Token(&HE3, Sub(t)
                          t.B(7) : t.B(5) : t.Bytes({9, 4, &HD0, 0, &H34}) : t.B(0)
                      End Sub)
        w.Token(&HAD, Sub(t)
                          t.B(1) : t.Bytes({&H74, 0, 0, 4}) : t.BVarChar("SQL Server stand-in") : t.Bytes({15, 0, 7, &HD0})
                      End Sub)
        w.EnvChange(4, PacketSize.ToString(), "4096")
        w.Done(&HFD, 0, 0)
        Send(w.ToArray())
        Return True
    End Function

    ''' <summary>A SQL batch: ALL_HEADERS, then the text.</summary>
    Private Sub Batch(msg As Byte())
        Dim start = BitConverter.ToInt32(msg, 0)
        Dim w As New TokenWriter
        Execute(Encoding.Unicode.GetString(msg, start, msg.Length - start), New List(Of RpcParam), w, False)
        Send(w.ToArray())
    End Sub

    ''' <summary>An RPC request: a stored procedure (a PostgreSQL function) or sp_executesql.</summary>
    Private Sub Rpc(msg As Byte())
        Dim pos = BitConverter.ToInt32(msg, 0)
        Dim nameLength = BitConverter.ToUInt16(msg, pos) : pos += 2
        Dim name As String
        If nameLength = &HFFFF Then
            ' Only procedure id 10 is run as sp_executesql. SQL Server runs the other well-known
            ' ids as its own system procedures, but here they are called as PostgreSQL functions
            ' named sp_ followed by the number.
            name = If(BitConverter.ToUInt16(msg, pos) = 10, "sp_executesql", "sp_" & BitConverter.ToUInt16(msg, pos))
            pos += 2
        Else
            name = Encoding.Unicode.GetString(msg, pos, nameLength * 2) : pos += nameLength * 2
        End If
        pos += 2
        Dim params As New List(Of RpcParam)
        While pos < msg.Length
            Dim p As New RpcParam
            p.Name = Encoding.Unicode.GetString(msg, pos + 1, msg(pos) * 2) : pos += 1 + msg(pos) * 2
            p.IsOutput = (msg(pos) And 1) = 1 : pos += 1
            p.TdsType = msg(pos)
            p.Value = TdsValue.Read(msg, pos)
            params.Add(p)
        End While
        Dim w As New TokenWriter
        If name = "sp_executesql" Then
            ' The second parameter is skipped: it holds the declarations string that SQL Server
            ' reads for parameter types. The values are bound as they came, and Npgsql infers
            ' their PostgreSQL types from the .NET values.
            Execute(CStr(params(0).Value), params.Skip(2).ToList(), w, True)
        Else
            Dim proc = name.Replace("[", "").Replace("]", "")
            ' Only a dbo. prefix is removed. Any other schema, or a three-part name, fails the
            ' check below with error 2812, where SQL Server would resolve it.
            If proc.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase) Then proc = proc.Substring(4)
            If Not Regex.IsMatch(proc, "^\w+$") Then
                w.ErrorToken(2812, 16, "Could not find stored procedure '" & name & "'.")
                w.Done(&HFE, 2, 0)
            Else
                Dim args = params.Select(Function(p, i) """" & p.Name.TrimStart("@"c).ToLowerInvariant() & """ => @p" & i)
                Execute("SELECT * FROM " & proc & "(" & String.Join(", ", args) & ")", params, w, True, True)
            End If
        End If
        Send(w.ToArray())
    End Sub

    ''' <summary>
    ''' Runs one statement on PostgreSQL and writes its result sets, output parameters and DONE token;
    ''' a failing statement becomes an ERROR token.
    ''' </summary>
    Private Sub Execute(sql As String, params As List(Of RpcParam), w As TokenWriter, isRpc As Boolean, Optional positional As Boolean = False)
        Dim finalToken As Byte = If(isRpc, &HFE, &HFD)
        Dim inner As Byte = If(isRpc, &HFF, &HFD)
        Dim m = Regex.Match(sql, "^\s*EXEC(?:UTE)?\s+([\w.\[\]]+)\s*(.*?)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Dim use = Regex.Match(sql, "^\s*USE\s+\[?(.*?)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
        If use.Success Then
            w.EnvChange(1, use.Groups(1).Value.Replace("]]", "]"), "")
            w.Done(finalToken, 0, 0)
            Return
        ElseIf m.Success Then
            sql = "SELECT * FROM " & m.Groups(1).Value.Replace("[", "").Replace("]", "") & "(" & m.Groups(2).Value & ")"
        End If
        Dim body As New TokenWriter
        Try
            Using cmd As New NpgsqlCommand(sql, Pg)
                For i = 0 To params.Count - 1
                    Dim v = If(params(i).Value, DBNull.Value)
                    cmd.Parameters.Add(New NpgsqlParameter(If(positional, "p" & i, params(i).Name.TrimStart("@"c)), v))
                    If v Is DBNull.Value Then cmd.Parameters(i).NpgsqlDbType = TdsValue.NullType(params(i).TdsType)
                Next
                Dim affected As Long = 0
                Using r = cmd.ExecuteReader()
                    Do
                        If r.FieldCount > 0 AndAlso Not (r.FieldCount = 1 AndAlso r.GetDataTypeName(0) = "void") Then
                            Dim rows As New List(Of Object())
                            While r.Read()
                                Dim row(r.FieldCount - 1) As Object
                                r.GetValues(row)
                                rows.Add(row)
                            End While
                            Dim names = Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetName(i)).ToList()
                            Dim outputs = params.Where(Function(p) p.IsOutput).ToList()
                            ' Unlike SQL Server, output parameters come from a result set. When
                            ' the name of every output parameter (without @, lowercased) is a
                            ' column of the set, the first row fills them and the set is not sent
                            ' to the client. With no rows, they become NULL.
                            If isRpc AndAlso outputs.Count > 0 AndAlso outputs.All(Function(p) names.Contains(p.Name.TrimStart("@"c).ToLowerInvariant())) Then
                                For Each p In outputs
                                    p.Value = If(rows.Count > 0, rows(0)(names.IndexOf(p.Name.TrimStart("@"c).ToLowerInvariant())), DBNull.Value)
                                Next
                            Else
                                body.ResultSet(names, Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetFieldType(i)).ToList(), rows)
                                body.Done(inner, &H11, rows.Count)
                            End If
                        End If
                    Loop While r.NextResult()
                    ' Rows affected are read once, after all result sets, and reported as a single
                    ' total in the final DONE. SQL Server reports a count for each statement.
                    affected = Math.Max(0, r.RecordsAffected)
                End Using
                If isRpc Then
                    ' The RETURNSTATUS token always carries 0, where SQL Server would send the
                    ' procedure's RETURN value.
                    body.B(&H79) : body.I32(0)
                    For i = 0 To params.Count - 1
                        If params(i).IsOutput Then body.ReturnValue(i, params(i).Name, params(i).Value)
                    Next
                End If
                body.Done(finalToken, &H10, affected)
            End Using
            w.Bytes(body.ToArray())
        Catch ex As Exception When TypeOf ex Is NpgsqlException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is InvalidCastException
            ' Every failure is reported as error 50000 with severity 16, in place of SQL Server's
            ' own error numbers, class and line. The client sees PostgreSQL's message text.
            w.ErrorToken(50000, 16, If(TypeOf ex Is PostgresException, CType(ex, PostgresException).MessageText, ex.Message))
            w.Done(finalToken, 2, 0)
        End Try
    End Sub
End Class

''' <summary>Reads the typed values of RPC parameters (TYPE_INFO followed by the value).</summary>
Module TdsValue
    Function Read(msg As Byte(), ByRef pos As Integer) As Object
        Dim type = msg(pos) : pos += 1
        Select Case type
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                pos += 1
                Dim l = msg(pos) : pos += 1
                If l = 0 Then Return DBNull.Value
                Dim at = pos : pos += l
                Select Case type
                    Case &H26 : Return If(l = 1, CInt(msg(at)), If(l = 2, CInt(BitConverter.ToInt16(msg, at)), If(l = 4, CObj(BitConverter.ToInt32(msg, at)), BitConverter.ToInt64(msg, at))))
                    Case &H68 : Return msg(at) <> 0
                    Case &H6D : Return If(l = 4, CDbl(BitConverter.ToSingle(msg, at)), BitConverter.ToDouble(msg, at))
                    Case &H6E : Return If(l = 4, BitConverter.ToInt32(msg, at), (CLng(BitConverter.ToInt32(msg, at)) << 32) Or BitConverter.ToUInt32(msg, at + 4)) / 10000D
                    Case &H24 : Return New Guid(msg.Skip(at).Take(16).ToArray())
                    Case Else
                        If l = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(msg, at)).AddMinutes(BitConverter.ToUInt16(msg, at + 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(msg, at)).AddTicks(CLng(Math.Round(BitConverter.ToUInt32(msg, at + 4) * 100000D / 3)))
                End Select
            Case &H6A, &H6C
                Dim scale = msg(pos + 2) : pos += 3
                Dim l = msg(pos) : pos += 1
                If l = 0 Then Return DBNull.Value
                Dim magnitude As New BigInteger(msg.Skip(pos + 1).Take(l - 1).Concat({CByte(0)}).ToArray())
                Dim value = CDec(magnitude) / CDec(BigInteger.Pow(10, scale))
                Dim positive = msg(pos) = 1
                pos += l
                Return If(positive, value, -value)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLength = BitConverter.ToUInt16(msg, pos) : pos += 2
                Dim isText = type <> &HA5 AndAlso type <> &HAD
                If isText Then pos += 5
                Dim data As Byte()
                If maxLength = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(msg, pos) : pos += 8
                    If total = ULong.MaxValue Then Return DBNull.Value
                    Dim buffer As New MemoryStream
                    Do
                        Dim chunk = CInt(BitConverter.ToUInt32(msg, pos)) : pos += 4
                        If chunk = 0 Then Exit Do
                        buffer.Write(msg, pos, chunk) : pos += chunk
                    Loop
                    data = buffer.ToArray()
                Else
                    Dim l = BitConverter.ToUInt16(msg, pos) : pos += 2
                    If l = &HFFFF Then Return DBNull.Value
                    data = msg.Skip(pos).Take(l).ToArray() : pos += l
                End If
                If Not isText Then Return data
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
            Case Else
                ' Types outside these cases, such as date, time, datetime2 or datetimeoffset, are
                ' accepted by SQL Server but end the reading here with this exception.
                Throw New InvalidDataException("TDS type 0x" & type.ToString("X2") & " is not handled by the stand-in")
        End Select
    End Function

    ''' <summary>The PostgreSQL type that a NULL of a TDS type is bound as.</summary>
    Function NullType(tdsType As Byte) As NpgsqlTypes.NpgsqlDbType
        Select Case tdsType
            Case &H26 : Return NpgsqlTypes.NpgsqlDbType.Integer
            Case &H68 : Return NpgsqlTypes.NpgsqlDbType.Boolean
            Case &H6D : Return NpgsqlTypes.NpgsqlDbType.Double
            Case &H6E, &H6A, &H6C : Return NpgsqlTypes.NpgsqlDbType.Numeric
            Case &H6F : Return NpgsqlTypes.NpgsqlDbType.Timestamp
            Case &HA5, &HAD : Return NpgsqlTypes.NpgsqlDbType.Bytea
            Case Else : Return NpgsqlTypes.NpgsqlDbType.Unknown ' a NULL string (also DBNull.Value sent by AddWithValue) takes the type its place needs
        End Select
    End Function
End Module

''' <summary>Builds the tokens of a TDS reply.</summary>
Class TokenWriter
    Private ReadOnly Buffer As New MemoryStream

    Function ToArray() As Byte()
        Return Buffer.ToArray()
    End Function
    Sub B(v As Integer)
        Buffer.WriteByte(CByte(v And &HFF))
    End Sub
    Sub Bytes(v As Byte())
        Buffer.Write(v, 0, v.Length)
    End Sub
    Sub U16(v As Integer)
        Bytes(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Sub
    Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token with a two-byte length before its body.</summary>
    Sub Token(type As Byte, body As Action(Of TokenWriter))
        Dim t As New TokenWriter
        body(t)
        B(type) : U16(t.Buffer.Length) : Bytes(t.ToArray())
    End Sub

    Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        Token(&HE3, Sub(t)
                        t.B(type) : t.BVarChar(newValue) : t.BVarChar(oldValue)
                    End Sub)
    End Sub

    Sub Done(token As Byte, status As Integer, rows As Long)
        B(token) : U16(status) : U16(&HC1) : Bytes(BitConverter.GetBytes(rows))
    End Sub

    Sub ErrorToken(number As Integer, severity As Byte, message As String)
        Token(&HAA, Sub(t)
                        t.I32(number) : t.B(1) : t.B(severity)
                        t.U16(message.Length) : t.Bytes(Encoding.Unicode.GetBytes(message))
                        t.BVarChar("stand-in") : t.BVarChar("") : t.I32(1)
                    End Sub)
    End Sub

    ''' <summary>The TDS type of a column or output value: int, bigint, bit, float, decimal, datetime or nvarchar(max).</summary>
    Private Shared Function KindOf(t As Type) As Byte
        If t Is GetType(Integer) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then Return 4
        If t Is GetType(Long) Then Return 8
        If t Is GetType(Boolean) Then Return &H68
        If t Is GetType(Double) OrElse t Is GetType(Single) Then Return &H6D
        If t Is GetType(Decimal) Then Return &H6A
        If t Is GetType(DateTime) OrElse t Is GetType(DateTimeOffset) OrElse t Is GetType(DateOnly) Then Return &H6F
        ' Any other .NET type, Guid and byte arrays among them, is sent as nvarchar(max) holding
        ' its ToString text. SQL Server would send uniqueidentifier or varbinary columns instead.
        Return &HE7
    End Function

    Private Sub TypeInfo(kind As Byte, scale As Integer)
        Select Case kind
            Case 4, 8 : B(&H26) : B(kind)
            Case &H68 : B(&H68) : B(1)
            Case &H6D : B(&H6D) : B(8)
            Case &H6A : B(&H6A) : B(17) : B(38) : B(scale)
            Case &H6F : B(&H6F) : B(8)
            Case Else : B(&HE7) : U16(&HFFFF) : Bytes({9, 4, &HD0, 0, &H34})
        End Select
    End Sub

    Private Sub Value(kind As Byte, scale As Integer, v As Object)
        If v Is Nothing OrElse v Is DBNull.Value Then
            If kind = &HE7 Then Bytes(BitConverter.GetBytes(ULong.MaxValue)) Else B(0)
            Return
        End If
        Select Case kind
            Case 4 : B(4) : I32(CInt(v))
            Case 8 : B(8) : Bytes(BitConverter.GetBytes(CLng(v)))
            Case &H68 : B(1) : B(If(CBool(v), 1, 0))
            Case &H6D : B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
            Case &H6A
                Dim d = CDec(v)
                Dim magnitude = BigInteger.Abs(New BigInteger(Decimal.Round(d * CDec(Math.Pow(10, scale)))))
                Dim raw = magnitude.ToByteArray()
                B(17) : B(If(d < 0, 0, 1))
                For i = 0 To 15
                    B(If(i < raw.Length, raw(i), 0))
                Next
            Case &H6F
                Dim dt As DateTime = If(TypeOf v Is DateOnly, CType(v, DateOnly).ToDateTime(TimeOnly.MinValue), If(TypeOf v Is DateTimeOffset, CType(v, DateTimeOffset).DateTime, CDate(v)))
                B(8) : I32(CInt((dt.Date - New DateTime(1900, 1, 1)).TotalDays))
                Bytes(BitConverter.GetBytes(CUInt(Math.Round(dt.TimeOfDay.Ticks * 3D / 100000D))))
            Case Else
                Dim data = Encoding.Unicode.GetBytes(If(TypeOf v Is DateTime, CDate(v).ToString("yyyy-MM-dd HH:mm:ss"), v.ToString()))
                Bytes(BitConverter.GetBytes(CULng(data.Length)))
                If data.Length > 0 Then I32(data.Length) : Bytes(data)
                I32(0)
        End Select
    End Sub

    Private Shared Function ScaleOf(v As Object) As Integer
        If TypeOf v Is Decimal Then Return (Decimal.GetBits(CDec(v))(3) >> 16) And &HFF
        Return 0
    End Function

    ''' <summary>COLMETADATA and one ROW per row; a decimal column takes the largest scale of its values.</summary>
    Sub ResultSet(names As List(Of String), types As List(Of Type), rows As List(Of Object()))
        B(&H81) : U16(names.Count)
        Dim kinds = types.Select(Function(t) KindOf(t)).ToList()
        ' Decimal columns are declared with precision 38 and a scale taken from their values,
        ' capped at 20. SQL Server sends the column's declared precision and scale instead. For
        ' example, values 1.5 and 2.125 have scales 1 and 3, so the column gets scale 3.
        Dim scales = Enumerable.Range(0, names.Count).Select(Function(i) Math.Min(20, rows.Select(Function(r) ScaleOf(r(i))).DefaultIfEmpty(0).Max())).ToList()
        For i = 0 To names.Count - 1
            I32(0) : U16(1) : TypeInfo(kinds(i), scales(i)) : BVarChar(names(i))
        Next
        For Each row In rows
            B(&HD1)
            For i = 0 To names.Count - 1
                Value(kinds(i), scales(i), row(i))
            Next
        Next
    End Sub

    Sub ReturnValue(ordinal As Integer, name As String, v As Object)
        Dim kind = If(v Is Nothing OrElse v Is DBNull.Value, CByte(4), KindOf(v.GetType()))
        B(&HAC) : U16(ordinal) : BVarChar(name) : B(1) : I32(0) : U16(1)
        TypeInfo(kind, ScaleOf(v)) : Value(kind, ScaleOf(v), v)
    End Sub
End Class
