Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports System.Web

''' <summary>
''' The built-in streaming web server (HTTP or HTTPS on one port). It serves the live MP3 stream
''' under the stream name, with ICY metadata for clients that ask for it, the stream description
''' page, and the files of the serve folder. "Serve Audio Stream" and "Serve Folders And Files"
''' each have a password that, when empty, leaves that part open to everyone; the super user
''' password opens both. Clients give the password with HTTP Basic authentication (any user
''' name). The stream listeners are the client grid rows.
''' </summary>
Public Class WebServer : Implements IDisposable

    'URL folder under which the serve folder's folders and files are served
    Private Const FOLDERURL As String = "/files/"

    'Most MP3 blocks a listener may have waiting before it is dropped as too slow
    Private Const MAXQUEUEDBLOCKS As Integer = 200

    'Server running flag
    Private _ServerRunning As Boolean

    Public _ServerPort As Integer

    Private _ServerListener As TcpListener
    Private _Secure As Boolean
    Private _RedirectHttpToHttps As Boolean
    Private _ServeFolder As String
    Private _Title As String
    Private _StreamDescription As String
    Private _HomePage As String
    Private _Comments As String
    Private _PasswordAudio As String
    Private _PasswordFolders As String
    Private _PasswordSuperUser As String
    Private _mp3BitRate As Integer
    Private _Channels As String
    Private _SampleRate As Integer
    Private _MaxConnections As Integer
    Private _StreamName As String
    Private _AlwaysServeStreamDescription As Boolean
    Private _CombineBytes As Integer
    Private _HtmlHeadTitle As String
    Private _Certificate As X509Certificate2

    'Stream listeners currently connected
    Private _Listeners As New List(Of WebServer_UserConnection)
    Private _InstanceCount As Integer
    Private _CountLock As New Object

    Public Event UpdateGUI(ByVal Code As Integer, ByVal Data As Object)

    ''' <summary>
    ''' Binds the port and starts accepting clients. The form passes String.Empty for NotUsed1 and
    ''' NotUsed2 and Nothing for Certificate; with Nothing, a secure server takes its certificate
    ''' from Certificates.GetCertificate. A problem that keeps the server from starting is
    ''' returned in Encoding (empty when it started).
    ''' </summary>
    Public Sub New(ByVal ServerPort As Integer, ByVal Secure As Boolean, ByVal RedirectHttpToHttps As Boolean,
                   ByVal ServeFolder As String, ByVal Title As String, ByVal StreamDescription As String,
                   ByVal HomePage As String, ByVal Comments As String, ByVal PasswordAudio As String,
                   ByVal NotUsed1 As String, ByVal NotUsed2 As String, ByVal PasswordFolders As String,
                   ByVal PasswordSuperUser As String, ByVal mp3BitRate As Integer, ByVal Channels As String,
                   ByVal SampleRate As Integer, ByVal MaxConnections As Integer, ByVal StreamName As String,
                   ByVal AlwaysServeStreamDescription As Boolean, ByVal CombineBytes As Integer,
                   ByVal HtmlHeadTitle As String, ByVal Certificate As Object, ByRef Encoding As String)

        _ServerPort = ServerPort
        _Secure = Secure
        _RedirectHttpToHttps = RedirectHttpToHttps
        _ServeFolder = ServeFolder
        _Title = Title
        _StreamDescription = StreamDescription
        _HomePage = HomePage
        _Comments = Comments
        _PasswordAudio = PasswordAudio
        _PasswordFolders = PasswordFolders
        _PasswordSuperUser = PasswordSuperUser
        _mp3BitRate = mp3BitRate
        _Channels = Channels
        _SampleRate = SampleRate
        _MaxConnections = MaxConnections
        _StreamName = StreamName
        _AlwaysServeStreamDescription = AlwaysServeStreamDescription
        _CombineBytes = CombineBytes
        _HtmlHeadTitle = HtmlHeadTitle
        _Certificate = TryCast(Certificate, X509Certificate2)

        BytesTXWS = 0
        BytesRXWS = 0
        StartTimeWS = Date.Now

        If _Secure AndAlso _Certificate Is Nothing Then
            Try
                _Certificate = Certificates.GetCertificate()
            Catch ex As Exception
                Encoding = "Web Server" & vbCr & vbCr & "Unable To Load The Certificate" & vbCr & vbCr & ex.Message
                Exit Sub
            End Try
            If _Certificate Is Nothing Then
                Encoding = "Web Server" & vbCr & vbCr & "Unable To Load The Certificate"
                Exit Sub
            End If
        End If

        Try
            'Listen for IPv6 connections, dual mode so IPv4 clients are accepted too
            _ServerListener = New TcpListener(IPAddress.IPv6Any, _ServerPort)
            _ServerListener.Server.DualMode = True
            _ServerListener.Start()
        Catch ex As SocketException
            _ServerListener = Nothing
            If ex.ErrorCode = 10048 Then
                Encoding = "Web Server" & vbCr & vbCr & "Port " & _ServerPort & " In Use" & vbCr & vbCr & "Check If Another Application Is Using The Port"
            Else
                Encoding = "Web Server" & vbCr & vbCr & ex.Message
            End If
            Exit Sub
        End Try

        _ServerRunning = True

        Dim t As New Thread(AddressOf ListenForConnections)
        t.IsBackground = True
        t.Start()

    End Sub

    ''' <summary>
    ''' Listens for a new connection from a client.
    ''' </summary>
    Private Sub ListenForConnections()
        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture

        ' The handler of WebServer1 is attached once the constructor has returned.
        Thread.Sleep(100)
        RaiseEvent UpdateGUI(51, New String() {"WS", "Web Server Started On Port " & _ServerPort & If(_Secure, " (HTTPS)", " (HTTP)")})

        Try
            Do
                If _ServerRunning = False Then Exit Do
                'a thread of its own per client, since a stream listener keeps it for as long as it listens
                'a failed accept while running is skipped and listening goes on
                Dim Client As TcpClient = Nothing
                Try
                    Client = _ServerListener.AcceptTcpClient
                Catch exAccept As SocketException When _ServerRunning
                    Continue Do
                End Try
                Dim t As New Thread(AddressOf HandleClientConnections)
                t.IsBackground = True
                t.Start(Client)
            Loop
        Catch ex As Exception
            ' Dispose stops the listener, which makes AcceptTcpClient throw.
        End Try

    End Sub

    ''' <summary>
    ''' Handles one client connection: TLS or the redirect to HTTPS, the request, the answer.
    ''' A stream listener stays on this thread until it goes away.
    ''' </summary>
    Private Sub HandleClientConnections(ByVal State As Object)
        Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture

        Dim cUserConnection As New WebServer_UserConnection(CType(State, TcpClient))
        cUserConnection.TCPClient.ReceiveTimeout = 15000
        cUserConnection.TCPClient.SendTimeout = 15000

        Try
            If _ServerRunning = False Then Exit Try

            If _Secure Then
                If cUserConnection.PeekFirstByte = 22 Then
                    Try
                        cUserConnection.AuthenticateAsServer(_Certificate)
                    Catch ex As Exception
                        RaiseEvent UpdateGUI(51, New String() {"WS", "HTTPS Handshake Failed - " & cUserConnection.RemoteEndPoint})
                        Exit Try
                    End Try
                ElseIf _RedirectHttpToHttps Then
                    'plain HTTP on the secure port: send the client to the same address over HTTPS
                    Dim Bytes As Byte() = cUserConnection.ReceiveRequest
                    If Bytes Is Nothing Then Exit Try
                    CountRX(Bytes.Length)
                    Dim Request As HTTPRequestHeaders = ParseHTTPHeader(Bytes)
                    Dim Host As String = Request.Host
                    If Host = String.Empty Then Host = "localhost:" & _ServerPort
                    SendResponse(cUserConnection, "301 Moved Permanently", "text/html", "<html><body>Moved to HTTPS</body></html>",
                                 "Location: https://" & Host & Request.RawFileName & vbCrLf)
                    Exit Try
                Else
                    Exit Try
                End If
            End If

            Dim RequestBytes As Byte() = cUserConnection.ReceiveRequest
            If RequestBytes Is Nothing Then Exit Try
            CountRX(RequestBytes.Length)

            ProcessData(cUserConnection, ParseHTTPHeader(RequestBytes))

        Catch ex As Exception
            SendResponse(cUserConnection, "500 Internal Server Error", "text/html", ErrorPage("Internal Server Error", HttpUtility.HtmlEncode(ex.Message)))
        Finally
            cUserConnection.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Parses the request line and the header lines the server uses.
    ''' </summary>
    Private Function ParseHTTPHeader(ByVal Bytes As Byte()) As HTTPRequestHeaders
        Dim cHTTPRequestHeaders1 As HTTPRequestHeaders
        cHTTPRequestHeaders1.Method = String.Empty
        cHTTPRequestHeaders1.RawFileName = "/"
        cHTTPRequestHeaders1.FileName = "/"
        cHTTPRequestHeaders1.Host = String.Empty
        cHTTPRequestHeaders1.UserAgent = String.Empty
        cHTTPRequestHeaders1.Password = String.Empty
        cHTTPRequestHeaders1.IcyMetaData = False

        Dim sHeaders() As String = Encoding.UTF8.GetString(Bytes).Replace(vbCrLf, vbLf).Split(CChar(vbLf))

        'request line: METHOD /path?query HTTP/1.x
        Dim RequestLine() As String = sHeaders(0).Split(" "c)
        cHTTPRequestHeaders1.Method = RequestLine(0).ToUpper
        If RequestLine.Length > 1 Then
            cHTTPRequestHeaders1.RawFileName = RequestLine(1)
            Dim Path As String = RequestLine(1)
            If Path.Contains("?") Then Path = Path.Substring(0, Path.IndexOf("?"))
            cHTTPRequestHeaders1.FileName = HttpUtility.UrlDecode(Path)
        End If

        For i As Integer = 1 To sHeaders.Length - 1
            Dim sLine As String = sHeaders(i)
            Dim k As Integer = sLine.IndexOf(":")
            If k < 1 Then Continue For
            Dim Value As String = sLine.Substring(k + 1).Trim
            Select Case sLine.Substring(0, k).Trim.ToLower
                Case "host"
                    cHTTPRequestHeaders1.Host = Value
                Case "user-agent"
                    cHTTPRequestHeaders1.UserAgent = Value
                Case "icy-metadata"
                    cHTTPRequestHeaders1.IcyMetaData = (Value = "1")
                Case "authorization"
                    'Basic base64(user:password); only the password counts
                    If Value.StartsWith("Basic ") Then
                        Try
                            Dim UserPass As String = Encoding.UTF8.GetString(Convert.FromBase64String(Value.Substring(6).Trim))
                            cHTTPRequestHeaders1.Password = UserPass.Substring(UserPass.IndexOf(":") + 1)
                        Catch ex As Exception
                        End Try
                    End If
            End Select
        Next

        Return cHTTPRequestHeaders1
    End Function

    ''' <summary>
    ''' Answers the request: the stream description page, the stream, or the serve folder.
    ''' </summary>
    Private Sub ProcessData(ByVal cUserConnection As WebServer_UserConnection, ByVal Request As HTTPRequestHeaders)

        If Request.FileName = "/" Then
            If _AlwaysServeStreamDescription = False AndAlso Not Authorized(Request.Password, _PasswordAudio) Then
                SendUnauthorized(cUserConnection, Request, "Audio Stream")
                Exit Sub
            End If
            SendResponse(cUserConnection, "200 OK", "text/html", ServeWebPage())

        ElseIf Request.FileName = "/" & _StreamName Then
            If Not Authorized(Request.Password, _PasswordAudio) Then
                SendUnauthorized(cUserConnection, Request, "Audio Stream")
                Exit Sub
            End If
            ServeAudio(cUserConnection, Request)

        ElseIf _ServeFolder <> String.Empty AndAlso (Request.FileName & "/").StartsWith(FOLDERURL) Then
            If Not Authorized(Request.Password, _PasswordFolders) Then
                SendUnauthorized(cUserConnection, Request, "Folders And Files")
                Exit Sub
            End If
            ServeFolders(cUserConnection, Request)

        Else
            SendNotFound(cUserConnection, Request)
        End If

    End Sub

    ''' <summary>
    ''' An empty password leaves that part open (None=On); the super user password opens all.
    ''' </summary>
    Private Function Authorized(ByVal Password As String, ByVal Required As String) As Boolean
        If Required = String.Empty Then Return True
        If Password = Required Then Return True
        If _PasswordSuperUser <> String.Empty AndAlso Password = _PasswordSuperUser Then Return True
        Return False
    End Function

    Private Sub SendUnauthorized(ByVal cUserConnection As WebServer_UserConnection, ByVal Request As HTTPRequestHeaders, ByVal Realm As String)
        If Request.Password <> String.Empty Then
            RaiseEvent UpdateGUI(51, New String() {"WS", "Invalid Password - " & cUserConnection.RemoteEndPoint & " - " & Request.FileName})
        End If
        SendResponse(cUserConnection, "401 Unauthorized", "text/html", ErrorPage("Password Required", "This page needs a password."),
                     "WWW-Authenticate: Basic realm=""" & Realm & """" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Sends the live stream to one listener until it goes away or the server stops. The
    ''' listener is a row in the client grid while it is connected.
    ''' </summary>
    Private Sub ServeAudio(ByVal cUserConnection As WebServer_UserConnection, ByVal Request As HTTPRequestHeaders)

        'hold the maximum connections: the listeners are the client grid rows
        If _MaxConnections > -1 Then
            Dim Rows As List(Of DataGridViewRow) = TryCast(Main.fMain.UpdateGUI(40, Nothing), List(Of DataGridViewRow))
            If Rows IsNot Nothing AndAlso Rows.Count >= _MaxConnections Then
                RaiseEvent UpdateGUI(51, New String() {"WS", "Maximum Connections Reached - " & cUserConnection.RemoteEndPoint})
                SendResponse(cUserConnection, "503 Service Unavailable", "text/html", ErrorPage("Maximum Connections Reached", "The server has reached its maximum number of connections. Try again later."))
                Exit Sub
            End If
        End If

        Dim sb As New StringBuilder
        sb.Append("HTTP/1.0 200 OK" & vbCrLf)
        sb.Append("Server: " & ProgramName & " " & VersionNumber & vbCrLf)
        sb.Append("Content-Type: audio/mpeg" & vbCrLf)
        sb.Append("Cache-Control: no-cache" & vbCrLf)
        sb.Append("icy-name: " & _Title & vbCrLf)
        sb.Append("icy-description: " & _StreamDescription & vbCrLf)
        If _HomePage <> String.Empty Then sb.Append("icy-url: " & _HomePage & vbCrLf)
        sb.Append("icy-br: " & _mp3BitRate & vbCrLf)
        sb.Append("ice-audio-info: ice-samplerate=" & _SampleRate & ";ice-bitrate=" & _mp3BitRate & ";ice-channels=" & If(_Channels = "Stereo", "2", "1") & vbCrLf)
        If Request.IcyMetaData Then sb.Append("icy-metaint: " & _CombineBytes & vbCrLf)
        sb.Append("Connection: close" & vbCrLf)
        sb.Append(vbCrLf)

        cUserConnection.IcyMetaData = Request.IcyMetaData
        If Not SendCounted(cUserConnection, Encoding.ASCII.GetBytes(sb.ToString)) Then Exit Sub

        Dim Count As Integer
        SyncLock _Listeners
            If _ServerRunning = False Then Exit Sub
            _InstanceCount += 1
            cUserConnection.Instance = CStr(_InstanceCount)
            _Listeners.Add(cUserConnection)
            Count = _Listeners.Count
        End SyncLock

        'row: time connected, address, user agent, instance (the grid splits on commas)
        RaiseEvent UpdateGUI(7, GetCurrentDateTime(1) & "," & cUserConnection.RemoteEndPoint & "," & Request.UserAgent.Replace(",", " ") & "," & cUserConnection.Instance)
        RaiseEvent UpdateGUI(51, New String() {"WS", "Client Connected - " & cUserConnection.RemoteEndPoint & " - " & Request.UserAgent})
        ListenersChanged(Count)

        Try
            Dim Block As Byte() = Nothing
            Do While _ServerRunning
                If Not cUserConnection.AudioQueue.TryTake(Block, 1000) Then
                    If cUserConnection.AudioQueue.IsCompleted Then Exit Do
                    Continue Do
                End If
                If Not SendCounted(cUserConnection, Block) Then Exit Do
            Loop
        Catch ex As Exception
        End Try

        SyncLock _Listeners
            _Listeners.Remove(cUserConnection)
            Count = _Listeners.Count
        End SyncLock

        If _ServerRunning Then
            RaiseEvent UpdateGUI(8, cUserConnection.Instance)
            RaiseEvent UpdateGUI(51, New String() {"WS", "Client Disconnected - " & cUserConnection.RemoteEndPoint})
            ListenersChanged(Count)
        End If

    End Sub

    Private Sub ListenersChanged(ByVal Count As Integer)
        If PeakListenersWS < Count Then PeakListenersWS = Count
        RaiseEvent UpdateGUI(103, CStr(Count)) 'send listener data to GUI
    End Sub

    Private AudioBuffer2() As Byte = New Byte(-1) {}

    ''' <summary>
    ''' Called with each encoded MP3 chunk. The bytes are combined into blocks of CombineBytes
    ''' octets (the ICY metadata interval), and each block goes to every listener, followed by the
    ''' metadata for listeners that asked for it: the whole block when the metadata has changed
    ''' since that listener last got it, otherwise a single zero octet.
    ''' </summary>
    Public Sub AudioMP3(ByVal Data As Byte())

        If _ServerRunning = False OrElse Data Is Nothing Then Exit Sub

        SyncLock _Listeners

            ReDim Preserve AudioBuffer2(AudioBuffer2.Length + Data.Length - 1)
            Array.Copy(Data, 0, AudioBuffer2, AudioBuffer2.Length - Data.Length, Data.Length)

            Do While AudioBuffer2.Length >= _CombineBytes

                Dim Block(_CombineBytes - 1) As Byte
                Dim Rest(AudioBuffer2.Length - _CombineBytes - 1) As Byte
                Array.Copy(AudioBuffer2, 0, Block, 0, _CombineBytes)
                Array.Copy(AudioBuffer2, _CombineBytes, Rest, 0, Rest.Length)
                AudioBuffer2 = Rest

                Dim MetaData As Byte() = Main.MetaDataBytesWS
                For Each Listener As WebServer_UserConnection In _Listeners
                    Dim ListenerBlock As Byte() = Block
                    If Listener.IcyMetaData Then
                        If ArraysEqual(Listener.LastMetaData, MetaData) = True OrElse MetaData Is Nothing Then
                            ListenerBlock = CombineBytes(Block, CByte(0))
                        Else
                            Listener.LastMetaData = MetaData
                            ListenerBlock = CombineBytes(Block, MetaData)
                        End If
                    End If
                    'a listener that can't keep up is dropped
                    If Listener.AudioQueue.Count > MAXQUEUEDBLOCKS Then
                        Listener.AudioQueue.CompleteAdding()
                    ElseIf Not Listener.AudioQueue.IsAddingCompleted Then
                        Listener.AudioQueue.Add(ListenerBlock)
                    End If
                Next

            Loop

        End SyncLock

    End Sub

    ''' <summary>
    ''' Serves a folder listing or a file from the serve folder. URLs under FOLDERURL map to the
    ''' serve folder; ".." is refused.
    ''' </summary>
    Private Sub ServeFolders(ByVal cUserConnection As WebServer_UserConnection, ByVal Request As HTTPRequestHeaders)

        Dim RelativeName As String = String.Empty
        If Request.FileName.Length > FOLDERURL.Length Then RelativeName = Request.FileName.Substring(FOLDERURL.Length)

        If RelativeName.Contains("..") Then
            SendNotFound(cUserConnection, Request)
            Exit Sub
        End If

        Dim LocalName As String = _ServeFolder & RelativeName.Replace("/", "\")

        If Directory.Exists(LocalName) Then

            If Not Request.FileName.EndsWith("/") Then
                SendResponse(cUserConnection, "301 Moved Permanently", "text/html", String.Empty, "Location: " & Request.FileName & "/" & vbCrLf)
                Exit Sub
            End If

            Dim sb As New StringBuilder
            sb.Append("<!DOCTYPE html>" & vbCrLf)
            sb.Append("<html lang='en'>" & vbCrLf)
            sb.Append("<head>" & vbCrLf)
            sb.Append("    <meta charset='UTF-8'>" & vbCrLf)
            sb.Append("    <title>" & _HtmlHeadTitle & "</title>" & vbCrLf)
            sb.Append("</head>" & vbCrLf)
            sb.Append("<body>" & vbCrLf)
            sb.Append("    <h3>" & HttpUtility.HtmlEncode(Request.FileName) & "</h3>" & vbCrLf)
            If Request.FileName <> FOLDERURL Then sb.Append("    <a href='../'>Parent Folder</a><br>" & vbCrLf)
            Dim Folder As New DirectoryInfo(LocalName)
            For Each SubFolder As DirectoryInfo In Folder.GetDirectories.OrderBy(Function(d) d.Name)
                sb.Append("    <a href='" & Uri.EscapeDataString(SubFolder.Name) & "/'>" & HttpUtility.HtmlEncode(SubFolder.Name) & "/</a><br>" & vbCrLf)
            Next
            For Each File1 As FileInfo In Folder.GetFiles.OrderBy(Function(f) f.Name)
                sb.Append("    <a href='" & Uri.EscapeDataString(File1.Name) & "'>" & HttpUtility.HtmlEncode(File1.Name) & "</a> " & File1.Length.ToString("#,##0") & " bytes<br>" & vbCrLf)
            Next
            sb.Append("</body>" & vbCrLf)
            sb.Append("</html>" & vbCrLf)
            SendResponse(cUserConnection, "200 OK", "text/html", sb.ToString)

        ElseIf File.Exists(LocalName) Then

            Using fs As New FileStream(LocalName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                If Not SendCounted(cUserConnection, ResponseHeader("200 OK", MimeMapping.GetMimeMapping(LocalName), fs.Length)) Then Exit Sub
                Dim ReadBuffer(65535) As Byte
                Do
                    Dim k As Integer = fs.Read(ReadBuffer, 0, ReadBuffer.Length)
                    If k <= 0 Then Exit Do
                    Dim Chunk(k - 1) As Byte
                    Array.Copy(ReadBuffer, Chunk, k)
                    If Not SendCounted(cUserConnection, Chunk) Then Exit Do
                Loop
            End Using

        Else
            SendNotFound(cUserConnection, Request)
        End If

    End Sub

    ''' <summary>
    ''' The stream description page: header, description, home page, comments, what is playing,
    ''' the stream link and, with a serve folder, the link to the folders and files.
    ''' </summary>
    Private Function ServeWebPage() As String
        Dim sb As New StringBuilder

        sb.Append("<!DOCTYPE html>" & vbCrLf)
        sb.Append("<html lang='en'>" & vbCrLf)
        sb.Append("<head>" & vbCrLf)
        sb.Append("    <meta charset='UTF-8'>" & vbCrLf)
        sb.Append("    <title>" & _HtmlHeadTitle & "</title>" & vbCrLf)
        sb.Append("    <style type='text/css'>" & vbCrLf)
        sb.Append("        body {font: 14px Arial; margin: 50 auto 0 auto; width: 600; text-align: left;}" & vbCrLf)
        sb.Append("    </style>" & vbCrLf)
        sb.Append("</head>" & vbCrLf)
        sb.Append("<body>" & vbCrLf)
        sb.Append("    <h1>" & _Title & "</h1>" & vbCrLf)
        sb.Append("    <p>" & _StreamDescription & "</p>" & vbCrLf)
        If _HomePage <> String.Empty Then sb.Append("    <p><a href='" & _HomePage & "'>" & _HomePage & "</a></p>" & vbCrLf)
        sb.Append("    <p>" & _Comments & "</p>" & vbCrLf)
        sb.Append("    <p>Now Playing: " & HttpUtility.HtmlEncode(Main.MetaDataWebPageWS) & "</p>" & vbCrLf)
        sb.Append("    <p><audio controls src='/" & _StreamName & "'></audio><br>" & vbCrLf)
        sb.Append("    <a href='/" & _StreamName & "'>Listen</a> - " & _mp3BitRate & " kbps, " & _SampleRate & " Hz, " & _Channels & "</p>" & vbCrLf)
        If _ServeFolder <> String.Empty Then sb.Append("    <p><a href='" & FOLDERURL & "'>Folders &amp; Files</a></p>" & vbCrLf)
        sb.Append("</body>" & vbCrLf)
        sb.Append("</html>" & vbCrLf)

        Return sb.ToString
    End Function

    Private Function ErrorPage(ByVal Heading As String, ByVal Text As String) As String
        Dim sb As New StringBuilder
        sb.Append("<!DOCTYPE html>" & vbCrLf)
        sb.Append("<html lang='en'>" & vbCrLf)
        sb.Append("<head>" & vbCrLf)
        sb.Append("    <meta charset='UTF-8'>" & vbCrLf)
        sb.Append("    <title>" & Heading & "</title>" & vbCrLf)
        sb.Append("</head>" & vbCrLf)
        sb.Append("<body>" & vbCrLf)
        sb.Append("    <h1>" & Heading & "</h1>" & vbCrLf)
        sb.Append("    " & Text & vbCrLf)
        sb.Append("</body>" & vbCrLf)
        sb.Append("</html>" & vbCrLf)
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Sends a whole answer: status line, headers (ExtraHeaders end in CRLF) and the body.
    ''' </summary>
    Private Sub SendResponse(ByVal cUserConnection As WebServer_UserConnection, ByVal Status As String, ByVal MimeType As String,
                             ByVal Body As String, Optional ByVal ExtraHeaders As String = "")
        Dim BodyBytes As Byte() = Encoding.UTF8.GetBytes(Body)
        If SendCounted(cUserConnection, ResponseHeader(Status, MimeType, BodyBytes.Length, ExtraHeaders)) Then SendCounted(cUserConnection, BodyBytes)
    End Sub

    ''' <summary>
    ''' Status line and headers of an answer whose body is Length octets (ExtraHeaders end in CRLF).
    ''' </summary>
    Private Function ResponseHeader(ByVal Status As String, ByVal MimeType As String, ByVal Length As Long,
                                    Optional ByVal ExtraHeaders As String = "") As Byte()
        Dim sb As New StringBuilder
        sb.Append("HTTP/1.1 " & Status & vbCrLf)
        sb.Append("Server: " & ProgramName & " " & VersionNumber & vbCrLf)
        sb.Append("Content-Type: " & MimeType & vbCrLf)
        sb.Append("Content-Length: " & Length & vbCrLf)
        sb.Append(ExtraHeaders)
        sb.Append("Connection: close" & vbCrLf)
        sb.Append(vbCrLf)
        Return Encoding.ASCII.GetBytes(sb.ToString)
    End Function

    Private Sub SendNotFound(ByVal cUserConnection As WebServer_UserConnection, ByVal Request As HTTPRequestHeaders)
        SendResponse(cUserConnection, "404 Not Found", "text/html", ErrorPage("File Not Found", "The file <font color='red'>" & HttpUtility.HtmlEncode(Request.FileName) & "</font> you are looking for might have been removed, had its name changed, or is temporarily unavailable."))
    End Sub

    Private Function SendCounted(ByVal cUserConnection As WebServer_UserConnection, ByVal Bytes As Byte()) As Boolean
        If Not cUserConnection.SendData(Bytes) Then Return False
        SyncLock _CountLock
            BytesTXWS += CULng(Bytes.Length)
        End SyncLock
        Return True
    End Function

    Private Sub CountRX(ByVal Length As Integer)
        SyncLock _CountLock
            BytesRXWS += CULng(Length)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Stops listening and closes every client. Sender names who or what stopped the server
    ''' (empty when it was the user).
    ''' </summary>
    Public Sub StopServer(Optional ByVal Sender As String = "")
        CloseAll()

        If String.IsNullOrEmpty(Sender) Then
            RaiseEvent UpdateGUI(51, New String() {"WS", "Web Server Stopped"})
        Else
            RaiseEvent UpdateGUI(51, New String() {"WS", "Web Server Stopped - " & Sender.Replace(vbCr & vbCr, " - ").Replace(vbCr, " ")})
        End If
    End Sub

    ''' <summary>
    ''' The running flag is cleared before the listener stops, so the exception this causes in
    ''' ListenForConnections is taken as a shutdown. Nothing here waits for the client threads.
    ''' </summary>
    Private Sub CloseAll()
        _ServerRunning = False
        Try
            If _ServerListener IsNot Nothing Then
                _ServerListener.Stop()
                _ServerListener = Nothing
            End If
        Catch ex As Exception
        End Try
        SyncLock _Listeners
            For Each Listener As WebServer_UserConnection In _Listeners
                Listener.Dispose()
            Next
            _Listeners.Clear()
        End SyncLock
    End Sub

    'Private Struct to contain the different
    'header info from the web client request
    Private Structure HTTPRequestHeaders
        Public Method As String
        Public RawFileName As String
        Public FileName As String
        Public Host As String
        Public UserAgent As String
        Public Password As String
        Public IcyMetaData As Boolean
    End Structure

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            CloseAll()
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
