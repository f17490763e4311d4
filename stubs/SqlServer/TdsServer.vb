' SQL Server stand-in: the TDS side. Listens on 127.0.0.1, answers PRELOGIN (no encryption), LOGIN7,
' SQL batches, RPC requests and transaction-manager requests, and hands the SQL to a SqlEngine session.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class TdsServer
    Private Listener_ As TcpListener
    Public ReadOnly Property Port As Integer
        Get
            Return CType(Listener_.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    ''' <summary>Starts listening (port 0 picks a free one); clients are served on background threads.</summary>
    Public Sub New(ByVal port As Integer)
        Listener_ = New TcpListener(IPAddress.Loopback, port)
        Listener_.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Listener_.Start()
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        Listener_.Stop()
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim c As TcpClient
            Try
                c = Listener_.AcceptTcpClient()
            Catch ex As Exception
                Exit Sub
            End Try
            Dim t As New Thread(Sub() Call New TdsSession(c).Run()) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub
End Class

''' <summary>One client connection.</summary>
Public Class TdsSession
    Private ReadOnly Client_ As TcpClient
    Private ReadOnly Net_ As NetworkStream
    Private PacketSize_ As Integer = 4096
    Private Db_ As SqlSession
    Private TranId_ As Long

    Public Sub New(ByVal c As TcpClient)
        Client_ = c
        Net_ = c.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim data = ReadMessage(type, status)
                If data Is Nothing Then Exit Do
                If (status And &H18) <> 0 AndAlso Db_ IsNot Nothing Then Db_.Reset()
                Dim w As New TdsWriter
                Try
                    Select Case type
                        Case &H12 : Prelogin(w)
                        Case &H10 : Login(data, w)
                        Case &H1 : Batch(data, w)
                        Case &H3 : Rpc(data, w)
                        Case &HE : TranRequest(data, w)
                        Case &H6 : w.Done(&HFD, &H20, 0, 0)
                        Case Else : Exit Do
                    End Select
                Catch ex As Exception When Not TypeOf ex Is IOException
                    ' a request this stand-in cannot read still gets an answer
                    w = New TdsWriter
                    w.ErrorToken(If(TryCast(ex, SqlError), New SqlError(50000, ex.Message)))
                    w.Done(&HFD, 2, 0, 0)
                End Try
                Send(w)
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Finally
            If Db_ IsNot Nothing Then Db_.Close()
            Client_.Close()
        End Try
    End Sub

#Region " Packets "
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream
        Dim hdr(7) As Byte
        Do
            If Not ReadFull(hdr) Then Return Nothing
            If ms.Length = 0 Then type = hdr(0) : status = hdr(1)
            Dim buf(hdr(2) * 256 + hdr(3) - 9) As Byte
            If Not ReadFull(buf) Then Return Nothing
            ms.Write(buf, 0, buf.Length)
            If (hdr(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFull(ByVal buf As Byte()) As Boolean
        Dim n = 0
        While n < buf.Length
            Dim k = Net_.Read(buf, n, buf.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Private Sub Send(ByVal w As TdsWriter)
        Dim data = w.ToArray()
        Dim pos = 0, id As Byte = 1
        Do
            Dim n = Math.Min(PacketSize_ - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4 : pkt(1) = If(last, 1, 0)
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And 255)
            ' Every packet carries session id 51 in its header, whereas SQL Server puts the
            ' connection's own SPID there.
            pkt(5) = 51 : pkt(6) = id : id = CByte((id + 1) Mod 256)
            Array.Copy(data, pos, pkt, 8, n)
            Net_.Write(pkt, 0, pkt.Length)
            pos += n
            If last Then Exit Do
        Loop
    End Sub
#End Region

#Region " Login "
    Private Sub Prelogin(ByVal w As TdsWriter)
        ' Options: version, encryption (not supported), instance (ok), thread id, MARS (off)
        Dim opts = {New Byte() {0, 11, 0, 8, 52, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {3}, New Byte() {4, 0}}
        Dim off = opts.Length * 5 + 1
        For Each o In opts
            w.U8(o(0)) : w.U8(CByte(off >> 8)) : w.U8(CByte(off And 255)) : w.U8(0) : w.U8(CByte(o.Length - 1))
            off += o.Length - 1
        Next
        w.U8(&HFF)
        For Each o In opts
            For i = 1 To o.Length - 1 : w.U8(o(i)) : Next
        Next
    End Sub

    Private Sub Login(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim tdsVersion = BitConverter.ToUInt32(d, 4)
        Dim size = BitConverter.ToInt32(d, 8)
        Dim dbName = Encoding.Unicode.GetString(d, BitConverter.ToUInt16(d, 68), BitConverter.ToUInt16(d, 70) * 2)
        If dbName = "" Then dbName = "master"
        ' The user name and password in LOGIN7 are never read, so any login succeeds unless
        ' opening the database throws; SQL Server checks the credentials.
        Try
            Db_ = New SqlSession(dbName)
        Catch ex As SqlError
            w.ErrorToken(ex)
            w.ErrorToken(New SqlError(18456, "Login failed for user.", 14))
            w.Done(&HFD, 2, 0, 0)
            Return
        End Try
        w.EnvChange(1, Db_.Database, "master")
        w.EnvCollation()
        If size > 512 AndAlso size <= 32767 Then PacketSize_ = size
        w.EnvChange(4, PacketSize_.ToString(), PacketSize_.ToString())
        ' LOGINACK: interface, TDS version (high byte first), program name, server version 11.0.2100
        Dim name = "Microsoft SQL Server"
        w.U8(&HAD) : w.U16(1 + 4 + 1 + name.Length * 2 + 4) : w.U8(1)
        w.U8(CByte(tdsVersion >> 24)) : w.U8(CByte((tdsVersion >> 16) And 255)) : w.U8(CByte((tdsVersion >> 8) And 255)) : w.U8(CByte(tdsVersion And 255))
        w.BVarChar(name) : w.U8(11) : w.U8(0) : w.U8(8) : w.U8(52)
        w.Done(&HFD, 0, 0, 0)
    End Sub
#End Region

#Region " Requests "
    Private Shared Function SkipHeaders(ByVal d As Byte()) As Integer
        Return If(d.Length >= 4, BitConverter.ToInt32(d, 0), 0)
    End Function

    Private Sub Batch(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim p = SkipHeaders(d)
        Dim sql = Encoding.Unicode.GetString(d, p, d.Length - p)
        Output(Db_.Execute(sql, Nothing), w, False)
    End Sub

    Private Sub Rpc(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim r As New TdsReader(d, SkipHeaders(d))
        Dim nameLen = r.U16()
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id = r.U16()
            ' Only procedure id 10 gets a name here; SQL Server also recognizes the other
            ' well-known ids, such as sp_prepare.
            proc = If(id = 10, "sp_executesql", "#" & id)
        Else
            proc = r.Str(nameLen)
        End If
        r.U16()
        Dim pars As New List(Of KeyValuePair(Of String, Object))
        While r.Pos < d.Length
            Dim pn = r.Str(r.U8())
            ' The parameter status byte is skipped, so output parameters are never sent back as
            ' RETURNVALUE tokens, as SQL Server would send them.
            r.U8()
            pars.Add(New KeyValuePair(Of String, Object)(pn, r.TypedValue()))
        End While
        Dim results As List(Of SqlResult)
        If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim ps As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For i = 2 To pars.Count - 1
                ps(pars(i).Key) = pars(i).Value
            Next
            results = Db_.Execute(CStr(pars(0).Value), ps)
        Else
            results = Db_.CallProcedure(proc, pars.Select(Function(kv) kv.Value).ToList())
        End If
        Output(results, w, True)
    End Sub

    Private Sub TranRequest(ByVal d As Byte(), ByVal w As TdsWriter)
        Dim r As New TdsReader(d, SkipHeaders(d))
        Dim kind = r.U16()
        Try
            ' Only begin (5), commit (7) and rollback (8) act; any other request kind gets a bare
            ' DONE. The commit and rollback options are not read, and the descriptor is a
            ' per-connection counter.
            Select Case kind
                Case 5
                    Db_.Transaction("BEGIN")
                    TranId_ += 1
                    w.EnvChangeBytes(8, BitConverter.GetBytes(TranId_), New Byte() {})
                Case 7, 8
                    Db_.Transaction(If(kind = 7, "COMMIT", "ROLLBACK"))
                    w.EnvChangeBytes(CByte(kind + 2), New Byte() {}, BitConverter.GetBytes(TranId_))
            End Select
            w.Done(&HFD, 0, 0, 0)
        Catch ex As SqlError
            w.ErrorToken(ex)
            w.Done(&HFD, 2, 0, 0)
        End Try
    End Sub

    ''' <summary>Writes the results: result sets, row counts, an error last if the batch stopped on one.</summary>
    Private Sub Output(ByVal results As List(Of SqlResult), ByVal w As TdsWriter, ByVal inProc As Boolean)
        Dim doneTok As Byte = If(inProc, &HFF, &HFD)
        Dim failed = False
        For Each res In results
            If res.Err IsNot Nothing Then
                w.ErrorToken(res.Err) : failed = True
                If Not inProc Then w.Done(&HFD, 2 Or 1, 0, 0)
                Continue For
            End If
            If res.NewDatabase IsNot Nothing Then w.EnvChange(1, res.NewDatabase, "") : Continue For
            If res.Columns IsNot Nothing Then w.ResultSet(res)
            w.Done(doneTok, If(res.Command = 0, 0, &H10) Or 1, res.Command, res.Count)
        Next
        If inProc Then
            ' RETURNSTATUS is 1 if any result failed and 0 otherwise, not the procedure's own
            ' RETURN value as in SQL Server.
            w.U8(&H79) : w.U32(If(failed, 1, 0))
            w.Done(&HFE, If(failed, 2, 0), 0, 0)
        Else
            w.Done(&HFD, If(failed, 2, 0), 0, 0)
        End If
    End Sub
#End Region

End Class

''' <summary>Reads the parts of a request.</summary>
Public Class TdsReader
    Private ReadOnly D_ As Byte()
    Public Pos As Integer
    Public Sub New(ByVal d As Byte(), ByVal pos As Integer)
        D_ = d : Me.Pos = pos
    End Sub
    Public Function U8() As Integer
        Pos += 1 : Return D_(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(D_, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(D_, Pos - 4)
    End Function
    Public Function Bytes(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(D_, Pos, b, 0, n) : Pos += n
        Return b
    End Function
    Public Function Str(ByVal chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function

    ''' <summary>Reads TYPE_INFO and the value of one RPC parameter (Nothing for NULL).</summary>
    Public Function TypedValue() As Object
        Dim t = U8()
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24, &H30, &H32, &H34, &H38, &H3E, &H7F, &H3D
                Dim fixedLen = If(t = &H30 OrElse t = &H32, 1, If(t = &H34, 2, If(t = &H38, 4, If(t = &H3E OrElse t = &H7F OrElse t = &H3D, 8, -1))))
                If fixedLen < 0 Then U8()
                Dim n = If(fixedLen < 0, U8(), fixedLen)
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Select Case t
                    Case &H26, &H30, &H34, &H38, &H7F
                        Return If(n = 1, CLng(b(0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), BitConverter.ToInt64(b, 0))))
                    Case &H68, &H32 : Return b(0) <> 0
                    Case &H6D, &H3E : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case &H6E
                        Return If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
                    Case &H24 : Return New Guid(b)
                    Case Else
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
                End Select
            Case &H6A, &H6C, &H37, &H3F
                U8() : U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim sign = U8()
                Dim b(15) As Byte
                Array.Copy(Bytes(n - 1), b, n - 1)
                Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), sign = 0, CByte(scale))
            Case &H28, &H29, &H2A, &H2B
                Dim scale = If(t = &H28, 0, U8())
                Dim n = U8()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Dim tlen = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                Dim ticks As Long = 0
                For i = tlen - 1 To 0 Step -1 : ticks = ticks * 256 + b(i) : Next
                ticks *= CLng(10 ^ (7 - scale))
                If t = &H29 Then Return New TimeSpan(ticks)
                Dim days = b(tlen) + b(tlen + 1) * 256 + b(tlen + 2) * 65536
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim max = U16()
                Dim isChar = t <> &HA5 AndAlso t <> &HAD
                If isChar Then Bytes(5)
                Dim b As Byte()
                If max = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    If n = &HFFFF Then Return Nothing
                    b = Bytes(n)
                End If
                If b Is Nothing OrElse Not isChar Then Return b
                ' Non-Unicode text uses the process default encoding and ignores the skipped
                ' collation bytes, whereas SQL Server decodes with the collation's code page.
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Encoding.Default.GetString(b))
            Case &H63, &H23, &H22
                I32()
                If t <> &H22 Then Bytes(5)
                Dim n = I32()
                If n = -1 Then Return Nothing
                Dim b = Bytes(n)
                Return If(t = &H63, Encoding.Unicode.GetString(b), If(t = &H23, Encoding.Default.GetString(b), CObj(b)))
            Case Else
                Throw New SqlError(8016, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type " & t & " is not supported.")
        End Select
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(Bytes(8), 0)
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Bytes(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function
End Class

''' <summary>Builds the token stream of a reply.</summary>
Public Class TdsWriter
    Private ReadOnly Ms_ As New MemoryStream
    Public Function ToArray() As Byte()
        Return Ms_.ToArray()
    End Function
    Public Sub U8(ByVal b As Integer)
        Ms_.WriteByte(CByte(b))
    End Sub
    Public Sub Raw(ByVal b As Byte())
        Ms_.Write(b, 0, b.Length)
    End Sub
    Public Sub U16(ByVal v As Integer)
        Raw(BitConverter.GetBytes(CUShort(v)))
    End Sub
    Public Sub U32(ByVal v As Long)
        Raw(BitConverter.GetBytes(CUInt(v And &HFFFFFFFFL)))
    End Sub
    Public Sub BVarChar(ByVal s As String)
        U8(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(ByVal s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub Done(ByVal token As Byte, ByVal status As Integer, ByVal cmd As Integer, ByVal count As Long)
        U8(token) : U16(status) : U16(cmd) : Raw(BitConverter.GetBytes(count))
    End Sub

    Public Sub EnvChange(ByVal type As Byte, ByVal newValue As String, ByVal oldValue As String)
        U8(&HE3) : U16(3 + (newValue.Length + oldValue.Length) * 2) : U8(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Public Sub EnvChangeBytes(ByVal type As Byte, ByVal newValue As Byte(), ByVal oldValue As Byte())
        U8(&HE3) : U16(3 + newValue.Length + oldValue.Length) : U8(type)
        U8(newValue.Length) : Raw(newValue) : U8(oldValue.Length) : Raw(oldValue)
    End Sub

    Public Sub EnvCollation()
        EnvChangeBytes(7, Collation, New Byte() {})
    End Sub
    Public Shared ReadOnly Collation As Byte() = {9, 4, &HD0, 0, &H34}

    Public Sub ErrorToken(ByVal e As SqlError)
        Dim server = "127.0.0.1"
        U8(&HAA) : U16(4 + 1 + 1 + 2 + e.Message.Length * 2 + 1 + server.Length * 2 + 1 + 4)
        ' The server name is fixed, the procedure name is empty, and state and line number are
        ' always 1, whereas SQL Server reports the real values.
        U32(e.Number) : U8(1) : U8(e.Severity) : USVarChar(e.Message) : BVarChar(server) : U8(0) : U32(1)
    End Sub

    ''' <summary>COLMETADATA and one ROW token a row.</summary>
    Public Sub ResultSet(ByVal res As SqlResult)
        U8(&H81) : U16(res.Columns.Count)
        For Each c In res.Columns
            ' Every column is reported as user type 0 with the nullable flag set, whatever the
            ' column actually is.
            U32(0) : U16(1)
            U8(c.Type)
            Select Case c.Type
                Case &H26, &H6D, &H6F, &H24 : U8(c.Size)
                Case &H68 : U8(1)
                Case &H6A : U8(17) : U8(38) : U8(c.Scale)
                Case &HE7 : U16(If(c.Size > 4000, &HFFFF, 8000)) : Raw(Collation)
                Case &HA5 : U16(If(c.Size > 8000, &HFFFF, 8000))
            End Select
            BVarChar(c.Name)
        Next
        For Each row In res.Rows
            U8(&HD1)
            For i = 0 To res.Columns.Count - 1
                Value(res.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Sub Value(ByVal c As SqlColumn, ByVal v As Object)
        Dim isMax = (c.Type = &HE7 AndAlso c.Size > 4000) OrElse (c.Type = &HA5 AndAlso c.Size > 8000)
        If v Is Nothing Then
            If isMax Then
                Raw(BitConverter.GetBytes(&HFFFFFFFFFFFFFFFFUL))
            ElseIf c.Type = &HE7 OrElse c.Type = &HA5 Then
                U16(&HFFFF)
            Else
                U8(0)
            End If
            Return
        End If
        Select Case c.Type
            Case &H26
                U8(c.Size)
                Select Case c.Size
                    Case 1 : U8(CByte(v))
                    Case 2 : Raw(BitConverter.GetBytes(CShort(v)))
                    Case 4 : Raw(BitConverter.GetBytes(CInt(v)))
                    Case Else : Raw(BitConverter.GetBytes(CLng(v)))
                End Select
            Case &H68 : U8(1) : U8(If(CBool(v), 1, 0))
            Case &H6D
                U8(c.Size)
                If c.Size = 4 Then Raw(BitConverter.GetBytes(CSng(v))) Else Raw(BitConverter.GetBytes(CDbl(v)))
            Case &H6A
                Dim m = Decimal.Truncate(Decimal.Round(Math.Abs(CDec(v)) * CDec(10 ^ c.Scale)))
                Dim bits = Decimal.GetBits(m)
                U8(17) : U8(If(CDec(v) < 0, 0, 1))
                U32(bits(0)) : U32(bits(1)) : U32(bits(2)) : U32(0)
            Case &H6F
                Dim d = CDate(v)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                U8(8) : U32((d.Date - New DateTime(1900, 1, 1)).Days) : U32(ticks)
            Case &H24
                U8(16) : Raw(CType(v, Guid).ToByteArray())
            Case Else
                Dim b = If(c.Type = &HE7, Encoding.Unicode.GetBytes(CStr(v)), CType(v, Byte()))
                If isMax Then
                    Raw(BitConverter.GetBytes(CULng(b.Length)))
                    If b.Length > 0 Then U32(b.Length) : Raw(b)
                    U32(0)
                Else
                    U16(b.Length) : Raw(b)
                End If
        End Select
    End Sub
End Class
