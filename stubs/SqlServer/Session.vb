' Stand-in for SQL Server (not the real server): one client connection speaking TDS 7.4 ([MS-TDS]) over TLS.
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' During the TLS handshake the records travel inside TDS PRELOGIN packets (type 0x12); afterwards the
''' TLS records go straight over TCP.
''' </summary>
Friend Class PreloginTlsStream
    Inherits Stream
    Private ReadOnly inner As Stream
    Public Passthrough As Boolean
    Private buf As Byte() = {}, pos As Integer

    Public Sub New(inner As Stream)
        Me.inner = inner
    End Sub

    Public Overrides Function Read(buffer() As Byte, offset As Integer, count As Integer) As Integer
        If pos >= buf.Length Then
            If Passthrough Then Return inner.Read(buffer, offset, count)
            Dim h = Session.ReadExact(inner, 8)
            If h Is Nothing Then Return 0
            buf = Session.ReadExact(inner, (CInt(h(2)) << 8 Or h(3)) - 8) : pos = 0
            If buf Is Nothing Then buf = {} : Return 0
        End If
        Dim n = Math.Min(count, buf.Length - pos)
        Array.Copy(buf, pos, buffer, offset, n) : pos += n
        Return n
    End Function

    Public Overrides Sub Write(buffer() As Byte, offset As Integer, count As Integer)
        If Passthrough Then inner.Write(buffer, offset, count) : Return
        Dim done = 0
        Do
            Dim n = Math.Min(4096 - 8, count - done)
            Dim last = done + n >= count
            inner.Write({&H12, If(last, CByte(1), CByte(0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, 0, 0}, 0, 8)
            inner.Write(buffer, offset + done, n) : done += n
            If last Then Exit Do
        Loop
        inner.Flush()
    End Sub

    Public Overrides Sub Flush()
        inner.Flush()
    End Sub
    Public Overrides ReadOnly Property CanRead As Boolean = True
    Public Overrides ReadOnly Property CanSeek As Boolean = False
    Public Overrides ReadOnly Property CanWrite As Boolean = True
    Public Overrides ReadOnly Property Length As Long
        Get
            Throw New NotSupportedException()
        End Get
    End Property
    Public Overrides Property Position As Long
        Get
            Throw New NotSupportedException()
        End Get
        Set(value As Long)
            Throw New NotSupportedException()
        End Set
    End Property
    Public Overrides Function Seek(offset As Long, origin As SeekOrigin) As Long
        Throw New NotSupportedException()
    End Function
    Public Overrides Sub SetLength(value As Long)
        Throw New NotSupportedException()
    End Sub
End Class

Friend Class RpcParam
    Public Name As String, Value As Object, IsString As Boolean
End Class

Friend Class Session
    Public Shared ReadOnly All As New System.Collections.Concurrent.ConcurrentDictionary(Of Integer, Session)
    Private Shared lastSpid As Integer = 50, lastTran As Long
    Private Const DONE_MORE As UShort = 1, DONE_ERROR As UShort = 2, DONE_COUNT As UShort = &H10
    Public ReadOnly Spid As Integer
    Private ReadOnly client As TcpClient
    Private io As Stream
    Private packetSize As Integer = 4096
    Public CurrentDb As String
    Private user As String
    Private db As SqliteDb
    Private tranCount As Integer, tranId As Byte() = New Byte(7) {}
    Private noCount As Boolean, shutDown As Boolean
    Private resp As MemoryStream, w As BinaryWriter, lastDone As Long = -1

    Public Sub New(client As TcpClient)
        Me.client = client
        Spid = Threading.Interlocked.Increment(lastSpid)
        All(Spid) = Me
    End Sub

    Public Shared Function ReadExact(s As Stream, n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim r = s.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    Public Sub Kill()
        Try
            client.LingerState = New LingerOption(True, 0) ' a reset, which the client's pool sees as a dead connection
            client.Close()
        Catch
        End Try
    End Sub

    Public Sub Run()
        Try
            Dim net = client.GetStream()
            io = net
            Dim status As Byte, type As Byte
            Dim pre = ReadMessage(type, status)
            If pre Is Nothing OrElse type <> &H12 Then Return
            PreloginReply(pre)
            Dim wrap As New PreloginTlsStream(net)
            Dim ssl As New SslStream(wrap, True)
            ' Only TLS 1.2 is offered here, while SQL Server negotiates any protocol its host
            ' enables, so a client that cannot speak TLS 1.2 fails in AuthenticateAsServer.
            ssl.AuthenticateAsServer(Program.Certificate, False, SslProtocols.Tls12, False)
            wrap.Passthrough = True
            io = ssl
            Dim login = ReadMessage(type, status)
            If login Is Nothing OrElse type <> &H10 OrElse Not DoLogin(login) Then Return
            Do
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                If (status And &H18) <> 0 Then ResetSession()
                StartResponse()
                Select Case type
                    Case 1 : RunBatch(Encoding.Unicode.GetString(msg, HeadersEnd(msg), msg.Length - HeadersEnd(msg)), Nothing, Nothing, False)
                    Case 3 : HandleRpc(msg)
                    Case 14 : HandleTransactionRequest(msg)
                    Case 6 : Done(&HFD, &H20, 0, 0)
                    Case Else
                        ErrorToken(50000, $"TDS message type {type} is not supported by the SQL Server stand-in.", 16)
                        Done(&HFD, DONE_ERROR, 0, 0)
                End Select
                SendResponse()
            Loop Until shutDown
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is SocketException OrElse TypeOf ex Is AuthenticationException OrElse TypeOf ex Is AggregateException
            Console.WriteLine($"[{Spid}] connection ended: {ex.Message}")
        Catch ex As Exception
            Console.WriteLine($"[{Spid}] {ex}")
        Finally
            If db IsNot Nothing Then db.Dispose()
            Dim me2 As Session = Nothing
            All.TryRemove(Spid, me2)
            client.Close()
        End Try
    End Sub

    ' ---------- packets ----------

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream, first = True
        Do
            Dim h = ReadExact(io, 8)
            If h Is Nothing Then Return Nothing
            Dim body = ReadExact(io, (CInt(h(2)) << 8 Or h(3)) - 8)
            If body Is Nothing Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            ms.Write(body, 0, body.Length)
            If (h(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Sub Send(type As Byte, payload As Byte())
        Dim max = packetSize - 8, off = 0, id As Byte = 1, ms As New MemoryStream
        Do
            Dim n = Math.Min(max, payload.Length - off)
            Dim last = off + n >= payload.Length
            ms.Write({type, If(last, CByte(1), CByte(0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), CByte(Spid >> 8), CByte(Spid And &HFF), id, 0}, 0, 8)
            ms.Write(payload, off, n)
            off += n : id = CByte((id + 1) And &HFF)
            If last Then Exit Do
        Loop
        io.Write(ms.ToArray(), 0, CInt(ms.Length))
        io.Flush()
    End Sub

    Private Sub StartResponse()
        resp = New MemoryStream : w = New BinaryWriter(resp, Encoding.Unicode) : lastDone = -1
    End Sub

    Private Sub SendResponse()
        If lastDone >= 0 Then ' the final DONE has no DONE_MORE
            Dim b = resp.GetBuffer()
            b(CInt(lastDone) + 1) = CByte(b(CInt(lastDone) + 1) And Not DONE_MORE)
        End If
        Send(4, resp.ToArray())
    End Sub

    Private Sub PreloginReply(pre As Byte())
        Dim enc As Byte = 3 ' ENCRYPT_REQ: the whole session runs over TLS
        Dim i = 0
        While i < pre.Length AndAlso pre(i) <> &HFF
            If pre(i) = 1 AndAlso pre((CInt(pre(i + 1)) << 8) Or pre(i + 2)) = 1 Then enc = 1
            i += 5
        End While
        Dim data As Byte() = {&H10, 0, &H3, &HE8, 0, 0, enc, 0, 0}
        Dim ms As New MemoryStream
        Dim opts = {(0, 6), (1, 1), (2, 1), (4, 1)}
        Dim off = opts.Length * 5 + 1, dataOff = 0
        For Each o In opts
            ms.Write({CByte(o.Item1), CByte(off >> 8), CByte(off And &HFF), 0, CByte(o.Item2)}, 0, 5)
            off += o.Item2
        Next
        ms.WriteByte(&HFF)
        ms.Write(data, 0, data.Length)
        Send(4, ms.ToArray())
    End Sub

    ' ---------- tokens ----------

    Private Sub ErrorToken(number As Integer, message As String, klass As Byte, Optional token As Byte = &HAA, Optional state As Byte = 1)
        Dim ms As New MemoryStream, bw As New BinaryWriter(ms)
        bw.Write(number) : bw.Write(state) : bw.Write(klass)
        WriteUsVarchar(bw, message) : WriteBVarchar(bw, Environment.MachineName) : WriteBVarchar(bw, "") : bw.Write(1)
        w.Write(token) : w.Write(CUShort(ms.Length)) : w.Write(ms.ToArray())
    End Sub

    Private Sub EnvChange(type As Byte, newV As Byte(), oldV As Byte(), Optional isText As Boolean = False)
        w.Write(CByte(&HE3)) : w.Write(CUShort(3 + newV.Length + oldV.Length)) : w.Write(type)
        w.Write(CByte(If(isText, newV.Length \ 2, newV.Length))) : w.Write(newV)
        w.Write(CByte(If(isText, oldV.Length \ 2, oldV.Length))) : w.Write(oldV)
    End Sub

    Private Sub EnvText(type As Byte, newV As String, oldV As String)
        EnvChange(type, Encoding.Unicode.GetBytes(newV), Encoding.Unicode.GetBytes(oldV), True)
    End Sub

    Private Sub Done(token As Byte, status As UShort, curCmd As UShort, count As Long)
        lastDone = resp.Position
        w.Write(token) : w.Write(status) : w.Write(curCmd) : w.Write(count)
    End Sub

    ' ---------- login ----------

    Private Function LoginString(b As Byte(), at As Integer) As String
        Dim ib = BitConverter.ToUInt16(b, at), cch = BitConverter.ToUInt16(b, at + 2)
        Return Encoding.Unicode.GetString(b, ib, cch * 2)
    End Function

    Private Function DoLogin(b As Byte()) As Boolean
        StartResponse()
        Dim size = BitConverter.ToInt32(b, 8)
        ' Only SQL Server authentication is read here: a login with integrated security has no
        ' user name at this offset and fails with 18456, where SQL Server would accept Windows
        ' authentication.
        user = LoginString(b, 40)
        Dim pw = BitConverter.ToUInt16(b, 44), pwLen = BitConverter.ToUInt16(b, 46) * 2
        Dim pwBytes(pwLen - 1) As Byte
        For i = 0 To pwLen - 1
            Dim x = b(pw + i) Xor &HA5
            pwBytes(i) = CByte(((x << 4) And &HF0) Or (x >> 4))
        Next
        Dim password = Encoding.Unicode.GetString(pwBytes)
        Dim dbName = LoginString(b, 68)
        If dbName = "" Then dbName = "master"
        Dim ok = False
        If Not user.Equals(Program.LoginUser, StringComparison.OrdinalIgnoreCase) OrElse password <> Program.LoginPassword Then
            ErrorToken(18456, $"Login failed for user '{user}'.", 14)
        ElseIf Not Catalog.Exists(dbName) Then
            ErrorToken(4060, $"Cannot open database ""{dbName}"" requested by the login. The login failed.", 11)
            ErrorToken(18456, $"Login failed for user '{user}'.", 14)
        Else
            Try
                db = Catalog.Open(dbName)
                ok = True
            Catch ex As SqlError
                ErrorToken(ex.Number, ex.Message, ex.Klass)
                ErrorToken(18456, $"Login failed for user '{user}'.", 14)
            End Try
        End If
        If Not ok Then
            Console.WriteLine($"[{Spid}] login refused: user '{user}', database '{dbName}'")
            Done(&HFD, DONE_ERROR, 0, 0) : SendResponse()
            Return False
        End If
        CurrentDb = dbName
        EnvText(1, dbName, "master")
        ErrorToken(5701, $"Changed database context to '{dbName}'.", 0, &HAB, 2)
        EnvChange(7, TdsType.Collation, {})
        EnvText(2, "us_english", "")
        ErrorToken(5703, "Changed language setting to us_english.", 0, &HAB)
        Dim ack As New MemoryStream, aw As New BinaryWriter(ack)
        ' The LOGINACK always claims TDS 7.4 and one fixed server version, whatever version the
        ' client's LOGIN7 asked for; SQL Server answers with the version it settled on.
        aw.Write(CByte(1)) : aw.Write(New Byte() {&H74, 0, 0, 4})
        WriteBVarchar(aw, "Microsoft SQL Server") : aw.Write(New Byte() {&H10, 0, &H3, &HE8})
        w.Write(CByte(&HAD)) : w.Write(CUShort(ack.Length)) : w.Write(ack.ToArray())
        If size >= 512 AndAlso size <= 32767 Then EnvText(4, size.ToString(), packetSize.ToString())
        Done(&HFD, 0, 0, 0)
        SendResponse()
        If size >= 512 AndAlso size <= 32767 Then packetSize = size
        Console.WriteLine($"[{Spid}] login '{user}' to '{dbName}'")
        Return True
    End Function

    ''' <summary>
    ''' For status 0x10 (reset, skip transaction) SQL Server keeps an open transaction and also
    ''' restores the login's database, SET options and temporary objects; here both reset bits roll
    ''' back and clear only the transaction count and NOCOUNT, and CurrentDb stays as it was.
    ''' </summary>
    Private Sub ResetSession()
        If db IsNot Nothing AndAlso db.InTransaction Then db.Exec("ROLLBACK")
        tranCount = 0 : noCount = False
    End Sub

    ' ---------- requests ----------

    Private Shared Function HeadersEnd(b As Byte()) As Integer
        Return If(b.Length >= 4, BitConverter.ToInt32(b, 0), 0)
    End Function

    Private Sub HandleTransactionRequest(b As Byte())
        Dim p = HeadersEnd(b)
        Dim req = BitConverter.ToUInt16(b, p) : p += 2
        Try
            Select Case req
                Case 5 : BeginTran()
                Case 7, 8
                    Dim nameLen = b(p), name = Encoding.Unicode.GetString(b, p + 1, nameLen * 2)
                    p += 1 + nameLen * 2
                    Dim flags = If(p < b.Length, b(p), CByte(0))
                    If req = 7 Then
                        tranCount = Math.Min(tranCount, 1) : CommitTran()
                    Else
                        ' The savepoint name read above is ignored, so a rollback always undoes
                        ' the whole transaction, where SQL Server would roll back only to the
                        ' named savepoint; save requests (9) end in error 50000.
                        RollbackTran()
                    End If
                    If (flags And 1) = 1 Then BeginTran()
                Case Else
                    Throw New SqlError(50000, $"Transaction manager request {req} is not supported by the SQL Server stand-in.")
            End Select
            Done(&HFD, 0, 0, 0)
        Catch ex As SqlError
            ErrorToken(ex.Number, ex.Message, ex.Klass)
            Done(&HFD, DONE_ERROR, 0, 0)
        End Try
    End Sub

    Private Sub BeginTran()
        If tranCount = 0 Then
            ' BEGIN IMMEDIATE takes SQLite's write lock at once, so while this transaction is open
            ' another session's write or BEGIN waits or fails; SQL Server locks only what each
            ' statement touches.
            db.Exec("BEGIN IMMEDIATE")
            tranId = BitConverter.GetBytes(Threading.Interlocked.Increment(lastTran))
            EnvChange(8, tranId, {})
        End If
        tranCount += 1
    End Sub

    Private Sub CommitTran()
        If tranCount = 0 Then Throw New SqlError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount -= 1
        If tranCount = 0 Then
            If db.InTransaction Then db.Exec("COMMIT")
            EnvChange(9, {}, tranId)
        End If
    End Sub

    Private Sub RollbackTran()
        If tranCount = 0 Then Throw New SqlError(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        If db.InTransaction Then db.Exec("ROLLBACK")
        tranCount = 0
        EnvChange(10, {}, tranId)
    End Sub

    Private Sub HandleRpc(b As Byte())
        Dim p = HeadersEnd(b)
        Dim nameLen = BitConverter.ToUInt16(b, p) : p += 2
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id = BitConverter.ToUInt16(b, p) : p += 2
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = Encoding.Unicode.GetString(b, p, nameLen * 2) : p += nameLen * 2
        End If
        p += 2 ' option flags
        Dim list As New List(Of RpcParam)
        Try
            While p < b.Length AndAlso b(p) <> &HFF AndAlso b(p) <> &H80 AndAlso b(p) <> &HFE
                Dim n = b(p), rp As New RpcParam With {.Name = Encoding.Unicode.GetString(b, p + 1, n * 2)}
                p += 1 + n * 2
                Dim status = b(p) : p += 1
                rp.Value = ReadValue(b, p, rp.IsString)
                If (status And 2) = 0 OrElse list.Count < 2 Then list.Add(rp) ' a value Nothing comes as "default": not supplied

            End While
            ' Only sp_executesql is served, by name or by procedure id 10; any other procedure,
            ' including id-numbered ones such as sp_prepare (named "#11" here), fails with 2812.
            If Not proc.EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError(2812, $"Could not find stored procedure '{proc}'.")
            End If
            If list.Count = 0 OrElse Not TypeOf list(0).Value Is String Then Throw New SqlError(214, "Procedure expects parameter '@statement' of type 'ntext/nchar/nvarchar'.")
        Catch ex As SqlError
            ErrorToken(ex.Number, ex.Message, ex.Klass)
            Done(&HFE, DONE_ERROR, 0, 0)
            Return
        End Try
        Dim values As New Dictionary(Of String, RpcParam)(StringComparer.OrdinalIgnoreCase)
        For Each rp In list.Skip(2)
            values(rp.Name) = rp
        Next
        RunBatch(CStr(list(0).Value), values, If(list.Count > 1, CStr(list(1).Value), Nothing), True)
    End Sub

    Private Shared Function Slice(b As Byte(), at As Integer, n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(b, at, r, 0, n)
        Return r
    End Function

    ''' <summary>Reads one TYPE_INFO and value of an RPC parameter.</summary>
    Private Function ReadValue(b As Byte(), ByRef p As Integer, ByRef isString As Boolean) As Object
        Dim type = b(p) : p += 1
        Dim le = Function(at As Integer, n As Integer) As Long
                     Dim v As Long = 0
                     For k = n - 1 To 0 Step -1 : v = (v << 8) Or b(at + k) : Next
                     Return v
                 End Function
        Select Case type
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H6A, &H6C, &H28, &H29, &H2A, &H2B
                Dim prec As Byte = 0, scale As Byte = 0
                Select Case type
                    Case &H6A, &H6C : prec = b(p + 1) : scale = b(p + 2) : p += 3
                    Case &H29, &H2A, &H2B : scale = b(p) : p += 1
                    Case &H28
                    Case Else : p += 1 ' max length
                End Select
                Dim n = b(p) : p += 1
                Dim at = p : p += n
                If n = 0 Then Return Nothing
                Select Case type
                    Case &H26 : Return If(n = 1, CLng(b(at)), If(n = 2, CLng(BitConverter.ToInt16(b, at)), If(n = 4, CLng(BitConverter.ToInt32(b, at)), BitConverter.ToInt64(b, at))))
                    Case &H68 : Return b(at) <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, at)), BitConverter.ToDouble(b, at))
                    Case &H6E : Return If(n = 4, BitConverter.ToInt32(b, at), (CLng(BitConverter.ToInt32(b, at)) << 32) Or BitConverter.ToUInt32(b, at + 4)) / 10000D
                    Case &H6F
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, at)).AddMinutes(BitConverter.ToUInt16(b, at + 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, at + 4) / 0.3))
                    Case &H24 : Return New Guid(Slice(b, at, 16))
                    Case &H6A, &H6C
                        Dim bits(3) As Integer
                        ' Only the low 96 bits of the mantissa reach the Decimal, so values of
                        ' decimal(38) beyond System.Decimal's range lose their top bits here.
                        For k = 0 To Math.Min(3, (n - 1) \ 4 - 1) : bits(k) = BitConverter.ToInt32(b, at + 1 + k * 4) : Next
                        Return New Decimal(bits(0), bits(1), bits(2), b(at) = 0, scale)
                    Case &H28 : Return DateTime.MinValue.AddDays(le(at, 3))
                    Case Else
                        Dim tl = n - If(type = &H29, 0, 3) - If(type = &H2B, 2, 0)
                        Dim ticks = le(at, tl) * CLng(Math.Pow(10, 7 - scale))
                        If type = &H29 Then Return New TimeSpan(ticks)
                        Dim d = DateTime.MinValue.AddDays(le(at + tl, 3)).AddTicks(ticks)
                        ' The offset is dropped and the value becomes this machine's local time,
                        ' whereas SQL Server keeps datetimeoffset with its offset.
                        If type = &H2B Then d = New DateTimeOffset(d, TimeSpan.Zero).ToLocalTime().DateTime
                        Return d
                End Select
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLen = BitConverter.ToUInt16(b, p) : p += 2
                Dim isText = type <> &HA5 AndAlso type <> &HAD
                If isText Then p += 5 : isString = True
                Dim data As Byte()
                If maxLen = &HFFFF Then
                    Dim total = BitConverter.ToUInt64(b, p) : p += 8
                    If total = ULong.MaxValue Then Return Nothing
                    Dim ms As New MemoryStream
                    Do
                        Dim c = BitConverter.ToInt32(b, p) : p += 4
                        If c = 0 Then Exit Do
                        ms.Write(b, p, c) : p += c
                    Loop
                    data = ms.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(b, p) : p += 2
                    If n = &HFFFF Then Return Nothing
                    data = Slice(b, p, n) : p += n
                End If
                If Not isText Then Return data
                ' varchar, char and text are decoded as Windows-1252 whatever code page the
                ' skipped five collation bytes name; SQL Server uses the collation's code page.
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(data), Encoding.GetEncoding(1252).GetString(data))
            Case &H63, &H23, &H22 ' ntext, text, image: 4-byte lengths
                p += 4
                If type <> &H22 Then p += 5 : isString = True
                Dim n = BitConverter.ToInt32(b, p) : p += 4
                If n < 0 Then Return Nothing
                Dim data = Slice(b, p, n) : p += n
                Return If(type = &H63, Encoding.Unicode.GetString(data), If(type = &H23, CObj(Encoding.GetEncoding(1252).GetString(data)), data))
            Case &H30 : p += 1 : Return CLng(b(p - 1))
            Case &H32 : p += 1 : Return b(p - 1) <> 0
            Case &H34 : p += 2 : Return CLng(BitConverter.ToInt16(b, p - 2))
            Case &H38 : p += 4 : Return CLng(BitConverter.ToInt32(b, p - 4))
            Case &H7F : p += 8 : Return BitConverter.ToInt64(b, p - 8)
            Case &H3E : p += 8 : Return BitConverter.ToDouble(b, p - 8)
            Case &H1F : Return Nothing
        End Select
        ' Types not handled above, such as xml, sql_variant and table-valued parameters, end here,
        ' though SQL Server accepts them.
        Throw New SqlError(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter type 0x{type:X2} is not supported by the SQL Server stand-in.")
    End Function

    ' ---------- statements ----------

    Private Sub RunBatch(text As String, values As Dictionary(Of String, RpcParam), decl As String, isRpc As Boolean)
        Dim doneTok As Byte = If(isRpc, CByte(&HFF), CByte(&HFD))
        Dim ctx As New TranslateContext
        Try
            If decl IsNot Nothing Then ' sp_executesql's parameter list: every declared parameter needs a value
                Dim dt = TSql.Tokenize(decl)
                For i = 0 To dt.Count - 2
                    If dt(i).Kind <> TK.Param Then Continue For
                    If dt(i + 1).Kind = TK.Word AndAlso System.Text.RegularExpressions.Regex.IsMatch(dt(i + 1).Text, "char|text|xml", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then ctx.StringParams.Add(dt(i).Text)
                    If Not values.ContainsKey(dt(i).Text) Then
                        Throw New SqlError(8178, $"The parameterized query '({decl}){Left(text, 100)}' expects the parameter '{dt(i).Text}', which was not supplied.")
                    End If
                Next
            End If
            If values IsNot Nothing Then
                For Each v In values.Values.Where(Function(x) x.IsString) : ctx.StringParams.Add(v.Name) : Next
            End If
            For Each stmt In TSql.Split(TSql.Tokenize(text))
                Statement(stmt, values, ctx, doneTok)
            Next
            If isRpc Then
                w.Write(CByte(&H79)) : w.Write(0)
                Done(&HFE, 0, 0, 0)
            ElseIf lastDone < 0 Then
                Done(&HFD, 0, 0, 0)
            End If
        Catch ex As Exception
            Dim se = TryCast(ex, SqlError)
            If se Is Nothing Then se = New SqlError(50000, ex.Message) : Console.WriteLine($"[{Spid}] {ex}")
            ErrorToken(se.Number, se.Message, se.Klass)
            Done(If(isRpc, CByte(&HFE), CByte(&HFD)), DONE_ERROR, 0, 0)
        End Try
    End Sub

    Private Function NameAt(stmt As List(Of Tok), i As Integer) As String
        If i >= stmt.Count OrElse Not stmt(i).IsName Then Throw New SqlError(102, "Incorrect syntax near the end of the statement.", 15)
        Return stmt(i).Text
    End Function

    Private Sub Statement(stmt As List(Of Tok), values As Dictionary(Of String, RpcParam), ctx As TranslateContext, doneTok As Byte)
        Dim s1 = If(stmt.Count > 1, stmt(1), New Tok(TK.Op, ""))
        Select Case stmt(0).Text.ToUpperInvariant()
            Case "CREATE", "ALTER", "DROP"
                If Not s1.IsWord("DATABASE") Then Exit Select
                If stmt(0).IsWord("CREATE") Then
                    Catalog.Create(NameAt(stmt, 2)) ' COLLATE, ON PRIMARY (...) LOG ON (...), FOR ATTACH: the file lives in the data folder
                ElseIf stmt(0).IsWord("ALTER") Then
                    Dim name = NameAt(stmt, 2)
                    If Not Catalog.Exists(name) Then Throw New SqlError(5011, $"User does not have permission to alter database '{name}', the database does not exist, or the database is not in a state that allows access checks.", 14)
                    ' Other sessions are only cut off: no SINGLE_USER state is kept, so new
                    ' connections still get in, and any other ALTER DATABASE option is accepted
                    ' and ignored.
                    If stmt.Any(Function(t) t.IsWord("SINGLE_USER")) AndAlso stmt.Any(Function(t) t.IsWord("ROLLBACK")) Then KillOthers(name)
                Else
                    Dim i = 2
                    If stmt.Count > 3 AndAlso stmt(2).IsWord("IF") AndAlso stmt(3).IsWord("EXISTS") Then i = 4
                    Do
                        Dim name = NameAt(stmt, i)
                        If Not (i = 4 AndAlso Not Catalog.Exists(name)) Then
                            If name.Equals(CurrentDb, StringComparison.OrdinalIgnoreCase) OrElse All.Values.Any(Function(s) s IsNot Me AndAlso name.Equals(s.CurrentDb, StringComparison.OrdinalIgnoreCase)) Then
                                Throw New SqlError(3702, $"Cannot drop database ""{name}"" because it is currently in use.")
                            End If
                            Catalog.Drop(name)
                        End If
                        i += 2
                    Loop While i - 1 < stmt.Count AndAlso stmt(i - 1).IsOp(",")
                End If
                Done(doneTok, DONE_MORE, 0, 0) : Return
            Case "SET"
                If s1.Kind = TK.Param Then Throw New SqlError(50000, "Variables are not supported by the SQL Server stand-in.")
                If s1.IsWord("NOCOUNT") Then noCount = stmt.Count > 2 AndAlso stmt(2).IsWord("ON")
                Done(doneTok, DONE_MORE, 0, 0) : Return ' other SET options change nothing here
            Case "SHUTDOWN" ' LocalDB's "stop" (stubs/SqlLocalDB): every session ends and every file closes; the listener stays
                KillOthers(Nothing) : db.Dispose() : shutDown = True
                Done(doneTok, DONE_MORE, 0, 0) : Return
            ' SQL Server rejects GO as a syntax error and sends PRINT's text as an informational
            ' message; here both only add a DONE token.
            Case "PRINT", "GO"
                Done(doneTok, DONE_MORE, 0, 0) : Return
            Case "DECLARE", "EXEC", "EXECUTE", "IF", "WHILE", "MERGE"
                Throw New SqlError(50000, $"{stmt(0).Text.ToUpperInvariant()} is not supported by the SQL Server stand-in.")
        End Select
        ctx.TextColumns = db.TextColumns()
        Dim tr = TSql.Translate(stmt, ctx)
        Dim sts As List(Of IntPtr)
        Try
            sts = db.Prepare(tr.Sql)
        Catch ex As SqlError When ex.Number = 209 AndAlso TSql.WithoutOrderBy(tr.Toks) IsNot Nothing
            Dim names As New List(Of String)
            For Each st In db.Prepare(TSql.WithoutOrderBy(tr.Toks))
                For i = 0 To sqlite3_column_count(st) - 1 : names.Add(Runtime.InteropServices.Marshal.PtrToStringUni(sqlite3_column_name16(st, i))) : Next
                sqlite3_finalize(st)
            Next
            sts = db.Prepare(TSql.OrderByToOrdinals(tr.Toks, names))
        End Try
        For k = 0 To sts.Count - 1
            Try
                RunPrepared(sts(k), tr, values, doneTok)
            Catch
                For Each rest In sts.Skip(k + 1) : sqlite3_finalize(rest) : Next
                Throw
            End Try
        Next
    End Sub

    Private Sub RunPrepared(st As IntPtr, tr As Translated, values As Dictionary(Of String, RpcParam), doneTok As Byte)
        Dim ncol As Integer, names As New List(Of String), decls As New List(Of String), rows As New List(Of Object())
        Try
            For i = 1 To sqlite3_bind_parameter_count(st)
                Dim name = PtrUtf8(sqlite3_bind_parameter_name(st, i))
                Dim rp As RpcParam = Nothing
                If name Is Nothing OrElse values Is Nothing OrElse Not values.TryGetValue(name, rp) Then
                    Throw New SqlError(137, $"Must declare the scalar variable ""{If(name, "?")}"".", 15)
                End If
                Dim v = ToSqlite(rp.Value)
                If v Is Nothing Then
                    sqlite3_bind_null(st, i)
                ElseIf TypeOf v Is Long Then
                    sqlite3_bind_int64(st, i, CLng(v))
                ElseIf TypeOf v Is Double Then
                    sqlite3_bind_double(st, i, CDbl(v))
                ElseIf TypeOf v Is Byte() Then
                    sqlite3_bind_blob(st, i, CType(v, Byte()), CType(v, Byte()).Length, Transient)
                Else
                    sqlite3_bind_text16(st, i, CStr(v), CStr(v).Length * 2, Transient)
                End If
            Next
            ncol = sqlite3_column_count(st)
            For i = 0 To ncol - 1
                names.Add(Runtime.InteropServices.Marshal.PtrToStringUni(sqlite3_column_name16(st, i)))
                decls.Add(Runtime.InteropServices.Marshal.PtrToStringUni(sqlite3_column_decltype16(st, i)))
            Next
            Do
                Dim rc = sqlite3_step(st)
                If rc = SQLITE_DONE Then Exit Do
                If rc <> SQLITE_ROW Then Throw SqliteDb.MapError(db.ErrorText())
                Dim row(ncol - 1) As Object
                For i = 0 To ncol - 1 : row(i) = SqliteDb.Raw(st, i) : Next
                rows.Add(row)
            Loop
        Finally
            sqlite3_finalize(st)
        End Try
        Dim isDml = tr.Kind = "INSERT" OrElse tr.Kind = "UPDATE" OrElse tr.Kind = "DELETE"
        Dim curCmd As UShort = CUShort(If(Not isDml AndAlso ncol > 0, &HC1, If(tr.Kind = "INSERT", &HC3, If(tr.Kind = "DELETE", &HC4, If(tr.Kind = "UPDATE", &HC5, 0)))))
        Dim count As Long = If(isDml, sqlite3_changes(db.Handle), rows.Count)
        Dim countFlag As UShort = If(noCount OrElse Not (isDml OrElse ncol > 0), 0US, DONE_COUNT)
        If ncol > 0 Then
            Dim hints = If(isDml AndAlso tr.Target IsNot Nothing, db.ColumnTypes(tr.Target), Nothing)
            Dim types(ncol - 1) As ColType
            For c = 0 To ncol - 1
                Dim i = c, hint As String = Nothing
                types(i) = If(TdsType.Parse(decls(i)), If(hints IsNot Nothing AndAlso hints.TryGetValue(names(i), hint), TdsType.Parse(hint), Nothing))
                ' Types come from SQLite's declared type, the target table's column or else the
                ' values in this result, so one query can report different types from call to call
                ' (int turns bigint when a value leaves the int range); SQL Server fixes result
                ' types by the query.
                If types(i) Is Nothing Then types(i) = TdsType.Infer(rows.Select(Function(r) r(i)))
                For Each r In rows : r(i) = TdsType.Convert(r(i), types(i)) : Next
                If types(i).Kind = "int" AndAlso rows.Any(Function(r) r(i) IsNot Nothing AndAlso (CLng(r(i)) > Integer.MaxValue OrElse CLng(r(i)) < Integer.MinValue)) Then types(i).Kind = "bigint"
            Next
            w.Write(CByte(&H81)) : w.Write(CUShort(ncol))
            For i = 0 To ncol - 1
                w.Write(0) : w.Write(CUShort(1)) ' UserType, Flags = nullable
                TdsType.WriteTypeInfo(w, types(i))
                WriteBVarchar(w, ResultName(names(i)))
            Next
            For Each r In rows
                w.Write(CByte(&HD1))
                For i = 0 To ncol - 1 : TdsType.WriteValue(w, types(i), r(i)) : Next
            Next
        End If
        Done(doneTok, DONE_MORE Or countFlag, curCmd, count)
    End Sub

    ''' <summary>An expression without alias has no name in SQL Server; SQLite names it after its text.</summary>
    Private Shared Function ResultName(n As String) As String
        If n = "" OrElse n.IndexOfAny({"("c, " "c, "'"c}) >= 0 OrElse Not (Char.IsLetter(n, 0) OrElse "_@#".Contains(n(0))) Then Return ""
        Return Left(n, 128)
    End Function

    ''' <summary>SET SINGLE_USER WITH ROLLBACK IMMEDIATE: other sessions on that database (Nothing: on any) are cut off.</summary>
    Private Sub KillOthers(name As String)
        Dim others = All.Values.Where(Function(s) s IsNot Me AndAlso (name Is Nothing OrElse name.Equals(s.CurrentDb, StringComparison.OrdinalIgnoreCase))).ToList()
        others.ForEach(Sub(s) s.Kill())
        For i = 1 To 40
            If Not others.Any(Function(s) All.ContainsKey(s.Spid)) Then Exit For
            Threading.Thread.Sleep(50)
        Next
    End Sub
End Class
