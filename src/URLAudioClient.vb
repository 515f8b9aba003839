Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' Network audio from a scanner (audio input "URL"). Opens an RTSP session (TCP) with the scanner at
''' the URLAudioList address, receives its RTP audio (UDP, G.711 u-law, 8000 Hz mono), turns it
''' into 16-bit PCM blocks of URLAudioBytes bytes and hands each block to the capture side through
''' the shared AudioReceived event. Keeps URLAudioTCPConnected/URLAudioUDPConnected current,
''' restarts URLAudioSW on every packet (the main form times audio gaps with it), logs to the
''' Ethernet audio log, and asks the main form for a restart (UpdateGUI 37) when the session is
''' lost.
''' </summary>
Public Class URLAudioClient
    Implements IDisposable

    ''' <summary>Code 37 (Data True): rebuild the client. Code 51: String() {"EA", log text}.</summary>
    Public Event UpdateGUI(ByVal Code As Integer, ByVal Data As Object)

    ''' <summary>
    ''' Raised on the receive thread with every complete block of decoded audio (mono, 8000 Hz,
    ''' URLAudioBytes / 2 samples). Shared, because both capture services read the one stream and
    ''' the client is rebuilt underneath them on a restart.
    ''' </summary>
    Public Shared Event AudioReceived(ByVal Buffer As Short())

    Public Const SampleRate As Integer = 8000
    Public Const DefaultRTSPPort As Integer = 554
    Private Const DefaultPath As String = "au:scanner.au"
    ''' <summary>0.2 s of audio per block, as the sound-card capture uses.</summary>
    Private Const BlockSamples As Integer = 1600
    ''' <summary>With no audio packet for this long the session counts as lost.</summary>
    Private Const NoAudioTimeoutMs As Integer = 10000
    Private Const KeepAliveMs As Integer = 25000
    ''' <summary>15 dB gain when URLAudioGain is on.</summary>
    Private Const Gain15dB As Double = 5.623

    Private ReadOnly _Host As String
    Private ReadOnly _Port As Integer
    Private ReadOnly _URL As String
    Private _Thread As Thread
    Private _Disposed As Boolean
    Private _Tcp As TcpClient
    Private _Udp As UdpClient
    Private _Stream As NetworkStream
    Private _Session As String = String.Empty
    Private _CSeq As Integer
    Private ReadOnly _Block(BlockSamples - 1) As Short
    Private _BlockCount As Integer

    ''' <summary>
    ''' URL is the scanner's address as entered in the Ethernet audio setup: "192.168.1.5",
    ''' "192.168.1.5:554" or a full "rtsp://…" address. The block size is set at once, because the
    ''' capture side is built right after this.
    ''' </summary>
    Public Sub New(ByVal URL As String)
        URLAudioBytes = BlockSamples * 2
        URLAudioTCPConnected = False
        URLAudioUDPConnected = False

        Dim s As String = If(URL, String.Empty).Trim
        If s.StartsWith("rtsp://") Then s = s.Substring(7)
        Dim Path As String = DefaultPath
        Dim i As Integer = s.IndexOf("/"c)
        If i > -1 Then
            If s.Length > i + 1 Then Path = s.Substring(i + 1)
            s = s.Substring(0, i)
        End If
        _Port = DefaultRTSPPort
        i = s.LastIndexOf(":"c)
        If i > -1 AndAlso IsNumericStr(s.Substring(i + 1)) Then
            _Port = CInt(s.Substring(i + 1))
            s = s.Substring(0, i)
        End If
        _Host = s
        _URL = "rtsp://" & _Host & ":" & _Port & "/" & Path

        ' Timing of the gap starts with the first client, so a scanner that never sends is
        ' reported too; a rebuilt client carries on timing the same gap.
        Dim sw As Stopwatch = URLAudioSW
        If sw IsNot Nothing AndAlso Not sw.IsRunning Then sw.Start()

        _Thread = New Thread(AddressOf Run)
        _Thread.IsBackground = True
        _Thread.Name = "URL Audio"
        _Thread.Start()
    End Sub

    ''' <summary>
    ''' Ends the session. Does not wait for the receive thread, which may itself be waiting on the
    ''' main form that calls this.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _Disposed Then Exit Sub
        _Disposed = True
        Try
            If _Stream IsNot Nothing AndAlso _Session <> String.Empty Then
                _Stream.WriteTimeout = 500
                SendRequest("TEARDOWN", _URL, "Session: " & _Session & vbCrLf)
            End If
        Catch ex As Exception
        End Try
        CloseSockets()
        URLAudioTCPConnected = False
        URLAudioUDPConnected = False
    End Sub

    Private Sub CloseSockets()
        Try
            If _Udp IsNot Nothing Then _Udp.Close()
        Catch ex As Exception
        End Try
        Try
            If _Tcp IsNot Nothing Then _Tcp.Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Log(ByVal Text As String)
        RaiseEvent UpdateGUI(51, New String() {"EA", Text})
    End Sub

#Region " Session "

    Private Sub Run()
        Dim Reason As String = String.Empty
        Try
            _Tcp = New TcpClient
            Dim ar As IAsyncResult = _Tcp.BeginConnect(_Host, _Port, Nothing, Nothing)
            If Not ar.AsyncWaitHandle.WaitOne(5000) OrElse _Disposed Then Throw New IOException("No answer from " & _Host & ":" & _Port)
            _Tcp.EndConnect(ar)
            _Stream = _Tcp.GetStream
            _Stream.ReadTimeout = 5000
            _Stream.WriteTimeout = 5000

            Dim Headers As New Dictionary(Of String, String)
            Dim Body As String = String.Empty

            Request("OPTIONS", _URL, String.Empty, Headers, Body)
            Request("DESCRIBE", _URL, "Accept: application/sdp" & vbCrLf, Headers, Body)

            ' The audio track's address: the SDP's control attribute, relative to the base URL.
            Dim Track As String = _URL
            For Each Line As String In Body.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If Line.StartsWith("a=control:") Then
                    Dim c As String = Line.Substring(10).Trim
                    If c.StartsWith("rtsp://") Then
                        Track = c
                    ElseIf c <> "*" Then
                        Track = _URL.TrimEnd("/"c) & "/" & c
                    End If
                End If
            Next

            _Udp = New UdpClient(New IPEndPoint(IPAddress.Any, 0))
            Dim ClientPort As Integer = CType(_Udp.Client.LocalEndPoint, IPEndPoint).Port
            Request("SETUP", Track, "Transport: RTP/AVP;unicast;client_port=" & ClientPort & "-" & (ClientPort + 1) & vbCrLf, Headers, Body)
            If Not Headers.TryGetValue("session", _Session) Then Throw New IOException("No session from " & _Host)
            _Session = _Session.Split(";"c)(0).Trim

            Request("PLAY", _URL, "Session: " & _Session & vbCrLf & "Range: npt=0.000-" & vbCrLf, Headers, Body)

            URLAudioTCPConnected = True
            Log("Audio Connected " & _URL)

            ReceiveAudio()

            If Not _Disposed Then Reason = "No Audio Received"
        Catch ex As Exception
            If Not _Disposed Then Reason = ex.Message
        End Try

        CloseSockets()
        URLAudioTCPConnected = False
        URLAudioUDPConnected = False
        If _Disposed Then Exit Sub

        ' The main form rebuilds the client after a pause, so a scanner that is off is not
        ' hammered.
        Log("Audio Disconnected " & _URL & " - " & Reason)
        For i As Integer = 1 To 50
            Thread.Sleep(100)
            If _Disposed Then Exit Sub
        Next
        RaiseEvent UpdateGUI(37, True)
    End Sub

    ''' <summary>
    ''' Reads RTP packets until the client is disposed or the audio stops for NoAudioTimeoutMs. The
    ''' session is kept alive with OPTIONS requests.
    ''' </summary>
    Private Sub ReceiveAudio()
        Dim Remote As New IPEndPoint(IPAddress.Any, 0)
        Dim LastPacket As Stopwatch = Stopwatch.StartNew
        Dim KeepAlive As Stopwatch = Stopwatch.StartNew
        _Udp.Client.ReceiveTimeout = 1000

        Do Until _Disposed
            Dim Packet As Byte() = Nothing
            Try
                Packet = _Udp.Receive(Remote)
            Catch ex As SocketException
                If _Disposed Then Exit Sub
                If ex.SocketErrorCode <> SocketError.TimedOut AndAlso ex.SocketErrorCode <> SocketError.WouldBlock Then Throw
            End Try

            If Packet IsNot Nothing AndAlso DecodeRTP(Packet) Then
                LastPacket.Restart()
                If Not URLAudioUDPConnected Then URLAudioUDPConnected = True
                AudioArrived()
            ElseIf LastPacket.ElapsedMilliseconds > NoAudioTimeoutMs Then
                URLAudioUDPConnected = False
                Exit Sub
            End If

            If KeepAlive.ElapsedMilliseconds > KeepAliveMs Then
                KeepAlive.Restart()
                Dim Headers As New Dictionary(Of String, String)
                Request("OPTIONS", _URL, "Session: " & _Session & vbCrLf, Headers, String.Empty)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Restarts the gap timer. After a gap of a second or more (the main form has then logged the
    ''' loss and set its flags), the return is logged and the flags are cleared for the next loss.
    ''' </summary>
    Private Sub AudioArrived()
        Dim sw As Stopwatch = URLAudioSW
        If URLAudio1secFlag OrElse URLAudio30secFlag Then
            Dim Gap As Double = If(sw Is Nothing, 0, sw.Elapsed.TotalSeconds)
            URLAudio1secFlag = False
            URLAudio30secFlag = False
            Log("Audio Restored After " & TimeSpan.FromSeconds(Gap).ToString("d\:hh\:mm\:ss\.f"))
        End If
        If sw IsNot Nothing Then sw.Restart()
    End Sub

    Private Sub SendRequest(ByVal Method As String, ByVal URL As String, ByVal ExtraHeaders As String)
        _CSeq += 1
        Dim Text As String = Method & " " & URL & " RTSP/1.0" & vbCrLf &
            "CSeq: " & _CSeq & vbCrLf &
            "User-Agent: " & ProgramName & vbCrLf &
            ExtraHeaders & vbCrLf
        Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Text)
        _Stream.Write(Bytes, 0, Bytes.Length)
    End Sub

    ''' <summary>Sends one request and reads its reply; anything but 200 throws.</summary>
    Private Sub Request(ByVal Method As String, ByVal URL As String, ByVal ExtraHeaders As String, ByVal Headers As Dictionary(Of String, String), ByRef Body As String)
        SendRequest(Method, URL, ExtraHeaders)

        Headers.Clear()
        Dim Status As String = ReadLine()
        Do
            Dim Line As String = ReadLine()
            If Line = String.Empty Then Exit Do
            Dim i As Integer = Line.IndexOf(":"c)
            If i > 0 Then Headers(Line.Substring(0, i).Trim.ToLowerInvariant) = Line.Substring(i + 1).Trim
        Loop

        Body = String.Empty
        Dim Length As String = Nothing
        If Headers.TryGetValue("content-length", Length) AndAlso IsNumericStr(Length) Then
            Dim Buffer(CInt(Length) - 1) As Byte
            Dim Got As Integer
            Do While Got < Buffer.Length
                Dim n As Integer = _Stream.Read(Buffer, Got, Buffer.Length - Got)
                If n <= 0 Then Throw New IOException("Connection closed by " & _Host)
                Got += n
            Loop
            Body = Encoding.ASCII.GetString(Buffer)
        End If

        Dim Parts As String() = Status.Split(" "c)
        If Parts.Length < 2 OrElse Parts(1) <> "200" Then Throw New IOException(Method & ": " & Status)
    End Sub

    Private Function ReadLine() As String
        Dim SB As New StringBuilder
        Do
            Dim b As Integer = _Stream.ReadByte
            If b < 0 Then Throw New IOException("Connection closed by " & _Host)
            If b = 10 Then Exit Do
            If b <> 13 Then SB.Append(ChrW(b))
        Loop
        Return SB.ToString
    End Function

#End Region

#Region " Audio "

    ''' <summary>
    ''' Takes the u-law payload out of one RTP packet (version 2, payload type 0) and adds it to the
    ''' current block; every full block is raised through AudioReceived. Returns False for anything
    ''' that is not such a packet.
    ''' </summary>
    Private Function DecodeRTP(ByVal Packet As Byte()) As Boolean
        If Packet.Length < 12 OrElse (Packet(0) >> 6) <> 2 OrElse (Packet(1) And &H7F) <> 0 Then Return False

        Dim Start As Integer = 12 + 4 * (Packet(0) And &HF)
        If (Packet(0) And &H10) <> 0 Then
            If Packet.Length < Start + 4 Then Return False
            Start += 4 + 4 * ((CInt(Packet(Start + 2)) << 8) Or Packet(Start + 3))
        End If
        Dim Finish As Integer = Packet.Length
        If (Packet(0) And &H20) <> 0 Then Finish -= Packet(Packet.Length - 1)
        If Start > Finish Then Return False

        Dim Gain As Boolean = URLAudioGain
        For i As Integer = Start To Finish - 1
            Dim Sample As Integer = MuLawToLinear(Packet(i))
            If Gain Then
                Sample = CInt(Sample * Gain15dB)
                If Sample > Short.MaxValue Then Sample = Short.MaxValue
                If Sample < Short.MinValue Then Sample = Short.MinValue
            End If
            _Block(_BlockCount) = CShort(Sample)
            _BlockCount += 1
            If _BlockCount = BlockSamples Then
                _BlockCount = 0
                RaiseEvent AudioReceived(CType(_Block.Clone, Short()))
            End If
        Next
        Return True
    End Function

    ''' <summary>G.711 u-law to 16-bit linear.</summary>
    Private Shared Function MuLawToLinear(ByVal u As Byte) As Integer
        Dim v As Integer = (Not u) And &HFF
        Dim Sign As Integer = v And &H80
        Dim Exponent As Integer = (v >> 4) And &H7
        Dim Mantissa As Integer = v And &HF
        Dim Magnitude As Integer = (((Mantissa << 3) + &H84) << Exponent) - &H84
        Return If(Sign <> 0, -Magnitude, Magnitude)
    End Function

#End Region

End Class
