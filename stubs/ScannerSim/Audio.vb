' Builds an 8000 Hz sample table once, either one second of a 1 kHz tone or the WAV's first
' channel resampled by nearest sample, and hands it out as G.711 u-law bytes from one looping
' position kept under a lock, so every RTP sender shares that position. The RTSP server accepts
' TCP clients on a background thread and runs each session on its own thread, reading a request
' line plus headers and answering 200 OK with the CSeq echoed back. SETUP records the client port,
' and only the first PLAY of a session starts a sender thread aimed at the peer's address and that
' port. TEARDOWN or the end of the connection sets the session's Closed flag, which ends that
' sender. The sender times packets by a stopwatch at one per 20 ms and sends several at once when
' it has fallen behind. Once the stop-after time has passed since start-up, it sends nothing more
' but keeps running until the session closes.
Option Compare Binary

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The scanner stand-in's audio: 8000 Hz mono samples from a 16-bit PCM WAV file (first channel,
''' looped, taken at 8000 Hz by nearest sample) or, without a file, a 1 kHz tone.
''' </summary>
Public Class AudioSource
    Private ReadOnly _Samples As Short()
    Private _Position As Integer

    Public Sub New(ByVal WavFile As String)
        If WavFile Is Nothing Then
            ReDim _Samples(7999)
            For i As Integer = 0 To _Samples.Length - 1
                _Samples(i) = CShort(8000 * Math.Sin(2 * Math.PI * 1000 * i / 8000))
            Next
            Return
        End If
        Using R As New BinaryReader(File.OpenRead(WavFile))
            R.ReadBytes(12)
            Dim Channels As Integer = 1, Rate As Integer = 8000, Bits As Integer = 16
            Do
                Dim Id As String = Encoding.ASCII.GetString(R.ReadBytes(4))
                Dim Size As Integer = R.ReadInt32
                If Id = "fmt " Then
                    R.ReadInt16() : Channels = R.ReadInt16() : Rate = R.ReadInt32() : R.ReadInt32() : R.ReadInt16() : Bits = R.ReadInt16()
                    R.ReadBytes(Size - 16)
                ElseIf Id = "data" Then
                    If Bits <> 16 Then Throw New InvalidDataException("16-bit PCM WAV expected")
                    Dim Frames As Integer = Size \ (2 * Channels)
                    Dim Pcm(Frames * Channels - 1) As Short
                    For i As Integer = 0 To Pcm.Length - 1 : Pcm(i) = R.ReadInt16() : Next
                    Dim Count As Integer = CInt(CLng(Frames) * 8000 \ Rate)
                    ReDim _Samples(Math.Max(Count, 1) - 1)
                    For i As Integer = 0 To _Samples.Length - 1
                        _Samples(i) = Pcm(CInt(CLng(i) * Rate \ 8000) * Channels)
                    Next
                    Exit Do
                Else
                    R.ReadBytes(Size)
                End If
            Loop
        End Using
    End Sub

    ''' <summary>The next Count samples as G.711 u-law bytes.</summary>
    Public Function NextMuLaw(ByVal Count As Integer) As Byte()
        Dim Result(Count - 1) As Byte
        SyncLock Me
            For i As Integer = 0 To Count - 1
                Result(i) = LinearToMuLaw(_Samples(_Position))
                _Position = (_Position + 1) Mod _Samples.Length
            Next
        End SyncLock
        Return Result
    End Function

    Private Shared Function LinearToMuLaw(ByVal Sample As Short) As Byte
        Const Bias As Integer = &H84
        Const Clip As Integer = 32635
        Dim s As Integer = Sample
        Dim Sign As Integer = If(s < 0, &H80, 0)
        If s < 0 Then s = -s
        If s > Clip Then s = Clip
        s += Bias
        Dim Exponent As Integer = 7
        Dim Mask As Integer = &H4000
        Do While (s And Mask) = 0 AndAlso Exponent > 0
            Exponent -= 1 : Mask >>= 1
        Loop
        Dim Mantissa As Integer = (s >> (Exponent + 3)) And &HF
        Return CByte((Not (Sign Or (Exponent << 4) Or Mantissa)) And &HFF)
    End Function
End Class

''' <summary>
''' RTSP server of the scanner stand-in: OPTIONS, DESCRIBE (SDP: PCMU/8000), SETUP (unicast UDP to
''' the client's port), PLAY (RTP packets of 160 samples every 20 ms), GET_PARAMETER and TEARDOWN.
''' </summary>
Public Class RtspServer
    Private ReadOnly _EndPoint As IPEndPoint
    Private ReadOnly _Audio As AudioSource
    Private ReadOnly _StopAfter As Double
    ''' <summary>Time since the stand-in started; RTP stops for good once it passes _StopAfter.</summary>
    Private ReadOnly _Started As Stopwatch = Stopwatch.StartNew

    Public Sub New(ByVal EndPoint As IPEndPoint, ByVal Audio As AudioSource, ByVal StopAfterSeconds As Double)
        _EndPoint = EndPoint
        _Audio = Audio
        _StopAfter = StopAfterSeconds
    End Sub

    Public Sub Start()
        Dim Listener As New TcpListener(_EndPoint)
        Listener.Start()
        Console.Error.WriteLine("RTSP audio on rtsp://" & _EndPoint.ToString & "/au:scanner.au")
        Dim t As New Thread(Sub()
                                Do
                                    Dim Client As TcpClient = Listener.AcceptTcpClient()
                                    Dim s As New Thread(Sub() Session(Client))
                                    s.IsBackground = True : s.Start()
                                Loop
                            End Sub)
        t.IsBackground = True : t.Start()
    End Sub

    Private Sub Session(ByVal Client As TcpClient)
        Dim Stream As NetworkStream = Client.GetStream
        Dim Reader As New StreamReader(Stream, Encoding.ASCII)
        Dim Peer As IPAddress = CType(Client.Client.RemoteEndPoint, IPEndPoint).Address
        Dim SessionId As String = (New Random).Next(&H10000000, Integer.MaxValue).ToString("X8")
        Dim ClientPort As Integer
        Dim Playing As New ManualResetEvent(False)
        Dim Closed As Boolean
        Try
            Do
                Dim Request As String = Reader.ReadLine()
                If Request Is Nothing Then Exit Do
                If Request = String.Empty Then Continue Do
                Dim Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Do
                    Dim Line As String = Reader.ReadLine()
                    If String.IsNullOrEmpty(Line) Then Exit Do
                    Dim i As Integer = Line.IndexOf(":"c)
                    If i > 0 Then Headers(Line.Substring(0, i).Trim) = Line.Substring(i + 1).Trim
                Loop
                Dim Method As String = Request.Split(" "c)(0)
                Dim CSeq As String = If(Headers.ContainsKey("CSeq"), Headers("CSeq"), "0")
                Dim Extra As String = String.Empty
                Dim Body As String = String.Empty
                Select Case Method
                    Case "OPTIONS"
                        Extra = "Public: OPTIONS, DESCRIBE, SETUP, PLAY, GET_PARAMETER, TEARDOWN" & vbCrLf
                    Case "DESCRIBE"
                        Body = "v=0" & vbCrLf & "o=- 0 0 IN IP4 " & _EndPoint.Address.ToString & vbCrLf & "s=Scanner Audio" & vbCrLf &
                               "c=IN IP4 0.0.0.0" & vbCrLf & "t=0 0" & vbCrLf & "m=audio 0 RTP/AVP 0" & vbCrLf &
                               "a=rtpmap:0 PCMU/8000/1" & vbCrLf & "a=control:trackID=1" & vbCrLf
                        Extra = "Content-Type: application/sdp" & vbCrLf
                    Case "SETUP"
                        Dim Transport As String = If(Headers.ContainsKey("Transport"), Headers("Transport"), String.Empty)
                        Dim k As Integer = Transport.IndexOf("client_port=")
                        If k > -1 Then ClientPort = Integer.Parse(Transport.Substring(k + 12).Split("-"c, ";"c)(0))
                        Extra = "Transport: RTP/AVP;unicast;client_port=" & ClientPort & "-" & (ClientPort + 1) & ";server_port=6970-6971" & vbCrLf &
                                "Session: " & SessionId & ";timeout=60" & vbCrLf
                    Case "PLAY"
                        Extra = "Session: " & SessionId & vbCrLf
                        If Not Playing.WaitOne(0) Then
                            Playing.Set()
                            Dim Target As New IPEndPoint(Peer, ClientPort)
                            Dim t As New Thread(Sub() SendRtp(Target, Function() Closed))
                            t.IsBackground = True : t.Start()
                        End If
                    Case "TEARDOWN"
                        Closed = True
                        Extra = "Session: " & SessionId & vbCrLf
                    Case Else
                        Extra = If(Headers.ContainsKey("Session"), "Session: " & SessionId & vbCrLf, String.Empty)
                End Select
                Console.Error.WriteLine("RTSP " & Method & " from " & Peer.ToString)
                Dim Reply As String = "RTSP/1.0 200 OK" & vbCrLf & "CSeq: " & CSeq & vbCrLf & Extra
                If Body <> String.Empty Then Reply &= "Content-Length: " & Body.Length & vbCrLf
                Reply &= vbCrLf & Body
                Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Reply)
                Stream.Write(Bytes, 0, Bytes.Length)
                If Closed Then Exit Do
            Loop
        Catch ex As IOException
        End Try
        Closed = True
        Client.Close()
    End Sub

    ''' <summary>RTP: version 2, payload type 0, 160 samples (20 ms) a packet, kept in real time.</summary>
    Private Sub SendRtp(ByVal Target As IPEndPoint, ByVal IsClosed As Func(Of Boolean))
        Using Udp As New UdpClient(New IPEndPoint(_EndPoint.Address, 0))
            Dim Seq As Integer = 0
            Dim Ssrc As Integer = &H5C4A771
            Dim Clock As Stopwatch = Stopwatch.StartNew
            Dim Sent As Long = 0
            Do Until IsClosed()
                If _StopAfter > 0 AndAlso _Started.Elapsed.TotalSeconds >= _StopAfter Then
                    Thread.Sleep(100) : Continue Do
                End If
                Do While Sent * 20 <= Clock.ElapsedMilliseconds
                    Dim Payload As Byte() = _Audio.NextMuLaw(160)
                    Dim Packet(11 + Payload.Length) As Byte
                    Packet(0) = &H80 : Packet(1) = 0
                    Packet(2) = CByte((Seq >> 8) And &HFF) : Packet(3) = CByte(Seq And &HFF)
                    Dim Ts As Long = Sent * 160
                    Packet(4) = CByte((Ts >> 24) And &HFF) : Packet(5) = CByte((Ts >> 16) And &HFF) : Packet(6) = CByte((Ts >> 8) And &HFF) : Packet(7) = CByte(Ts And &HFF)
                    Packet(8) = CByte((Ssrc >> 24) And &HFF) : Packet(9) = CByte((Ssrc >> 16) And &HFF) : Packet(10) = CByte((Ssrc >> 8) And &HFF) : Packet(11) = CByte(Ssrc And &HFF)
                    Buffer.BlockCopy(Payload, 0, Packet, 12, Payload.Length)
                    Try
                        Udp.Send(Packet, Packet.Length, Target)
                    Catch ex As SocketException
                    End Try
                    Seq = (Seq + 1) And &HFFFF
                    Sent += 1
                Loop
                Thread.Sleep(5)
            Loop
        End Using
    End Sub
End Class
