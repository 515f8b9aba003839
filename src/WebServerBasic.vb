' Runs a minimal HTTP server. The constructor queues a thread-pool worker that binds a dual-mode
' IPv6 listener and loops on accepts, and each accepted client goes to another pool worker that
' wraps it in a WebServerBasic_UserConnection and reads one buffer. Received bytes are UTF-8
' decoded, URL-decoded and parsed into an HTTPRequestHeaders value. Paths under
' \.well-known\acme-challenge\ are answered with a text file's contents, any other request with a
' fixed title page, and exceptions with a 500 page. The _ServerRunning flag is shared across these
' threads: it is set after binding and cleared by Dispose to end the loop and drop late requests.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web

''' <summary>
''' Simple web server class handles multiple simultanious conections
''' and http GET and POST methods
''' </summary>
Public Class WebServerBasic : Implements IDisposable

    'Server running flag
    Public _ServerRunning As Boolean

    ''' <summary>
    ''' Created and started on the listener worker, then stopped and set to Nothing by Dispose; it
    ''' stays Nothing until that worker runs.
    ''' </summary>
    Private _ServerListener As TcpListener
    Private _ServerPort As Integer
    ''' <summary>
    ''' _Title and _HtmlHeadTitle both take the constructor's Title; ServeWebPage puts one in the
    ''' page body and the other in the head.
    ''' </summary>
    Private _Title As String
    Private _HtmlHeadTitle As String
    ''' <summary>
    ''' Passed unchanged as the second argument of InternalError, so a handler can decide whether to
    ''' display the text.
    ''' </summary>
    Private _ShowMessage As Boolean

    ''' <summary>
    ''' True once the listener has bound its port; False again after Dispose.
    ''' </summary>
    Public ReadOnly Property IsServerRunning As Boolean
        Get
            ' Becomes True only after TcpListener.Start succeeds, so a caller checking right after
            ' New sees False until the worker has bound the port; a bind failure leaves it False.
            Return _ServerRunning
        End Get
    End Property

    'Below are the error event handlers
    Public Event InternalError(ByVal Message As String, ByVal ShowMessage As Boolean)

    ''' <summary>
    ''' Returns before the port is bound, because binding happens later on a pool thread, so a port
    ''' conflict surfaces only through the InternalError event, never as an exception from New.
    ''' </summary>
    Public Sub New(ByVal ServerPort As Integer, ByVal Title As String,
                   ByVal ShowMessage As Boolean)

        _ServerPort = ServerPort
        _Title = Title
        _HtmlHeadTitle = Title
        _ShowMessage = ShowMessage

        'Start listening for clients in a different thread
        ThreadPool.QueueUserWorkItem(
            New WaitCallback(AddressOf ListenForConnections))
    End Sub


    ''' <summary>
    ''' Listens for a new connection from a client
    ''' </summary>
    ''' <param name="State"></param>
    ''' <remarks></remarks>
    Private Sub ListenForConnections(ByVal State As Object)
        'Update CurrentCulture For correct error messaging
        Thread.CurrentThread.CurrentCulture =
            System.Globalization.CultureInfo.InvariantCulture

        ' A failure to create, bind or start the listener skips the loop entirely; only
        ' SocketException is inspected below, and every other exception is swallowed.
        Try
            Thread.Sleep(10)

            'ListenforIPv6connections(nowontsupportIPv4connectionsthroughTcpListeneranymore)
            _ServerListener = New TcpListener(IPAddress.IPv6Any, _ServerPort)

            'ForceIPv6socketstobedual-mode(connsupportsIPv4andIPv6)
            _ServerListener.Server.DualMode = True
            _ServerListener.Start()

            ' Set only after Start, so while it is still False a SocketException comes either from
            ' binding or from the shutdown path, the only cases the outer handler reports.
            _ServerRunning = True

            'While the server is runnning continue to wait
            'for a connection
            Do
                ' Checked once per pass, so a Dispose during a blocking accept is noticed when
                ' AcceptTcpClient throws rather than here.
                If _ServerRunning = False Then Exit Do

                'Wait For a new connection in current thread; a failed
                'accept while running is skipped and listening goes on
                Dim oClient As TcpClient = Nothing
                ' A failed accept while running is retried; after Dispose clears the flag and
                ' stops the listener, the When filter is False, so the exception leaves the loop
                ' for the outer handler.
                Try
                    oClient = _ServerListener.AcceptTcpClient
                Catch exAccept As SocketException When _ServerRunning
                    Continue Do
                End Try

                'Start a New thread To handle the Client connection
                ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf _
                                       HandleClientConnections),
                                       CType(oClient,
                                       Object))

            Loop

            'Raise correct event according to the error raised
        Catch ex As SocketException
            ' Reporting happens only while the flag is False; 10048 is the Winsock
            ' address-already-in-use code, and any other error code raises nothing.
            If _ServerRunning = False Then
                Select Case ex.ErrorCode
                    Case 10048
                        RaiseEvent InternalError(
                             "Port " & _ServerPort & " in use" & vbCr & vbCr &
                             "Check if another application is using the port", _ShowMessage)
                End Select
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Handles new client connections from this server
    ''' </summary>
    ''' <param name="State">TCPClient from the requesting client</param>
    ''' <remarks></remarks>
    Private Sub HandleClientConnections(ByVal State As Object)
        ' One connection object per accepted client; both handlers are attached before
        ' StartReceive so events raised by the first read reach this server.
        Dim cUserConnection As New WebServerBasic_UserConnection(CType(State, TcpClient))
        AddHandler cUserConnection.ConnectionDataReceived, AddressOf OnConnectionDataReceived
        AddHandler cUserConnection.ConnectionClose, AddressOf OnConnectionClose
        ' Runs synchronously on this pool thread: the read, the parsing and the response all
        ' happen inside this call through the ConnectionDataReceived handler.
        cUserConnection.StartReceive(Nothing)
    End Sub

    'Private Variables
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Public Shared KeyAuthz As String = String.Empty

    ''' <summary>
    ''' Processes incoming data
    ''' </summary>
    ''' <param name="cUserConnection"></param>
    ''' <param name="Bytes"></param>
    ''' <remarks></remarks>
    Private Sub OnConnectionDataReceived(ByVal cUserConnection As WebServerBasic_UserConnection,
                                         ByVal Bytes() As Byte)
        'Stop processing data if we
        'shutdown the server while processing
        If _ServerRunning = False Then Exit Sub

        ' Pool threads keep whatever culture they last had, so it is reset here for
        ' culture-dependent calls such as the String.StartsWith checks in ParseHTTPHeader.
        Thread.CurrentThread.CurrentCulture =
            System.Globalization.CultureInfo.InvariantCulture
        Try
            'Initialize the client request header
            Dim cHTTPRequestHeaders1 As HTTPRequestHeaders = Nothing
            ' Assigning Nothing to the structure leaves every field Nothing; each is set to an
            ' empty string so later calls such as FileNameModified.StartsWith in ProcessData never
            ' run on a null field.
            cHTTPRequestHeaders1.Method = String.Empty
            cHTTPRequestHeaders1.Host = String.Empty
            cHTTPRequestHeaders1.HostModified = String.Empty
            cHTTPRequestHeaders1.FileName = String.Empty
            cHTTPRequestHeaders1.FileNameModified = String.Empty
            cHTTPRequestHeaders1.ContentLength = String.Empty
            cHTTPRequestHeaders1.PostData = String.Empty

            'String was UTF8 encoded: convert back to characters before processing.
            'UrlDecode url data before processing.
            ParseHTTPHeader(HttpUtility.UrlDecode(Encoding.UTF8.GetString(Bytes)), cUserConnection, cHTTPRequestHeaders1)
            'Process data
            ProcessData(cUserConnection, cHTTPRequestHeaders1, Bytes)
        Catch ex As Exception
            ' Any exception from parsing or processing, such as a request line lacking HTTP/,
            ' returns a 500 page carrying the full exception text, HTML-encoded by Return500.
            cUserConnection.SendData(Return500(ex.ToString))
        End Try

    End Sub

    ''' <summary>
    ''' Parses HTML header from the client
    ''' </summary>
    ''' <param name="rData"></param>
    ''' <param name="cUserConnection"></param>
    ''' <param name="cHTTPRequestHeaders1"></param>
    ''' <remarks></remarks>
    Private Sub ParseHTTPHeader(rData As String,
                                cUserConnection As WebServerBasic_UserConnection,
                                ByRef cHTTPRequestHeaders1 As HTTPRequestHeaders)
        Dim k As Integer
        Dim sLine As String
        Dim sCmpStr As String

        ' All line endings become a single CR, then each doubled CR is collapsed, so the blank
        ' line ending the headers vanishes and the body joins the line list; for example "Host:
        ' a\r\n\r\nx=1" becomes "Host: a\rx=1".
        rData = rData.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        rData = rData.Replace(vbCr & vbCr, vbCr)

        ' Every line, body lines included, is tested against each prefix below, and a later match
        ' overwrites an earlier value, so the last Host or Content-Length line wins.
        Dim sHeaders() As String = Split(rData, vbCr)

        For i As Integer = 0 To sHeaders.Length - 1
            'Get line of data to parse
            sLine = sHeaders(i)

            '-----------------------------------------------
            'Get HTTP method
            '-----------------------------------------------
            sCmpStr = "GET "
            ' String.StartsWith without a comparison argument is case-sensitive, so only an
            ' upper-case GET or POST request line sets Method; other methods leave the path empty
            ' and still get the default page.
            If sLine.StartsWith(sCmpStr) Then
                ' Under Option Compare Text this InStr ignores case, so searching the lowered line
                ' for "GET " still finds it at position 1.
                k = InStr(sLine.ToLower, sCmpStr)
                If k > 0 Then
                    cHTTPRequestHeaders1.Method = "GET"

                    'Get requested filename
                    k = InStr(sLine.ToLower, "HTTP/")
                    ' Option Compare Text also lets the lowered line match "HTTP/". For "GET
                    ' /index.html HTTP/1.1", k is 17 and Mid(sLine, 5, 12) gives "/index.html "
                    ' before Trim; with no HTTP/ on the line k is 0, the negative length throws,
                    ' and the caller answers 500.
                    cHTTPRequestHeaders1.FileName = Mid(sLine, 5, k - 5).Trim
                    ' Slashes become backslashes so the path can be matched against the challenge
                    ' prefix and appended to a backslash file path; "/a/b" becomes "\a\b".
                    cHTTPRequestHeaders1.FileNameModified = cHTTPRequestHeaders1.FileName.Replace("/", "\")
                End If
            End If

            sCmpStr = "POST "
            If sLine.StartsWith(sCmpStr) Then
                k = InStr(sLine.ToLower, sCmpStr)
                If k > 0 Then
                    cHTTPRequestHeaders1.Method = "POST"

                    'Get requested filename
                    k = InStr(sLine.ToLower, "HTTP/")
                    ' Mid still starts at position 5, which here is the space after POST, and Trim
                    ' removes it: "POST /a HTTP/1.1" gives k 9 and Mid(sLine, 5, 4) = " /a ".
                    cHTTPRequestHeaders1.FileName = Mid(sLine, 5, k - 5).Trim
                    cHTTPRequestHeaders1.FileNameModified = cHTTPRequestHeaders1.FileName.Replace("/", "\")
                End If
            End If

            '-----------------------------------------------
            'Get host: IP and port
            '-----------------------------------------------
            sCmpStr = "host:"
            ' Header names are matched ignoring case, unlike the request line.
            If sLine.StartsWith(sCmpStr, StringComparison.OrdinalIgnoreCase) Then
                k = InStr(sLine.ToLower, sCmpStr)
                If k > 0 Then
                    'Get host data
                    Dim sSplit() As String
                    ' Text after "host:" is split on colons and only the first piece is kept, so
                    ' "Host: example:8080" yields "example" and the port is dropped.
                    sSplit = Mid(sLine, sCmpStr.Length + 1).Trim.Split(CType(":", Char))
                    ' Split always returns at least one element, so this check always passes.
                    If sSplit.Length > 0 Then cHTTPRequestHeaders1.Host = sSplit(0)
                End If
            End If

            '-----------------------------------------------
            'Get content-length:
            '-----------------------------------------------
            sCmpStr = "Content-Length:"
            ' The value is kept as text; whether it is numeric is checked only after all lines are
            ' read.
            If sLine.StartsWith(sCmpStr, StringComparison.OrdinalIgnoreCase) Then
                k = InStr(sLine.ToLower, sCmpStr)
                If k > 0 Then
                    'Get content length
                    cHTTPRequestHeaders1.ContentLength = Mid(sLine,
                                     sCmpStr.Length + 1).Trim
                End If
            End If
        Next

        'Read POST data
        If cHTTPRequestHeaders1.Method = "POST" Then
            ' Only a POST whose Content-Length IsNumericStr accepts gets PostData; otherwise
            ' PostData stays empty.
            If IsNumericStr(cHTTPRequestHeaders1.ContentLength) Then
                ' The body is taken as the last ContentLength characters of the normalised,
                ' decoded text: with rData 120 characters long and Content-Length 20, k is 101 and
                ' Mid returns characters 101 to 120. A length above 120 makes k zero or less and
                ' leaves PostData empty.
                k = rData.Length - CInt(cHTTPRequestHeaders1.ContentLength) + 1
                If k > 0 Then
                    cHTTPRequestHeaders1.PostData = Mid(rData, k,
                           CInt(cHTTPRequestHeaders1.ContentLength))
                End If
            End If
        End If

        cHTTPRequestHeaders1.HostModified = "http://" & cHTTPRequestHeaders1.Host & ":" & _ServerPort
    End Sub

    ''' <summary>
    ''' Process the http method requested by the client
    ''' </summary>
    ''' <param name="cUserConnection"></param>
    ''' <param name="cHTTPRequestHeaders1"></param>
    ''' <param name="Bytes">Octets from the client to which we shoud send a response</param>
    ''' <remarks></remarks>
    Private Sub ProcessData(ByVal cUserConnection As WebServerBasic_UserConnection,
                            ByVal cHTTPRequestHeaders1 As HTTPRequestHeaders,
                            Bytes() As Byte)
        ' The branch depends on FileNameModified alone: a path beginning
        ' \.well-known\acme-challenge\ reads a file, and anything else, including an empty path,
        ' gets the generic page whatever the method or post data.
        Dim sHTML As String = String.Empty

        'Let's Encrypt HTTP-01 request
        If cHTTPRequestHeaders1.FileNameModified.StartsWith("\.well-known\acme-challenge\") Then
            Test.d("WebServerBasic - HTTP-01 challenge: " & cHTTPRequestHeaders1.FileNameModified)
            Try
                sHTML = Serve_Files3(cHTTPRequestHeaders1.FileNameModified)
                Test.d("Returned: " & sHTML)
                ' Headers and body go out as two writes; the length is the file's character count,
                ' so a 43-character token file produces Content-Length: 43.
                cUserConnection.SendData(Return200(CStr(sHTML.Length), "text/plain"))
                cUserConnection.SendData(sHTML)
            Catch ex As Exception
                ' Any exception from reading the file, including the one thrown for a path
                ' containing "..", produces the generic 404, since both names are passed empty.
                cUserConnection.SendData(Return404(String.Empty,
                                                   String.Empty))
            End Try
        Else
            ' ServeWebPage never reads the headers passed in, so every non-challenge request
            ' receives the same page.
            sHTML = ServeWebPage(cHTTPRequestHeaders1)
            cUserConnection.SendData(Return200(CStr(sHTML.Length), "text/html"))
            cUserConnection.SendData(sHTML)
        End If
    End Sub

    ''' <summary>
    ''' Returns the whole file as text. The path is ProgramDataFilesPath followed directly by the
    ''' request path, which from ProcessData always starts with \.well-known\acme-challenge\.
    ''' </summary>
    Private Function Serve_Files3(Filename As String) As String
        'Note: this function has been modified to enable reading any TEXT file format such as .xml, .config, etc.
        Dim sReturn As String = String.Empty
        'Do not allow leaving the challenge folder
        If Filename.Contains("..") Then Throw New FileNotFoundException(Filename)
        ' This StreamReader constructor detects the encoding from a byte order mark and otherwise
        ' reads UTF-8; the Using block closes the file even when reading throws.
        Using sr As New StreamReader(ProgramDataFilesPath & Filename)
            sReturn = sr.ReadToEnd()
        End Using
        Return sReturn
    End Function

    ''' <summary>
    ''' Process the http method requested by the client
    ''' </summary>
    ''' <param name="cHTTPRequestHeaders1"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ServeWebPage(ByVal cHTTPRequestHeaders1 As HTTPRequestHeaders) As String
        Dim sb As New StringBuilder

        sb.Append("<html>" & vbCrLf)
        sb.Append("<head>" & vbCrLf)
        sb.Append("    <title>" & _HtmlHeadTitle & "</title>" & vbCrLf)
        sb.Append("</head>" & vbCrLf)
        sb.Append("" & vbCrLf)
        sb.Append("<body>" & vbCrLf)
        sb.Append("    " & _Title & vbCrLf)
        sb.Append("</body>" & vbCrLf)
        sb.Append("" & vbCrLf)
        sb.Append("</html>" & vbCrLf)
        Return sb.ToString
    End Function
    ''' <summary>
    ''' Server 200 OK response
    ''' </summary>
    ''' <param name="length">Response length</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Return200(ByVal length As String,
                               ByVal MimeType As String) As String
        Dim sb As New StringBuilder

        ' Returns headers only, ending with the blank line; callers send the body in a separate
        ' SendData.
        sb.Append("HTTP/1.1 200 OK" & vbCrLf)
        sb.Append("Server: " & ProgramName & " " & VersionNumber & vbCrLf)
        sb.Append("Content-Type: " & MimeType & vbCrLf)
        ' A length of exactly "0" omits the Content-Length header, so an empty challenge file is
        ' answered without one.
        If length <> "0" Then sb.Append("Content-Length: " & length & vbCrLf)
        sb.Append("Connection: Keep-Alive" & vbCrLf)
        sb.Append(vbCrLf)

        Return sb.ToString
    End Function
    ''' <summary>
    ''' Server 404 Not Found response
    ''' </summary>
    ''' <param name="Foldername"></param>
    ''' <param name="Filename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Return404(ByVal Foldername As String,
                               ByVal Filename As String) As String

        ' The body is built first so its length can go into the header; header and body are
        ' returned as one string for a single send.
        Dim sbhtml As New StringBuilder
        Dim sbHeader As New StringBuilder

        sbhtml.Append("<!DOCTYPE html>" & vbCrLf)
        sbhtml.Append("<html lang='en'>" & vbCrLf)
        sbhtml.Append("" & vbCrLf)
        sbhtml.Append("<head>" & vbCrLf)
        sbhtml.Append("    <meta charset='UTF-8'>" & vbCrLf)
        sbhtml.Append("    <title>" & vbCrLf)
        sbhtml.Append("        404 Not Found" & vbCrLf)
        sbhtml.Append("    </title>" & vbCrLf)
        sbhtml.Append("    <style type='text/css'>" & vbCrLf)
        sbhtml.Append("        body {" & vbCrLf)
        sbhtml.Append("            font-family: Verdana,Arial,Helvetica,'Trebuchet MS',Sans-Serif;" & vbCrLf)
        sbhtml.Append("            font: 14px Arial;" & vbCrLf)
        sbhtml.Append("            margin: 50 auto 0 auto;" & vbCrLf)
        sbhtml.Append("            width: 600;" & vbCrLf)
        sbhtml.Append("            text-align: left;" & vbCrLf)
        sbhtml.Append("        }" & vbCrLf)
        sbhtml.Append("        h1 {" & vbCrLf)
        sbhtml.Append("            font-size: 12pt;" & vbCrLf)
        sbhtml.Append("            color:#CC0000;}" & vbCrLf)
        sbhtml.Append("        }" & vbCrLf)
        sbhtml.Append("    </style>" & vbCrLf)
        sbhtml.Append("</head>" & vbCrLf)
        sbhtml.Append("" & vbCrLf)
        sbhtml.Append("<body>" & vbCrLf)
        ' A folder name takes priority over a file name, and each name is HTML-encoded before
        ' insertion; with both empty, as ProcessData calls it, the generic folder-or-file text is
        ' used.
        If Foldername <> String.Empty Then
            sbhtml.Append("    <h1>Folder Not Found</h1>" & vbCrLf)
            sbhtml.Append("    The folder <font color='red'>" & HttpUtility.HtmlEncode(Foldername) & "</font> you are looking for might have been removed, had its name changed, or is temporarily unavailable." & vbCrLf)
            sbhtml.Append("    <hr>" & vbCrLf)
            sbhtml.Append("    <h4>Try the following:</h4>" & vbCrLf)
            sbhtml.Append("    <ul>" & vbCrLf)
            sbhtml.Append("        <li>Check that the folder name is spelled correctly.</li>" & vbCrLf)
            sbhtml.Append("    </ul>" & vbCrLf)
        Else
            If Filename <> String.Empty Then
                sbhtml.Append("    <h1>File Not Found</h1>" & vbCrLf)
                sbhtml.Append("    The file <font color='red'>" & HttpUtility.HtmlEncode(Filename) & "</font> you are looking For might have been removed, had its name changed, Or Is temporarily unavailable." & vbCrLf)
                sbhtml.Append("    <hr>" & vbCrLf)
                sbhtml.Append("    <h4>Try the following:</h4>" & vbCrLf)
                sbhtml.Append("    <ul>" & vbCrLf)
                sbhtml.Append("        <li>Check that the file name is spelled correctly.</li>" & vbCrLf)
                sbhtml.Append("    </ul>" & vbCrLf)
            Else
                sbhtml.Append("    <h1>Folder Or File Not Found</h1>" & vbCrLf)
                sbhtml.Append("    The folder or file you are looking for might have been removed, had its name changed, or is temporarily unavailable." & vbCrLf)
                sbhtml.Append("    <hr>" & vbCrLf)
                sbhtml.Append("    <h4>Try the following:</h4>" & vbCrLf)
                sbhtml.Append("    <ul>" & vbCrLf)
                sbhtml.Append("        <li>Check that the folder or file name is spelled correctly.</li>" & vbCrLf)
                sbhtml.Append("    </ul>" & vbCrLf)
            End If
        End If
        sbhtml.Append("    Click the <a href='javascript:history.back(1)'>Back</a> button." & vbCrLf)
        sbhtml.Append("    <h5>HTTP Error 404<br>" & vbCrLf)
        sbhtml.Append("    <hr>" & vbCrLf)
        sbhtml.Append("</body>" & vbCrLf)
        sbhtml.Append("</html>" & vbCrLf)

        sbHeader.Append("HTTP/1.1 404 Not Found" & vbCrLf)
        sbHeader.Append("Server: " & ProgramName & " " & VersionNumber & vbCrLf)
        sbHeader.Append("Content-Type: text/html" & vbCrLf)
        ' Content-Length is the body's character count, which equals its UTF-8 byte count only
        ' while the body is ASCII.
        sbHeader.Append("Content-Length: " & CStr(sbhtml.Length) & vbCrLf)
        ' Unlike Return200, this response announces Connection: close.
        sbHeader.Append("Connection: close" & vbCrLf)
        sbHeader.Append(vbCrLf)

        Return sbHeader.ToString & sbhtml.ToString
    End Function
    ''' <summary>
    ''' Server 500 Internal Server Error response
    ''' </summary>
    ''' <param name="sMessage"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Return500(sMessage As String) As String
        ' Same layout as Return404, but the caller's message is HTML-encoded into the body, so
        ' exception text containing < or & is shown literally.
        Dim sbhtml As New StringBuilder
        Dim sbHeader As New StringBuilder

        sbhtml.Append("<!DOCTYPE html>" & vbCrLf)
        sbhtml.Append("<html lang='en'>" & vbCrLf)
        sbhtml.Append("" & vbCrLf)
        sbhtml.Append("<head>" & vbCrLf)
        sbhtml.Append("    <meta charset='UTF-8'>" & vbCrLf)
        sbhtml.Append("    <title>" & vbCrLf)
        sbhtml.Append("        500 Internal Server Error" & vbCrLf)
        sbhtml.Append("    </title>" & vbCrLf)
        sbhtml.Append("    <style type='text/css'>" & vbCrLf)
        sbhtml.Append("        body {" & vbCrLf)
        sbhtml.Append("            font-family: Verdana,Arial,Helvetica,'Trebuchet MS',Sans-Serif;" & vbCrLf)
        sbhtml.Append("            font: 14px Arial;" & vbCrLf)
        sbhtml.Append("            margin: 50 auto 0 auto;" & vbCrLf)
        sbhtml.Append("            width: 600;" & vbCrLf)
        sbhtml.Append("            text-align: left;" & vbCrLf)
        sbhtml.Append("        }" & vbCrLf)
        sbhtml.Append("        h1 {" & vbCrLf)
        sbhtml.Append("            font-size: 12pt;" & vbCrLf)
        sbhtml.Append("            color:#CC0000;}" & vbCrLf)
        sbhtml.Append("        }" & vbCrLf)
        sbhtml.Append("    </style>" & vbCrLf)
        sbhtml.Append("</head>" & vbCrLf)
        sbhtml.Append("" & vbCrLf)
        sbhtml.Append("<body>" & vbCrLf)
        sbhtml.Append("    <h1>Internal Server Error</h1>" & vbCrLf)
        sbhtml.Append(HttpUtility.HtmlEncode(sMessage) & vbCrLf)
        sbhtml.Append("    <hr>" & vbCrLf)
        sbhtml.Append("    <ul>" & vbCrLf)
        sbhtml.Append("        <li>Cut & Paste this error and email it to the RalsaNor Web Server developer: <a href='mailto:devsupport@webserver.example?subject=Web Server 505 Error'>support@webserver.example</a></li>" & vbCrLf)
        sbhtml.Append("    </ul>" & vbCrLf)
        sbhtml.Append("    Click the <a href='javascript:history.back(1)'>Back</a> button." & vbCrLf)
        sbhtml.Append("    <h5>HTTP Error 500<br>" & vbCrLf)
        sbhtml.Append("    <hr>" & vbCrLf)
        sbhtml.Append("</body>" & vbCrLf)
        sbhtml.Append("</html>" & vbCrLf)

        sbHeader.Append("HTTP/1.1 500 Internal Server Error" & vbCrLf)
        sbHeader.Append("Server: " & ProgramName & " " & VersionNumber & vbCrLf)
        sbHeader.Append("Content-Type: text/html" & vbCrLf)
        ' As in Return404, the length counts characters of the finished body.
        sbHeader.Append("Content-Length: " & CStr(sbhtml.Length) & vbCrLf)
        sbHeader.Append("Connection: close" & vbCrLf)
        sbHeader.Append(vbCrLf)

        Return sbHeader.ToString & sbhtml.ToString
    End Function
    ''' <summary>
    ''' Handle the close of a client connection
    ''' </summary>
    ''' <param name="cUserConnection"></param>
    ''' <remarks></remarks>
    Private Sub OnConnectionClose(ByVal cUserConnection As WebServerBasic_UserConnection)
        ' Invoked by the connection when a read or send throws; detaching both handlers drops the
        ' connection's references to this server before Dispose closes its TcpClient.
        RemoveHandler cUserConnection.ConnectionDataReceived, AddressOf OnConnectionDataReceived
        RemoveHandler cUserConnection.ConnectionClose, AddressOf OnConnectionClose
        cUserConnection.Dispose()
        cUserConnection = Nothing
    End Sub

    'Private Struct to contain the different 
    'header info from the web client request
    Private Structure HTTPRequestHeaders
        ''' <summary>
        ''' Method holds "GET" or "POST", or stays empty for any other request line.
        ''' </summary>
        Public Method As String
        Public Host As String
        Public HostModified As String
        ''' <summary>
        ''' FileName is the raw path from the request line; FileNameModified is the same path with
        ''' backslashes.
        ''' </summary>
        Public FileName As String
        Public FileNameModified As String
        ''' <summary>
        ''' ContentLength stays text until IsNumericStr accepts it; PostData holds body characters
        ''' taken from the end of the request.
        ''' </summary>
        Public ContentLength As String
        Public PostData As String
    End Structure

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The flag is cleared before stopping the listener so the blocked accept's exception
        ' escapes the retry filter and ends the loop; On Error Resume Next ignores any error from
        ' Stop, and repeat calls do nothing.
        If Not Me.disposedValue Then
            On Error Resume Next
            _ServerRunning = False
            If _ServerListener IsNot Nothing Then
                _ServerListener.Stop()
                _ServerListener = Nothing
            End If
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
