' Streams MP3 audio to an internet radio server as a source client, for the ShoutCast and the
' Icecast2/Broadcastify server types. The constructor stores the stream settings, resets the
' shared byte counters and starts a background thread that logs in to the server. A one-minute
' timer meanwhile asks the server's admin page for the listener count. The caller feeds encoded
' audio to AudioMP3, which cuts it into fixed blocks and writes them once login has set
' _ClientConnected, carrying titles either inside the stream or through separate admin requests.
' Status reaches the form only through the UpdateGUI event, and Dispose clears the connected flag,
' closes the socket and stops the timer.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Timers
Imports System.Threading
Imports System.Web


Public Class SourceClient : Implements IDisposable

    Private AUDIOLENGTH As Integer

    Private _ServerType As String
    Private _Address As String
    Private _Name As String
    Private _Desc As String
    Private _Genre As String
    Private _WebSite As String
    Private _Port As String
    Private _Pass As String
    Private _Mount As String
    Private _FeedID As String
    ''' <summary>
    ''' True only after a login passes every check. AudioMP3 writes and the poll timer queries only
    ''' while it is set, and Dispose clears it.
    ''' </summary>
    Private _ClientConnected As Boolean
    ''' <summary>
    ''' For the Icecast2/Broadcastify types this selects icy or ice login headers and whether
    ''' AudioMP3 appends titles to the audio or sends them by admin request.
    ''' </summary>
    Private _MetaDataInBand As Boolean
    Private _mp3BitRate As Integer
    Private _Channels As String
    Private _SampleRate As Integer
    Private _TcpClient As TcpClient
    Private _PollServerTimer As System.Timers.Timer
    ''' <summary>
    ''' Code 51 carries a two-element string array of tag "SC" and status text. Code 48 reports a
    ''' failed login or lost connection, with "Reconnect" when it came from an exception or timeout.
    ''' Code 50 reports a successful login, and code 102 a listener count string.
    ''' </summary>
    Public Event UpdateGUI(ByVal Code As Integer, ByVal Data As Object)

    Public Sub New(ByVal ServerType As String, ByVal Address As String, ByVal Name As String, _
                   ByVal Desc As String, ByVal Genre As String, ByVal WebSite As String, ByVal Port As String, _
                   ByVal Pass As String, ByVal Mount As String, ByVal FeedID As String, ByVal MetaDataInBand As Boolean, _
                   ByVal mp3BitRate As Integer, ByVal Channels As String, ByVal SampleRate As Integer, ByVal CombineBytes As Integer)

        _ServerType = ServerType
        _Address = Address
        _Name = Name
        _Desc = Desc
        _Genre = Genre
        _WebSite = WebSite
        _Port = Port
        _Pass = Pass
        _Mount = Mount
        _FeedID = FeedID
        _MetaDataInBand = MetaDataInBand
        _mp3BitRate = mp3BitRate
        _Channels = Channels
        _SampleRate = SampleRate
        'number of MP3 bytes combined into one block per send (also the in-band metadata interval)
        AUDIOLENGTH = CombineBytes

        ' These counters and StartTimeSC live outside the class; each new client starts them over,
        ' and every send and read below adds to them.
        BytesTXSC = 0
        BytesRXSC = 0
        StartTimeSC = Date.Now

        ' Login runs on its own thread so the constructor returns at once. Audio given to AudioMP3
        ' before login finishes is cut into blocks but not sent.
        Dim t As New Thread(AddressOf ConnectToServer)
        t.Start()

        ' Fires every 60000 ms on a thread-pool thread; the handler ignores ticks until login has
        ' succeeded.
        _PollServerTimer = New System.Timers.Timer(60000)
        AddHandler _PollServerTimer.Elapsed, AddressOf PollServerTimerEvent
        _PollServerTimer.Start()

    End Sub

    Private Sub ConnectToServer()

        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture

        'the form's handler is attached once the constructor has returned
        Thread.Sleep(100)

        Try

            Dim SendBuffer() As Byte
            Dim ReceiveBuffer(0) As Byte
            Dim StringData As String
            StringData = String.Empty

            RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Started To Connect To A " & _ServerType & " Server"})

            ' The catch reports only when this object exists, so an exception thrown by the first
            ' status event above produces no further message.
            _TcpClient = New TcpClient
            ' VB array bounds are inclusive, so the buffer is one byte longer than
            ' ReceiveBufferSize; the same buffer is reused for every read in this method.
            ReceiveBuffer = New Byte(_TcpClient.ReceiveBufferSize) {}

            ' Under Option Compare Text these = tests ignore case, so "icecast2" also matches. The
            ' String.Contains checks further down are ordinal and case-sensitive.
            If _ServerType = "Broadcastify" OrElse _ServerType = "Icecast2" Then
                StringData = "SOURCE " & _Mount & " ICE/1.0" & vbCrLf
                StringData += "content-type: audio/mpeg" & vbCrLf
                ' Basic authentication uses the fixed user name "source" with the configured
                ' password, base64 encoded.
                StringData += "Authorization: Basic " & _
                    Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("source:" & _Pass)) & vbCrLf
                StringData += "Cache-Control:no-cache" & vbCrLf

                If _MetaDataInBand = True Then

                    StringData += "icy-name:" & _Name & vbCrLf
                    StringData += "icy-description:" & _Desc & vbCrLf
                    StringData += "icy-genre:" & _Genre & vbCrLf
                    StringData += "icy-pub:1" & vbCrLf
                    StringData += "icy-br:" & _mp3BitRate & vbCrLf
                    If _WebSite.Trim <> String.Empty Then
                        StringData += "icy-url:" & _WebSite & vbCrLf
                    End If
                    ' Tells the server to expect a metadata block after every AUDIOLENGTH bytes of
                    ' audio, which matches how AudioMP3 appends metadata to each block.
                    StringData += "icy-metaint:" & AUDIOLENGTH & vbCrLf

                Else

                    StringData += "ice-name: " & _Name & vbCrLf
                    StringData += "ice-description: " & _Desc & vbCrLf
                    StringData += "ice-genre: " & _Genre & vbCrLf
                    StringData += "ice-private: 0" & vbCrLf
                    StringData += "ice-public: 1" & vbCrLf
                    StringData += "ice-bitrate: " & _mp3BitRate & vbCrLf
                    StringData += "ice-url: " & _WebSite & vbCrLf
                    ' Any value other than Stereo, including an empty one, is announced as one
                    ' channel.
                    If _Channels = "Stereo" Then
                        StringData += "ice-audio-info: ice-samplerate=" & _SampleRate & _
                            ";ice-bitrate=" & _mp3BitRate & ";ice-channels=2" & vbCrLf
                    Else
                        StringData += "ice-audio-info: ice-samplerate=" & _SampleRate & _
                            ";ice-bitrate=" & _mp3BitRate & ";ice-channels=1" & vbCrLf
                    End If

                End If

                ' The blank line ends the header block; nothing is sent until the connect and
                ' write below.
                StringData += vbCrLf

                'connect
                _TcpClient.Connect(_Address, CInt(_Port))

                'send
                SendBuffer = System.Text.Encoding.ASCII.GetBytes(StringData)
                _TcpClient.GetStream.Write(SendBuffer, 0, SendBuffer.Length)
                BytesTXSC += CULng(SendBuffer.Length)


                'receive 
                BytesRXSC += CULng(_TcpClient.GetStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length))
                ' Only this one read is inspected for the server's answer, so the whole status
                ' must arrive in it.
                StringData = System.Text.Encoding.ASCII.GetString(ReceiveBuffer)

                ' The checks run in order: a known rejection message is reported first, otherwise
                ' any reply lacking "OK" is a failure. Each ends the thread with code 48 and an
                ' empty payload, unlike the exception path, which sends "Reconnect".
                If StringData.Contains("Authentication Required") Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Invalid Password Or Mount"})
                    RaiseEvent UpdateGUI(48, String.Empty)
                    Exit Sub
                ElseIf StringData.Contains("Mountpoint in use") Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Mountpoint In Use"})
                    RaiseEvent UpdateGUI(48, String.Empty)
                    Exit Sub
                ElseIf StringData.Contains("OK") = False Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Unable To Connect To A " & _ServerType & " Server"})
                    RaiseEvent UpdateGUI(48, String.Empty)
                    Exit Sub
                End If


            ElseIf _ServerType = "ShoutCast" Then

                ' This login has no request line: the password is the first line, followed by icy
                ' headers.
                StringData = _Pass & vbCrLf
                StringData += "content-type:audio/mpeg" & vbCrLf
                StringData += "Cache-Control:no-cache" & vbCrLf
                StringData += "Connection:Keep-Alive" & vbCrLf
                StringData += "icy-name:" & _Name & vbCrLf
                StringData += "icy-genre:" & _Genre & vbCrLf
                StringData += "icy-pub:1" & vbCrLf
                StringData += "icy-br:" & _mp3BitRate & vbCrLf
                If _WebSite.Trim <> String.Empty Then
                    StringData += "icy-url:" & _WebSite & vbCrLf
                End If
                StringData += "icy-aim:N/A" & vbCrLf
                StringData += "icy-irc:N/A" & vbCrLf
                ' The source connection below uses the configured port plus one, while both
                ' admin.cgi requests use the configured port itself; for example, port 8000
                ' streams on 8001.
                StringData += vbCrLf

                'connect
                _TcpClient.Connect(_Address, CInt(_Port) + 1)

                'send
                SendBuffer = System.Text.Encoding.ASCII.GetBytes(StringData)
                _TcpClient.GetStream.Write(SendBuffer, 0, SendBuffer.Length)
                BytesTXSC += CULng(SendBuffer.Length)

                'receive 
                BytesRXSC += CULng(_TcpClient.GetStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length))
                StringData = System.Text.Encoding.ASCII.GetString(ReceiveBuffer)

                ' Lower-casing makes this match case-insensitive, since String.Contains ignores
                ' Option Compare Text.
                If StringData.ToLower.Contains("invalid password") Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Invalid Password"})
                    RaiseEvent UpdateGUI(48, String.Empty)
                    Exit Sub
                ElseIf StringData.Contains("OK2") = False Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Unable To Connect To A " & _ServerType & " Server"})
                    RaiseEvent UpdateGUI(48, String.Empty)
                    Exit Sub
                End If

                'we have to close out this connection and open a new one
                Using tc As New TcpClient
                    ' A second, short-lived connection posts the current title through admin.cgi
                    ' while the source connection stays open.
                    tc.Connect(_Address, CInt(_Port))
                    'GET /admin.cgi?pass=PASSWORD&mode=updinfo&song=SONGTITLE HTTP/1.0 
                    StringData = "GET /admin.cgi?pass=" & _Pass & "&mode=updinfo&song=" & _
                        HttpUtility.UrlEncode(Main.MetaDataWebPageSC).Trim & " HTTP/1.0" & vbCrLf
                    StringData += "User-Agent: (Mozilla Compatible)" & vbCrLf
                    StringData += vbCrLf

                    SendBuffer = System.Text.Encoding.ASCII.GetBytes(StringData)
                    tc.GetStream.Write(SendBuffer, 0, SendBuffer.Length)
                    BytesTXSC += CULng(SendBuffer.Length)

                    BytesRXSC += CULng(tc.GetStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length))
                    StringData = System.Text.Encoding.ASCII.GetString(ReceiveBuffer)

                    'Icecast's SHOUTcast-compatible port answers admin.cgi over HTTP instead of "OK2" (before any
                    'audio with "400 - Source does not exist"); SendMetadataOutBand sends the title with the first audio
                    If StringData.Contains("OK2") = False AndAlso StringData.StartsWith("HTTP/") = False Then
                        RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Unable To Connect To A " & _ServerType & " Server"})
                        RaiseEvent UpdateGUI(48, String.Empty)
                        Exit Sub
                    End If

                    tc.Close()
                End Using

            End If

            ' Reached once the chosen branch passed its checks. A server type matching neither
            ' branch also ends up here and is marked connected without any socket being opened.
            _ClientConnected = True
            RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Connected To A " & _ServerType & " Server"})
            RaiseEvent UpdateGUI(50, String.Empty)

        Catch ex As Exception
            ' Any exception after the TcpClient exists, such as a refused connect or a non-numeric
            ' port failing CInt, reports failure with "Reconnect".
            If _TcpClient IsNot Nothing Then
                RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Unable To Connect To A " & _ServerType & " Server"})
                RaiseEvent UpdateGUI(48, "Reconnect")
            End If
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Holds the metadata bytes last sent in-band, so a repeat can be replaced by a single zero
    ''' byte.
    ''' </summary>
    Private LastInBandMetaData() As Byte

    ''' <summary>
    ''' called to send audio to the server
    ''' </summary>
    Public Sub AudioMP3(ByVal AudioBuffer() As Byte)

        ' Static locals in an instance method are kept per instance. This one counts consecutive
        ' failed sends, and AudioBuffer2 holds bytes still waiting to fill a block.
        Static ClientDisconectedCount As Integer
        Static AudioBuffer2() As Byte = New Byte(-1) {}

        ' Appends the new chunk to the pending bytes. For example, with AUDIOLENGTH 8192, 5000
        ' pending bytes plus a 4000-byte chunk make 9000; one 8192-byte block is taken below and
        ' 808 bytes wait for the next call.
        ReDim Preserve AudioBuffer2(AudioBuffer2.Length + AudioBuffer.Length - 1)
        Array.Copy(AudioBuffer, 0, AudioBuffer2, AudioBuffer2.Length - AudioBuffer.Length, AudioBuffer.Length)

        ' With less than one full block, everything stays pending and nothing is sent.
        If AudioBuffer2.Length < AUDIOLENGTH Then Exit Sub

        Dim AudioBuffer3(AUDIOLENGTH - 1) As Byte
        Dim AudioBuffer4(AudioBuffer2.Length - AUDIOLENGTH - 1) As Byte

        Array.Copy(AudioBuffer2, 0, AudioBuffer3, 0, AUDIOLENGTH)
        Array.Copy(AudioBuffer2, AUDIOLENGTH, AudioBuffer4, 0, AudioBuffer2.Length - AUDIOLENGTH)

        ' The block leaves the pending bytes whether or not the client is connected, so audio
        ' arriving before login or after a disconnect is discarded rather than queued.
        AudioBuffer2 = AudioBuffer4
        AudioBuffer = AudioBuffer3


        Try

            If _ClientConnected = True Then

                If _ServerType = "Broadcastify" OrElse _ServerType = "Icecast2" Then

                    If _MetaDataInBand = False Then

                        _TcpClient.GetStream.Write(AudioBuffer, 0, AudioBuffer.Length)
                        BytesTXSC += CULng(AudioBuffer.Length)

                        'send meta data out of band
                        SendMetadataOutBand()

                    Else

                        'in-band for broadcastify -new 10/19/2009
                        Dim MetaDataAudioSC As Byte() = Main.MetaDataBytesSC
                        ' When ArraysEqual reports the title bytes unchanged, one zero length byte
                        ' goes after the block instead, meaning no new metadata in the ICY stream
                        ' format.
                        If ArraysEqual(LastInBandMetaData, MetaDataAudioSC) = True Then
                            MetaDataAudioSC = Encoding.ASCII.GetBytes(ChrW(CByte(0)))
                        Else
                            LastInBandMetaData = MetaDataAudioSC
                        End If

                        ' The metadata must follow exactly AUDIOLENGTH audio bytes, so it is
                        ' joined to the block before the single write.
                        AudioBuffer = CombineBytes(AudioBuffer, MetaDataAudioSC)

                        _TcpClient.GetStream.Write(AudioBuffer, 0, AudioBuffer.Length)
                        BytesTXSC += CULng(AudioBuffer.Length)

                    End If

                ElseIf _ServerType = "ShoutCast" Then

                    'send audio
                    _TcpClient.GetStream.Write(AudioBuffer, 0, AudioBuffer.Length)
                    BytesTXSC += CULng(AudioBuffer.Length)

                    'send meta data out of band
                    SendMetadataOutBand()

                End If

                ' A completed write resets the failure count that drives the timeout report.
                ClientDisconectedCount = 0

            End If

        Catch ex As Exception

            ClientDisconectedCount += 1

            'report a timeout when the client is gone, or after 10 failed attempts
            If _ClientConnected = False OrElse _TcpClient.Connected = False OrElse ClientDisconectedCount > 9 Then
                RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client - " & _ServerType & " Timeout"})
                RaiseEvent UpdateGUI(48, "Reconnect")
            End If

        End Try

        'a chunk longer than a block leaves whole blocks waiting: send them too, so the output keeps up with the encoder
        If AudioBuffer2.Length >= AUDIOLENGTH Then AudioMP3(New Byte(-1) {})

    End Sub

    ''' <summary>
    ''' Holds the URL-encoded title last sent. It starts as Nothing, which Option Compare Text
    ''' treats as equal to an empty string, so an empty first title is never sent.
    ''' </summary>
    Private LastMetadata As String
    ''' <summary>
    ''' Called after each block written without in-band metadata. It sends the title only when it
    ''' changed, on a fresh connection to the admin port, and reads no reply.
    ''' </summary>
    Private Sub SendMetadataOutBand()

        Dim StringData As String = String.Empty
        Dim SendBuffer() As Byte
        Dim MetaData As String


        Try
            MetaData = HttpUtility.UrlEncode(Main.MetaDataWebPageSC).Trim

            If LastMetadata <> MetaData Then


                'open new connection for each meta data update
                'shoutcast seems to close connection automatically if exists after meta data is updated
                Using t As New TcpClient

                    t.Connect(_Address, CInt(_Port))

                    ' Icecast2-type requests carry the mount and Basic authentication besides the
                    ' password in the query; the ShoutCast request carries only the password.
                    If _ServerType = "Broadcastify" OrElse _ServerType = "Icecast2" Then
                        StringData = "GET /admin/metadata?pass=" & _Pass & "&mode=updinfo&mount=" & _Mount & "&song=" & MetaData & " HTTP/1.0" & vbCrLf
                        StringData += "Authorization: Basic " & _
                            Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("source:" & _Pass)) & vbCrLf
                        StringData += "User-Agent: (Mozilla Compatible)" & vbCrLf
                        StringData += vbCrLf
                    ElseIf _ServerType = "ShoutCast" Then
                        StringData = "GET /admin.cgi?pass=" & _Pass & "&mode=updinfo&song=" & MetaData & " HTTP/1.0" & vbCrLf
                        StringData += "User-Agent: (Mozilla Compatible)" & vbCrLf
                        StringData += vbCrLf
                    End If

                    SendBuffer = System.Text.Encoding.ASCII.GetBytes(StringData)
                    t.GetStream.Write(SendBuffer, 0, SendBuffer.Length)
                    BytesTXSC += CULng(SendBuffer.Length)

                    t.Close()

                End Using

            End If

            ' Recorded only after the request was written without error. A failure jumps to the
            ' catch and leaves the old value, so the same title is tried again with the next
            ' block.
            LastMetadata = MetaData

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Becomes True after the first ShoutCast poll whose reply contains "HTTP/1.0 200 OK" and never
    ''' resets. From then on, polls use the viewxml query without page and sid.
    ''' </summary>
    Private ASCIISHOUTCASTV1Supported As Boolean
    ''' <summary>
    ''' Runs on the timer thread each minute while connected. Each tick opens its own admin
    ''' connection with 10-second send and receive timeouts, and any error is ignored until the next
    ''' tick.
    ''' </summary>
    Public Sub PollServerTimerEvent(ByVal source As Object, ByVal e As ElapsedEventArgs)

        If Not _ClientConnected Then Exit Sub

        Dim StringData As String = String.Empty
        Dim SendBuffer() As Byte
        Dim ReceiveBuffer() As Byte
        Dim StartLoc As Integer
        Dim EndLoc As Integer
        Dim s As String = String.Empty

        Using tc As New TcpClient
            Try

                tc.SendTimeout = 10000
                tc.ReceiveTimeout = 10000
                tc.Connect(_Address, CInt(_Port))

                If _ServerType = "Broadcastify" OrElse _ServerType = "Icecast2" Then

                    StringData = "GET /admin/listclients?mount=" & _Mount & " HTTP/1.0" & vbCrLf
                    StringData += "Authorization: Basic " & _
                        Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("source:" & _Pass)) & vbCrLf
                    StringData += vbCrLf

                ElseIf _ServerType = "ShoutCast" Then

                    If ASCIISHOUTCASTV1Supported = False Then
                        StringData = "GET /admin.cgi?pass=" & _Pass & "&mode=viewxml&page=3&sid=1 HTTP/1.0" & vbCrLf
                    Else
                        StringData = "GET /admin.cgi?pass=" & _Pass & "&mode=viewxml HTTP/1.0" & vbCrLf
                    End If

                    StringData += "User-Agent: (Mozilla Compatible)" & vbCrLf
                    StringData += vbCrLf

                End If

                'send
                SendBuffer = System.Text.Encoding.ASCII.GetBytes(StringData)
                tc.GetStream.Write(SendBuffer, 0, SendBuffer.Length)
                BytesTXSC += CULng(SendBuffer.Length)

                'receive
                ReceiveBuffer = New Byte(tc.ReceiveBufferSize) {}
                BytesRXSC += CULng(tc.GetStream.Read(ReceiveBuffer, 0, ReceiveBuffer.Length))
                s = System.Text.Encoding.ASCII.GetString(ReceiveBuffer)


                If _ServerType = "ShoutCast" Then
                    If s.Contains("HTTP/1.0 200 OK") = True Then
                        ASCIISHOUTCASTV1Supported = True
                    End If
                End If

                ' The count sits between CURRENTLISTENERS tags or, failing that, listeners tags
                ' matched in any case. If a tag pair is incomplete or missing, s keeps the whole
                ' reply and fails the numeric check below.
                If s.Contains("200 OK") Then

                    StartLoc = s.IndexOf("<CURRENTLISTENERS>")
                    If StartLoc > -1 Then
                        EndLoc = s.IndexOf("</CURRENTLISTENERS>")
                        If EndLoc > -1 Then
                            ' Mid is 1-based, and the 18-character tag at 0-based StartLoc ends
                            ' just before position StartLoc+19. For example,
                            ' "<CURRENTLISTENERS>5</CURRENTLISTENERS>" at 0 gives EndLoc 19 and
                            ' Mid(s, 19, 1) = "5".
                            s = Mid(s, StartLoc + 19, EndLoc - StartLoc - 18)
                        End If
                    ElseIf StartLoc = -1 Then
                        StartLoc = s.ToLower.IndexOf("<listeners>")
                        If StartLoc > -1 Then
                            EndLoc = s.ToLower.IndexOf("</listeners>")
                            If EndLoc > -1 Then
                                ' The same arithmetic applies to the 11-character tag:
                                ' "<listeners>7</listeners>" at 0 gives EndLoc 12 and Mid(s, 12,
                                ' 1) = "7".
                                s = Mid(s, StartLoc + 12, EndLoc - StartLoc - 11)
                            End If
                        End If
                    End If

                    ' For addresses containing either domain, the parsed value is discarded and
                    ' the count is downloaded from a listener URL built from _FeedID. This happens
                    ' only after the admin reply contained "200 OK".
                    If _Address.ToLower.Contains("radioreference.com") OrElse _
                        _Address.ToLower.Contains("broadcastify.com") Then
                        s = General.HttpDownloadString("http://api.broadcastify.com/listeners/feed/" & _FeedID, Nothing)
                    End If

                    ' Only a value IsNumericStr accepts raises the shared peak and goes out as
                    ' code 102; anything else is dropped without a message.
                    If IsNumericStr(s) = True Then
                        If PeakListenersSC < CInt(s) Then
                            PeakListenersSC = CInt(s)
                        End If
                        RaiseEvent UpdateGUI(102, s) 'send listener data to GUI
                    End If

                End If

                tc.Close()

            Catch ex As Exception
            End Try

        End Using

    End Sub

    '*********************************************************

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' On Error Resume Next lets each cleanup step run even if an earlier one throws.
        If Not Me.disposedValue Then
            If disposing Then
                On Error Resume Next

                If _ClientConnected = True Then
                    RaiseEvent UpdateGUI(51, New String() {"SC", "Source Client Disconnected"})
                End If

                ' Cleared before the socket closes, so AudioMP3 stops writing and poll ticks
                ' return at once.
                _ClientConnected = False

                If _TcpClient IsNot Nothing Then
                    _TcpClient.Close()
                    _TcpClient = Nothing
                End If

                If _PollServerTimer IsNot Nothing Then
                    ' Closing the timer stops further ticks, though a tick already running can
                    ' still finish.
                    _PollServerTimer.Close()
                    RemoveHandler _PollServerTimer.Elapsed, AddressOf PollServerTimerEvent
                End If

            End If
        End If
        ' Set even when disposing is False, so any later Dispose call skips cleanup.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
