' Stand-in for Microsoft SQL Server: SQL Server cannot be had here. It listens on 127.0.0.1:1433
' (or the port given as the first argument), speaks enough TDS 7.4 to SqlClient (PRELOGIN without
' encryption, LOGIN7, SQL batch, RPC, attention) and hands every call on to PostgreSQL through
' Npgsql: a procedure RPC calls the PostgreSQL function of that name with named arguments,
' text runs with its parameters, and the results go back as TDS tokens. The PostgreSQL connection
' string comes from the environment variable CALLERO_PG.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Npgsql
Imports NpgsqlTypes

Module Program
    Private pgConnectionString As String

    Sub Main(args As String())
        pgConnectionString = Environment.GetEnvironmentVariable("CALLERO_PG")
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 1433)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port)
        While True
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        End While
    End Sub

    Private Sub Serve(client As TcpClient)
        Using pg As New NpgsqlConnection(pgConnectionString)
            Dim tds As New TdsStream(client.GetStream())
            Try
                Dim type As Byte
                Dim message As Byte() = tds.ReadMessage(type)
                While message IsNot Nothing
                    Select Case type
                        Case &H12 : tds.Send(PreLoginAnswer())
                        ' The LOGIN7 body is never read, so user, password and requested database
                        ' are not checked and every login succeeds, unlike SQL Server, which
                        ' refuses a bad login with error 18456.
                        Case &H10
                            pg.Open()
                            tds.Send(LoginAnswer())
                        Case &H1 : tds.Send(New Batch(pg).RunText(message))
                        Case &H3 : tds.Send(New Batch(pg).RunRpc(message))
                        ' Requests are served one after another on this thread, so by the time an
                        ' attention is read its request has already been answered; nothing is
                        ' cancelled as SQL Server would, and the reply is only the DONE with the
                        ' attention flag that SqlClient waits for.
                        Case &H6 : tds.Send(New TokenWriter().Done(&H20, 0, 0).ToArray())
                        ' Any other request type gets an error, including the transaction manager
                        ' request SqlClient sends for BeginTransaction, which SQL Server carries
                        ' out.
                        Case Else : tds.Send(New TokenWriter().ErrorToken("Unsupported TDS request " & type).Done(2, 0, 0).ToArray())
                    End Select
                    message = tds.ReadMessage(type)
                End While
            Catch ex As IOException
            Catch ex As SocketException
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
        End Using
        client.Close()
    End Sub

    Private Function PreLoginAnswer() As Byte()
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, then the terminator.
        Dim data As Byte()() = {New Byte() {15, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim ms As New MemoryStream()
        Dim offset As Integer = data.Length * 5 + 1
        For i As Integer = 0 To data.Length - 1
            ms.WriteByte(CByte(i))
            ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(data(i).Length))
            offset += data(i).Length
        Next
        ms.WriteByte(&HFF)
        For Each d As Byte() In data
            ms.Write(d, 0, d.Length)
        Next
        Return ms.ToArray()
    End Function

    Private Function LoginAnswer() As Byte()
        Dim w As New TokenWriter()
        ' The database is always TonesToText, whatever the login asked for, and the collation
        ' below is fixed; SQL Server reports the login's database and that database's collation.
        w.EnvChange(1, "TonesToText")
        w.EnvChangeBytes(7, New Byte() {9, 4, &HD0, 0, &H34})
        w.EnvChange(4, TdsStream.PacketSize.ToString())
        ' LOGINACK: SQL_TSQL interface, TDS 7.4, program name and version.
        Dim body As New TokenWriter()
        body.Byte1(1)
        body.Bytes(New Byte() {&H74, 0, 0, 4})
        body.BVarChar("Microsoft SQL Server")
        body.Bytes(New Byte() {15, 0, 7, &HD0})
        w.Byte1(&HAD).Short2(body.Length).Bytes(body.ToArray())
        Return w.Done(0, 0, 0).ToArray()
    End Function
End Module

''' <summary>TDS packets: reads a whole message, writes replies as packets of type 4.</summary>
Public Class TdsStream
    Public Const PacketSize As Integer = 4096
    Private ReadOnly stream As Stream

    Public Sub New(stream As Stream)
        Me.stream = stream
    End Sub

    Public Function ReadMessage(ByRef type As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            Dim body(((CInt(header(2)) << 8) Or header(3)) - 9) As Byte
            If Not ReadExactly(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) = 1
        Return ms.ToArray()
    End Function

    Private Function ReadExactly(buffer As Byte()) As Boolean
        Dim read As Integer = 0
        While read < buffer.Length
            Dim n As Integer = stream.Read(buffer, read, buffer.Length - read)
            If n = 0 Then Return False
            read += n
        End While
        Return True
    End Function

    Public Sub Send(payload As Byte())
        Dim offset As Integer = 0
        Dim packetId As Byte = 1
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, payload.Length - offset)
            Dim last As Boolean = offset + size >= payload.Length
            Dim packet(size + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((size + 8) >> 8) : packet(3) = CByte((size + 8) And &HFF)
            ' Bytes 4 and 5, the SPID, stay zero in every packet, where SQL Server writes the
            ' session's id.
            packet(6) = packetId : packetId = CByte((packetId + 1) Mod 256)
            Array.Copy(payload, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            If last Then Exit Do
        Loop
        stream.Flush()
    End Sub
End Class

''' <summary>Builds a reply out of TDS tokens (little-endian, UCS-2 text).</summary>
Public Class TokenWriter
    Private ReadOnly ms As New MemoryStream()

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(ms.Length)
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function

    Public Function Byte1(b As Integer) As TokenWriter
        ms.WriteByte(CByte(b And &HFF))
        Return Me
    End Function

    Public Function Bytes(b As Byte()) As TokenWriter
        ms.Write(b, 0, b.Length)
        Return Me
    End Function

    Public Function Short2(v As Integer) As TokenWriter
        Return Bytes(BitConverter.GetBytes(CUShort(v And &HFFFF)))
    End Function

    Public Function Int4(v As Integer) As TokenWriter
        Return Bytes(BitConverter.GetBytes(v))
    End Function

    Public Function BVarChar(s As String) As TokenWriter
        Byte1(s.Length)
        Return Bytes(Encoding.Unicode.GetBytes(s))
    End Function

    Public Function EnvChange(type As Integer, value As String) As TokenWriter
        Dim v As Byte() = Encoding.Unicode.GetBytes(value)
        Return Byte1(&HE3).Short2(v.Length + 3).Byte1(type).Byte1(value.Length).Bytes(v).Byte1(0)
    End Function

    Public Function EnvChangeBytes(type As Integer, value As Byte()) As TokenWriter
        Return Byte1(&HE3).Short2(value.Length + 3).Byte1(type).Byte1(value.Length).Bytes(value).Byte1(0)
    End Function

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF) with its status and row count.</summary>
    Public Function Done(status As Integer, curCmd As Integer, count As Long, Optional token As Integer = &HFD) As TokenWriter
        Return Byte1(token).Short2(status).Short2(curCmd).Bytes(BitConverter.GetBytes(count))
    End Function

    Public Function ErrorToken(message As String, Optional number As Integer = 50000) As TokenWriter
        Dim body As New TokenWriter()
        ' Every error has number 50000 unless one is given, state 1 and class 16, so
        ' SqlException.Number is 50000 for a PostgreSQL failure, not the number SQL Server would
        ' give.
        body.Int4(number).Byte1(1).Byte1(16)
        body.Short2(message.Length).Bytes(Encoding.Unicode.GetBytes(message))
        body.BVarChar("callero").BVarChar("").Int4(1)
        Return Byte1(&HAA).Short2(body.Length).Bytes(body.ToArray())
    End Function

    ''' <summary>COLMETADATA and one ROW token per row of a buffered result.</summary>
    Public Function ResultSet(result As Result) As TokenWriter
        Byte1(&H81).Short2(result.Columns.Count)
        For i As Integer = 0 To result.Columns.Count - 1
            ' Every column is sent as nullable with user type 0, whether or not the PostgreSQL
            ' column allows NULL.
            Int4(0).Short2(1)
            TypeInfo(result.Kinds(i), result.Scales(i))
            BVarChar(result.Columns(i))
        Next
        For Each row As Object() In result.Rows
            Byte1(&HD1)
            For i As Integer = 0 To row.Length - 1
                Value(result.Kinds(i), result.Scales(i), row(i))
            Next
        Next
        Return Me
    End Function

    Public Function TypeInfo(kind As String, scale As Integer) As TokenWriter
        Select Case kind
            Case "int2" : Return Byte1(&H26).Byte1(2)
            Case "int4" : Return Byte1(&H26).Byte1(4)
            Case "int8" : Return Byte1(&H26).Byte1(8)
            Case "bool" : Return Byte1(&H68).Byte1(1)
            Case "float4" : Return Byte1(&H6D).Byte1(4)
            Case "float8" : Return Byte1(&H6D).Byte1(8)
            ' A numeric column is always reported with precision 38 and, from Result.Read, the
            ' largest scale seen in its rows, not the column's declared precision and scale.
            Case "numeric" : Return Byte1(&H6A).Byte1(17).Byte1(38).Byte1(scale)
            Case "datetime" : Return Byte1(&H2A).Byte1(7)
            Case "date" : Return Byte1(&H28)
            Case "uuid" : Return Byte1(&H24).Byte1(16)
            Case "bytea" : Return Byte1(&HA5).Short2(&HFFFF)
            Case Else : Return Byte1(&HE7).Short2(&HFFFF).Bytes(New Byte() {9, 4, &HD0, 0, &H34})
        End Select
    End Function

    Public Function Value(kind As String, scale As Integer, v As Object) As TokenWriter
        Dim isNull As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case kind
            Case "int2", "int4", "int8", "bool", "float4", "float8", "numeric", "datetime", "date", "uuid"
                If isNull Then Return Byte1(0)
        End Select
        Select Case kind
            Case "int2" : Return Byte1(2).Bytes(BitConverter.GetBytes(CShort(v)))
            Case "int4" : Return Byte1(4).Int4(CInt(v))
            Case "int8" : Return Byte1(8).Bytes(BitConverter.GetBytes(CLng(v)))
            Case "bool" : Return Byte1(1).Byte1(If(CBool(v), 1, 0))
            Case "float4" : Return Byte1(4).Bytes(BitConverter.GetBytes(CSng(v)))
            Case "float8" : Return Byte1(8).Bytes(BitConverter.GetBytes(CDbl(v)))
            Case "numeric"
                Dim d As Decimal = CDec(v) + New Decimal(0, 0, 0, False, CByte(scale))
                Dim bits As Integer() = Decimal.GetBits(Decimal.Round(d, scale))
                Return Byte1(17).Byte1(If(bits(3) < 0, 0, 1)).Int4(bits(0)).Int4(bits(1)).Int4(bits(2)).Int4(0)
            Case "datetime"
                Dim ticks As Long = CDate(v).Ticks
                Dim time As Byte() = BitConverter.GetBytes(ticks Mod TimeSpan.TicksPerDay)
                Dim days As Byte() = BitConverter.GetBytes(CInt(ticks \ TimeSpan.TicksPerDay))
                Return Byte1(8).Bytes(time.Take(5).ToArray()).Bytes(days.Take(3).ToArray())
            Case "date"
                Return Byte1(3).Bytes(BitConverter.GetBytes(CInt(CDate(v).Ticks \ TimeSpan.TicksPerDay)).Take(3).ToArray())
            Case "uuid" : Return Byte1(16).Bytes(CType(v, Guid).ToByteArray())
            Case Else
                If isNull Then Return Bytes(BitConverter.GetBytes(-1L))
                Dim data As Byte() = If(kind = "bytea", CType(v, Byte()), Encoding.Unicode.GetBytes(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
                Bytes(BitConverter.GetBytes(CLng(data.Length)))
                If data.Length > 0 Then Int4(data.Length).Bytes(data)
                Return Int4(0)
        End Select
    End Function
End Class

''' <summary>One result set read whole from PostgreSQL, with the TDS kind of each column.</summary>
Public Class Result
    Public Columns As New List(Of String)
    Public Kinds As New List(Of String)
    Public Scales As New List(Of Integer)
    Public Rows As New List(Of Object())

    ''' <summary>PostgreSQL's type names and the TDS kinds they go back as; others go as text.</summary>
    Private Shared ReadOnly Names As New Dictionary(Of String, String) From {
        {"smallint", "int2"}, {"integer", "int4"}, {"bigint", "int8"}, {"boolean", "bool"}, {"real", "float4"},
        {"double precision", "float8"}, {"timestamp", "datetime"}, {"date", "date"}, {"uuid", "uuid"}, {"bytea", "bytea"}}

    Public Shared Function Read(reader As NpgsqlDataReader) As Result
        Dim r As New Result()
        For i As Integer = 0 To reader.FieldCount - 1
            r.Columns.Add(reader.GetName(i))
            Dim kind As String = reader.GetDataTypeName(i)
            If kind.StartsWith("timestamp") Then kind = "timestamp"
            If kind.StartsWith("numeric") Then kind = "numeric"
            r.Kinds.Add(If(Names.ContainsKey(kind), Names(kind), kind))
            r.Scales.Add(0)
        Next
        While reader.Read()
            Dim row(reader.FieldCount - 1) As Object
            reader.GetValues(row)
            For i As Integer = 0 To row.Length - 1
                If r.Kinds(i) = "date" AndAlso Not reader.IsDBNull(i) Then row(i) = reader.GetDateTime(i)
                If r.Kinds(i) = "numeric" AndAlso TypeOf row(i) Is Decimal Then
                    r.Scales(i) = Math.Max(r.Scales(i), (Decimal.GetBits(CDec(row(i)))(3) >> 16) And &HFF)
                End If
            Next
            r.Rows.Add(row)
        End While
        Return r
    End Function
End Class

''' <summary>A request's parameter: name, whether the caller wants it back, and its value.</summary>
Public Class RpcParam
    Public Name As String
    Public IsOutput As Boolean
    Public Value As Object
End Class

''' <summary>Reads the little-endian TDS request body.</summary>
Public Class RequestReader
    Private ReadOnly data As Byte()
    Public Position As Integer

    Public Sub New(data As Byte())
        Me.data = data
        ' ALL_HEADERS comes first: its first four bytes give its whole length.
        Position = BitConverter.ToInt32(data, 0)
    End Sub

    Public ReadOnly Property More As Boolean
        Get
            ' Reading stops at a batch flag (0xFF) or no-exec flag (0xFE), so only the first RPC
            ' of a batched message is run; SQL Server runs each RPC that follows the flag.
            Return Position < data.Length AndAlso data(Position) < &HFE
        End Get
    End Property

    Public Function Take(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(data, Position, b, 0, n)
        Position += n
        Return b
    End Function

    Public Function U8() As Integer
        Position += 1
        Return data(Position - 1)
    End Function

    Public Function U16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(data, Position - 2)
    End Function

    Public Function Chars(n As Integer) As String
        Return Encoding.Unicode.GetString(Take(n * 2))
    End Function

    Public Function Rest() As String
        Return Encoding.Unicode.GetString(data, Position, data.Length - Position)
    End Function

    Private Shared ReadOnly FixedSizes As New Dictionary(Of Integer, Integer) From {
        {&H30, 1}, {&H32, 1}, {&H34, 2}, {&H38, 4}, {&H3A, 4}, {&H3B, 4}, {&H3C, 8}, {&H3D, 8}, {&H3E, 8}, {&H7A, 4}, {&H7F, 8}, {&H1F, 0}}

    ''' <summary>A parameter's TYPE_INFO and value, as a .NET value (Nothing for NULL).</summary>
    Public Function ParamValue() As Object
        Dim type As Integer = U8()
        Select Case type
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F, &H1F ' fixed length
                Return Fixed(type, Take(FixedSizes(type)))
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                U8()
                Dim n As Integer = U8()
                Return If(n = 0, Nothing, Fixed(type, Take(n)))
            Case &H6A, &H6C
                U8() : U8()
                Dim scale As Integer = U8()
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Dim positive As Boolean = U8() = 1
                Dim m As Byte() = Take(n - 1)
                Dim magnitude As New Numerics.BigInteger(m.Concat(New Byte() {0}).ToArray())
                Dim d As Decimal = CDec(magnitude) / CDec(Math.Pow(10, scale))
                Return If(positive, d, -d)
            Case &H28
                Dim n As Integer = U8()
                Return If(n = 0, Nothing, New DateTime(ThreeBytes(Take(3)) * TimeSpan.TicksPerDay))
            Case &H29, &H2A, &H2B
                Dim scale As Integer = U8()
                Dim n As Integer = U8()
                If n = 0 Then Return Nothing
                Dim timeLength As Integer = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim timeBytes As Byte() = Take(timeLength).Concat(New Byte(7) {}).Take(8).ToArray()
                Dim time As Long = BitConverter.ToInt64(timeBytes, 0) * CLng(Math.Pow(10, 7 - scale))
                If type = &H29 Then Return New TimeSpan(time)
                Dim value As New DateTime(ThreeBytes(Take(3)) * TimeSpan.TicksPerDay + time)
                If type = &H2B Then Return New DateTimeOffset(value.AddMinutes(BitConverter.ToInt16(Take(2), 0)), TimeSpan.Zero)
                Return value
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim maxLength As Integer = U16()
                If type = &HA7 OrElse type = &HAF OrElse type = &HE7 OrElse type = &HEF Then Take(5)
                Dim bytes As Byte()
                If maxLength = &HFFFF Then
                    Dim total As Long = BitConverter.ToInt64(Take(8), 0)
                    If total = -1 Then Return Nothing
                    Dim ms As New MemoryStream()
                    Dim chunk As Integer = BitConverter.ToInt32(Take(4), 0)
                    While chunk > 0
                        ms.Write(Take(chunk), 0, chunk)
                        chunk = BitConverter.ToInt32(Take(4), 0)
                    End While
                    bytes = ms.ToArray()
                Else
                    Dim n As Integer = U16()
                    If n = &HFFFF Then Return Nothing
                    bytes = Take(n)
                End If
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(bytes)
                If type = &HA7 OrElse type = &HAF Then Return Encoding.Latin1.GetString(bytes)
                Return bytes
            Case Else
                ' Table-valued, XML, sql_variant and other types not listed here raise an error,
                ' where SQL Server accepts them.
                Throw New NotSupportedException("TDS parameter type " & type)
        End Select
    End Function

    Private Shared Function ThreeBytes(b As Byte()) As Long
        Return b(0) Or (CLng(b(1)) << 8) Or (CLng(b(2)) << 16)
    End Function

    Private Shared Function Fixed(type As Integer, b As Byte()) As Object
        Select Case type
            Case &H1F : Return Nothing
            Case &H30 : Return CInt(b(0))
            Case &H32 : Return b(0) <> 0
            Case &H68 : Return b(0) <> 0
            Case &H34 : Return BitConverter.ToInt16(b, 0)
            Case &H38 : Return BitConverter.ToInt32(b, 0)
            Case &H7F : Return BitConverter.ToInt64(b, 0)
            Case &H26
                Select Case b.Length
                    Case 1 : Return CInt(b(0))
                    Case 2 : Return BitConverter.ToInt16(b, 0)
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H3B : Return BitConverter.ToSingle(b, 0)
            Case &H3E : Return BitConverter.ToDouble(b, 0)
            Case &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H3C, &H7A, &H6E
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H24 : Return New Guid(b)
            Case Else ' DATETIME and SMALLDATETIME
                If b.Length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(BitConverter.ToUInt32(b, 4) * 10 / 3)
        End Select
    End Function
End Class

''' <summary>Runs one request against PostgreSQL and writes its reply.</summary>
Public Class Batch
    Private Const DoneMore As Integer = 1, DoneError As Integer = 2, DoneCount As Integer = &H10
    Private ReadOnly pg As NpgsqlConnection
    Private ReadOnly w As New TokenWriter()

    Public Sub New(pg As NpgsqlConnection)
        Me.pg = pg
    End Sub

    Public Function RunText(message As Byte()) As Byte()
        Dim r As New RequestReader(message)
        Return Guarded(Sub(tx) Statements(r.Rest(), New List(Of RpcParam), &HFD, tx), &HFD)
    End Function

    Public Function RunRpc(message As Byte()) As Byte()
        Dim r As New RequestReader(message)
        Dim nameLength As Integer = r.U16()
        Dim name As String = If(nameLength = &HFFFF, If(r.U16() = 10, "sp_executesql", "?"), r.Chars(nameLength))
        r.U16()
        Dim params As New List(Of RpcParam)
        While r.More
            Dim p As New RpcParam()
            p.Name = r.Chars(r.U8()).TrimStart("@"c)
            p.IsOutput = (r.U8() And 1) = 1
            p.Value = r.ParamValue()
            params.Add(p)
        End While
        Return Guarded(Sub(tx)
                           If name.ToLowerInvariant().EndsWith("sp_executesql") Then
                               ' The second parameter, the declaration list, is skipped: parameter
                               ' types come from PostgreSQL's reading of the text, not from the
                               ' declarations as in SQL Server.
                               Statements(CStr(params(0).Value), params.Skip(2).ToList(), &HFF, tx)
                               ' sp_executesql always returns status 0 here.
                               w.Byte1(&H79).Int4(0)
                           Else
                               CallFunction(name, params, tx)
                           End If
                       End Sub, &HFE)
    End Function

    ''' <summary>Runs the work in a transaction; a PostgreSQL error becomes a TDS error.</summary>
    Private Function Guarded(work As Action(Of NpgsqlTransaction), doneToken As Integer) As Byte()
        Try
            ' The whole request runs in one PostgreSQL transaction, so a failing statement undoes
            ' the earlier statements of the same batch, unlike SQL Server's autocommit, which
            ' keeps them.
            Using tx As NpgsqlTransaction = pg.BeginTransaction()
                work(tx)
                tx.Commit()
            End Using
            w.Done(0, 0, 0, doneToken)
        Catch ex As Exception
            Dim pgError = TryCast(ex, PostgresException)
            ' On error the result sets already built in w are dropped and only the error goes
            ' back, whereas SQL Server sends earlier results before the error.
            Dim failed As New TokenWriter()
            failed.ErrorToken(If(pgError Is Nothing, ex.Message, pgError.MessageText))
            failed.Done(DoneError, 0, 0, doneToken)
            Return failed.ToArray()
        End Try
        Return w.ToArray()
    End Function

    Private Function Command(sql As String, params As List(Of RpcParam), tx As NpgsqlTransaction) As NpgsqlCommand
        Dim cmd As New NpgsqlCommand(sql, pg, tx)
        For Each p As RpcParam In params
            cmd.Parameters.Add(New NpgsqlParameter(p.Name, NpgsqlDbType.Unknown) With {.Value = AsText(p.Value)})
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Values go to PostgreSQL as untyped text, so that it converts them to the type the function or
    ''' column takes, as SQL Server converts a caller's value.
    ''' </summary>
    Private Shared Function AsText(v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fffffff", Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Byte() Then Return "\x" & Convert.ToHexString(CType(v, Byte()))
        Return Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Text with T-SQL's bracketed names; every result set and the row count go back.</summary>
    Private Sub Statements(sql As String, params As List(Of RpcParam), doneToken As Integer, tx As NpgsqlTransaction)
        ' Only brackets around word characters are removed; other T-SQL, such as TOP or GETDATE(),
        ' reaches PostgreSQL unchanged and fails there.
        sql = Regex.Replace(sql, "\[(\w+)\]", "$1")
        Using cmd As NpgsqlCommand = Command(sql, params, tx)
            Dim affected As Integer
            Using reader As NpgsqlDataReader = cmd.ExecuteReader()
                Do
                    If reader.FieldCount > 0 Then
                        Dim result As Result = Result.Read(reader)
                        w.ResultSet(result).Done(DoneMore Or DoneCount, &HC1, result.Rows.Count, doneToken)
                    End If
                Loop While reader.NextResult()
                affected = reader.RecordsAffected
            End Using
            If affected >= 0 Then w.Done(DoneMore Or DoneCount, &HC3, affected, doneToken)
        End Using
    End Sub

    ''' <summary>
    ''' A procedure is the PostgreSQL function of the same name, called with named arguments. A
    ''' refcursor column is read as a result set; a row that carries the output parameters or a
    ''' return_value column gives those back; any other result is a result set.
    ''' </summary>
    Private Sub CallFunction(name As String, params As List(Of RpcParam), tx As NpgsqlTransaction)
        name = name.Replace("[", "").Replace("]", "")
        If Not Regex.IsMatch(name, "^\w+(\.\w+)?$") Then Throw New ArgumentException("Could not find stored procedure '" & name & "'.")
        For Each p As RpcParam In params
            If Not Regex.IsMatch(p.Name, "^\w+$") Then Throw New ArgumentException("Bad parameter name '" & p.Name & "'.")
        Next
        Dim sql As String = "SELECT * FROM " & name & "(" & String.Join(", ", params.Select(Function(p) p.Name & " => @" & p.Name)) & ")"
        Dim result As Result
        Using cmd As NpgsqlCommand = Command(sql, params, tx), reader As NpgsqlDataReader = cmd.ExecuteReader()
            result = Result.Read(reader)
        End Using
        Dim status As Integer = 0
        Dim outputs As New List(Of Integer)
        Dim wanted As List(Of String) = params.Where(Function(p) p.IsOutput).Select(Function(p) p.Name.ToLowerInvariant()).ToList()
        Dim asOutputs As Boolean = result.Kinds.Contains("refcursor") OrElse result.Columns.Any(Function(c) c.ToLowerInvariant() = "return_value" OrElse wanted.Contains(c.ToLowerInvariant()))
        If result.Kinds.Count = 1 AndAlso result.Kinds(0) = "void" Then
        ElseIf Not asOutputs Then
            w.ResultSet(result).Done(DoneMore Or DoneCount, &HC1, result.Rows.Count, &HFF)
        ElseIf result.Rows.Count > 0 Then
            Dim row As Object() = result.Rows(0)
            For i As Integer = 0 To row.Length - 1
                If result.Kinds(i) = "refcursor" AndAlso Not TypeOf row(i) Is DBNull Then
                    Statements("FETCH ALL FROM """ & CStr(row(i)).Replace("""", """""") & """", New List(Of RpcParam), &HFF, tx)
                ElseIf result.Columns(i).ToLowerInvariant() = "return_value" Then
                    If Not TypeOf row(i) Is DBNull Then status = CInt(row(i))
                ElseIf wanted.Contains(result.Columns(i).ToLowerInvariant()) Then
                    outputs.Add(i)
                End If
            Next
        End If
        w.Byte1(&H79).Int4(status)
        For Each i As Integer In outputs
            Dim body As New TokenWriter()
            body.Short2(i).BVarChar("@" & params.First(Function(p) p.Name.ToLowerInvariant() = result.Columns(i).ToLowerInvariant()).Name)
            body.Byte1(1).Int4(0).Short2(1).TypeInfo(result.Kinds(i), result.Scales(i)).Value(result.Kinds(i), result.Scales(i), result.Rows(0)(i))
            w.Byte1(&HAC).Bytes(body.ToArray())
        Next
    End Sub
End Class
