' calvaTix stand-in for Microsoft SQL Server: speaks TDS on 127.0.0.1 and hands the SQL to PostgreSQL.
' Connection.vb: one client connection: TDS packets, the MARS session layer (SMP), PRELOGIN and
' LOGIN7, and the dispatch of requests to the Engine.

''' <summary>A logical session: an SMP session under MARS, or the connection itself without it.</summary>
Friend Class TdsSession
    Public Id As Integer = -1              ' SMP session id; -1 without MARS
    Public ReadOnly Incoming As New MemoryStream
    Public MsgType As Byte
    Public MsgStatus As Byte
    Public Started As Boolean
    Public Received As UInteger            ' SMP DATA packets received
    Public Window As UInteger = 4          ' receive window last advertised to the client
    Public SendSeq As UInteger
End Class

Friend Class TdsConnection
    Private Const SmpSyn = 1, SmpAck = 2, SmpFin = 4, SmpData = 8
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly sessions As New Dictionary(Of Integer, TdsSession)
    Private ReadOnly plain As New TdsSession
    Private packetSize As Integer = 4096
    Private packetId As Byte
    Private marsRequested As Boolean
    Private engine As Engine

    Public Sub New(client As TcpClient)
        Me.client = client
        client.NoDelay = True
        stream = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim first = stream.ReadByte()
                If first < 0 Then Exit Do
                If first = &H53 Then
                    ReadSmp()
                Else
                    Dim header = ReadExact(7)
                    Dim len = (CInt(header(1)) << 8) Or header(2)
                    Dim packet = {CByte(first)}.Concat(header).Concat(ReadExact(len - 8)).ToArray()
                    OnPacket(plain, packet)
                End If
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Program.Log("connection ended: " & ex.ToString())
        Finally
            engine?.Dispose()
            client.Close()
        End Try
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim buf(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim k = stream.Read(buf, got, n - got)
            If k <= 0 Then Throw New EndOfStreamException()
            got += k
        End While
        Return buf
    End Function

    ''' <summary>One SMP packet (the first byte, 0x53, is read).</summary>
    Private Sub ReadSmp()
        Dim h = ReadExact(15)
        Dim flags = h(0), sid = h(1) Or (CInt(h(2)) << 8), len = BitConverter.ToInt32(h, 3)
        Dim payload = ReadExact(len - 16)
        Select Case flags
            Case SmpSyn
                sessions(sid) = New TdsSession With {.Id = sid}
            Case SmpFin
                sessions.Remove(sid)
            Case SmpData
                Dim s As TdsSession = Nothing
                If Not sessions.TryGetValue(sid, s) Then s = New TdsSession With {.Id = sid} : sessions(sid) = s
                s.Received += 1UI
                OnPacket(s, payload)
        End Select
    End Sub

    Private Sub OnPacket(s As TdsSession, packet As Byte())
        If Not s.Started Then s.MsgType = packet(0) : s.MsgStatus = packet(1) : s.Started = True
        s.Incoming.Write(packet, 8, packet.Length - 8)
        If (packet(1) And 1) = 0 Then
            ' more packets follow: keep the client's send window open
            If s.Id >= 0 AndAlso s.Received + 2UI >= s.Window Then SendSmp(s, SmpAck, Nothing)
            Return
        End If
        Dim msg = s.Incoming.ToArray()
        s.Incoming.SetLength(0) : s.Started = False
        Dispatch(s, s.MsgType, s.MsgStatus, msg)
    End Sub

    Private Sub Dispatch(s As TdsSession, type As Byte, status As Byte, msg As Byte())
        Dim w As New TdsWriter
        If type = &H12 Then
            SendMessage(s, &H4, PreLoginResponse(msg)) : Return
        ElseIf type = &H10 Then
            Login(s, msg) : Return
        End If
        If engine Is Nothing Then Throw New IOException("request before login")
        If (status And &H18) <> 0 Then engine.Reset(w, (status And &H10) <> 0)
        Select Case type
            Case 1
                Dim r As New TdsReader(msg)
                r.AllHeaders()
                engine.RunBatch(w, r.Ucs2(r.Remaining \ 2))
            Case 3
                engine.RunRpc(w, msg)
            Case 6
                ' Requests run one at a time on this connection's thread, so an attention is just
                ' answered with a DONE that carries the attention flag; there is nothing running
                ' to cancel.
                w.Done(&HFD, TdsWriter.DoneAttn, 0, 0)
            Case 14
                engine.TransactionRequest(w, msg)
            Case Else
                ' Message types that SQL Server handles, such as bulk load, get this error here
                ' instead.
                w.Message(True, 50000, 16, "TDS message type " & type & " is not supported by the stand-in.", Nothing)
                w.Done(&HFD, TdsWriter.DoneError, 0, 0)
        End Select
        SendMessage(s, &H4, w.Finish())
    End Sub

    Private Function PreLoginResponse(msg As Byte()) As Byte()
        Dim i = 0
        While i < msg.Length AndAlso msg(i) <> &HFF
            Dim offset = (CInt(msg(i + 1)) << 8) Or msg(i + 2), len = (CInt(msg(i + 3)) << 8) Or msg(i + 4)
            If msg(i) = 4 AndAlso len > 0 Then marsRequested = msg(offset) = 1
            i += 5
        End While
        ' VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS
        Dim data As Byte()() = {New Byte() {16, 0, &HF, &HA0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {If(marsRequested, CByte(1), CByte(0))}}
        Dim ms As New MemoryStream
        Dim off = data.Length * 5 + 1
        For k = 0 To data.Length - 1
            ms.WriteByte(CByte(k)) : ms.WriteByte(CByte(off >> 8)) : ms.WriteByte(CByte(off And &HFF))
            ms.WriteByte(0) : ms.WriteByte(CByte(data(k).Length))
            off += data(k).Length
        Next
        ms.WriteByte(&HFF)
        For Each d In data
            ms.Write(d, 0, d.Length)
        Next
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' No user name or password is read from LOGIN7, so every login that reaches PostgreSQL
    ''' succeeds, where SQL Server checks the credentials.
    ''' </summary>
    Private Sub Login(s As TdsSession, msg As Byte())
        Dim r As New TdsReader(msg)
        r.Pos = 4 : r.I32()
        Dim requested = r.I32()
        r.Pos = 68
        Dim dbOffset = r.U16(), dbLen = r.U16()
        Dim database = Encoding.Unicode.GetString(msg, dbOffset, dbLen * 2)
        ' An empty database name selects calvatix, where SQL Server would use the login's default
        ' database.
        If database = "" Then database = "calvatix"
        Dim w As New TdsWriter
        Try
            engine = New Engine(Program.PgConnectionString)
        Catch ex As Exception
            Program.Log("login failed: " & ex.Message)
            w.Message(True, 18456, 14, "Login failed: PostgreSQL is not reachable (" & ex.Message & ").", Nothing)
            w.Done(&HFD, TdsWriter.DoneError, 0, 0)
            SendMessage(s, &H4, w.Finish())
            Throw New IOException("login failed")
        End Try
        If requested >= 512 AndAlso requested <= 32767 Then packetSize = requested
        w.EnvChange(1, database, "master")
        w.EnvChangeBytes(7, DefaultCollation, {})
        w.LengthToken(&HAD, Sub(b)
                                b.U8(1) : b.Raw({&H74, 0, 0, 4}) : b.BVarChar("Microsoft SQL Server")
                                b.Raw({16, 0, &HF, &HA0})
                            End Sub)
        w.EnvChange(4, packetSize.ToString(), "4096")
        w.Done(&HFD, 0, 0, 0)
        SendMessage(s, &H4, w.Finish(), 4096)
    End Sub

    ''' <summary>Sends a message as TDS packets (each in an SMP DATA packet under MARS).</summary>
    Private Sub SendMessage(s As TdsSession, type As Byte, body As Byte(), Optional size As Integer = 0)
        If size = 0 Then size = packetSize
        Dim chunk = size - 8, pos = 0
        Do
            Dim n = Math.Min(chunk, body.Length - pos)
            Dim last = pos + n >= body.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type : pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            ' Every packet carries the same fixed SPID, where SQL Server puts the session's own
            ' server process id here.
            pkt(4) = 0 : pkt(5) = &H34
            packetId = CByte((packetId + 1) And &HFF) : pkt(6) = packetId
            Array.Copy(body, pos, pkt, 8, n)
            If s.Id >= 0 Then SendSmp(s, SmpData, pkt) Else stream.Write(pkt, 0, pkt.Length)
            pos += n
            If last Then Exit Do
        Loop
    End Sub

    Private Sub SendSmp(s As TdsSession, flags As Byte, payload As Byte())
        Dim len = 16 + If(payload Is Nothing, 0, payload.Length)
        If flags = SmpData Then s.SendSeq += 1UI
        s.Window = s.Received + 16UI
        Dim h(15) As Byte
        h(0) = &H53 : h(1) = flags : h(2) = CByte(s.Id And &HFF) : h(3) = CByte(s.Id >> 8)
        BitConverter.GetBytes(len).CopyTo(h, 4)
        BitConverter.GetBytes(s.SendSeq).CopyTo(h, 8)
        BitConverter.GetBytes(s.Window).CopyTo(h, 12)
        stream.Write(h, 0, 16)
        If payload IsNot Nothing Then stream.Write(payload, 0, payload.Length)
    End Sub
End Class
