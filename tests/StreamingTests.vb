' Runs the Source Client and Web Server against real servers on the loopback address and checks
' what a player or browser gets back. StreamingFixture is created once for the whole "Streaming"
' collection. It starts icecast2 if nothing answers on port 8000, then starts the program on its
' own STA thread with a running message loop. StreamingTests gets a fresh instance for each test,
' and its constructor and Dispose reset the shared form and Main's metadata globals around that
' test. The tests fill the form's fields, call its private handlers through CallForm on the form's
' thread, and then read the results. They use raw HTTP requests read for a fixed time, check that
' real audio arrives with SplitIcy and CountMP3Frames, and read icecast's status JSON.
Option Compare Text

Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Xunit

''' <summary>
''' What the streaming tests share: Debian's icecast2 on 127.0.0.1 (port 8000, and 8001 as its
''' SHOUTcast-compatible source port) started from tests/icecast/icecast.xml unless one already
''' answers there, and the program (TestApp.StartProgram) running its main form's message loop on
''' a thread of its own, so the Source Client and Web Server threads reach the form the way they
''' do in the program while a test waits on a player's or browser's answer.
''' </summary>
Public Class StreamingFixture
    Implements IDisposable

    ''' <summary>
    ''' Assigned once, from the form StartProgram returned on the fixture's own thread; every test
    ''' class in the collection drives this same form.
    ''' </summary>
    Public ReadOnly Form As FrmMain
    ''' <summary>
    ''' Stays empty when an icecast2 was already listening, so Dispose does not kill a server the
    ''' fixture did not start.
    ''' </summary>
    Private ReadOnly _IcecastPidFile As String = String.Empty

    Public Sub New()
        ' A server that already answers on 8000 is reused as it is, with whatever configuration it
        ' was started with.
        If Not Listening(8000) Then _IcecastPidFile = StartIcecast(8000, "/tmp/icecast2-test")

        ' Signals the test thread once F has been assigned, because F is written inside the
        ' thread's lambda.
        Dim Started As New ManualResetEventSlim
        Dim F As FrmMain = Nothing
        Dim UiThread As New Thread(Sub()
                                       ' The form is created on this thread so that its handle and
                                       ' message loop belong to it. Started is set before
                                       ' Application.Run because Run returns only when the form
                                       ' closes.
                                       F = TestApp.StartProgram()
                                       Started.Set()
                                       Application.Run(F)
                                   End Sub)
        ' Windows Forms needs a single-threaded apartment on the thread that runs its message
        ' loop.
        UiThread.SetApartmentState(ApartmentState.STA)
        ' A background thread does not keep the test process alive if the loop is still running at
        ' exit.
        UiThread.IsBackground = True
        UiThread.Start()
        ' Without this wait, Form could be read while F is still Nothing.
        Started.Wait()
        Form = F

        ' both services capture from the sound-device stand-in
        Form.Invoke(Sub()
                        ' Form.Invoke blocks until the loop that Application.Run started processes
                        ' the call, so the fixture is only ready once both capture boxes are set.
                        For Each Box As ComboBox In {Form.ComboBox3, Form.ComboBox7}
                            Box.SelectedItem = "Stub Line In"
                            ' Setting SelectedItem in code does not raise DropDownClosed, so the
                            ' protected OnDropDownClosed is invoked by reflection. Whatever the
                            ' form does on that event then runs as it would when a user picks the
                            ' item.
                            GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, New Object() {EventArgs.Empty})
                        Next
                    End Sub)
    End Sub

    ''' <summary>
    ''' StopProgram touches the form, so it is marshalled to the form's own thread.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Invoke(Sub() TestApp.StopProgram(Form))
        ' Does nothing when the fixture reused a running server, because the pid file name is
        ' empty.
        StopIcecast(_IcecastPidFile)
    End Sub

    ''' <summary>
    ''' A completed TCP connect means the port is open; a refused or failed connect throws
    ''' SocketException and gives False. It is used for both icecast2 and the Web Server port.
    ''' </summary>
    Public Shared Function Listening(Port As Integer) As Boolean
        Try
            Using c As New TcpClient("127.0.0.1", Port)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Starts icecast2 (as root it changes to Debian's icecast2 user) with the tests'
    ''' configuration on another port and folder when asked, and returns its pid file.
    ''' </summary>
    Public Shared Function StartIcecast(Port As Integer, Folder As String) As String
        ' Climbs parent folders from the test binaries until one holds icecast/icecast.xml, or
        ' holds tests/icecast/icecast.xml one level down.
        Dim Dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(Dir.FullName, "icecast", "icecast.xml")) OrElse File.Exists(Path.Combine(Dir.FullName, "tests", "icecast", "icecast.xml"))
            Dir = Dir.Parent
        Loop
        Dim Config As String = Path.Combine(Dir.FullName, "icecast", "icecast.xml")
        ' Prefers the icecast folder directly under the folder found, and falls back to the one
        ' under tests.
        If Not File.Exists(Config) Then Config = Path.Combine(Dir.FullName, "tests", "icecast", "icecast.xml")

        Directory.CreateDirectory(Folder)
        ' The folder is opened to all users so icecast2 can write its files there after it changes
        ' to its own user.
        Process.Start("chmod", "777 " & Folder).WaitForExit()
        ' Only the exact text <port>8000</port> is rewritten, so any other port in the
        ' configuration stays as written. The folder path is rewritten too, so a second instance,
        ' such as 8100 with /tmp/icecast2-test-drop, keeps its files apart from the first.
        Dim Text As String = File.ReadAllText(Config).Replace("<port>8000</port>", "<port>" & Port & "</port>").Replace("/tmp/icecast2-test", Folder)
        Dim Copy As String = Path.Combine(Folder, "icecast.xml")
        File.WriteAllText(Copy, Text)
        ' Makes the copied configuration readable by the icecast2 user, which owns neither the
        ' file nor the folder.
        Process.Start("chmod", "644 " & Copy).WaitForExit()
        ' With -b icecast2 detaches into the background, so WaitForExit returns once it has
        ' detached rather than when the server ends.
        Process.Start("icecast2", "-b -c " & Copy).WaitForExit()

        ' Polls every 100 ms for at most 10 seconds. The pid file path is returned even if the
        ' port never answered, and callers find that out through their own waits.
        Dim Limit As Date = Now.AddSeconds(10)
        Do Until Listening(Port) OrElse Now > Limit
            Thread.Sleep(100)
        Loop
        Return Path.Combine(Folder, "icecast.pid")
    End Function

    Public Shared Sub StopIcecast(PidFile As String)
        ' An empty name, or a file already removed by an earlier call, makes this a no-op. Tests
        ' can therefore call it in Finally even when start-up failed.
        If PidFile = String.Empty OrElse Not File.Exists(PidFile) Then Exit Sub
        Dim Pid As String = File.ReadAllText(PidFile).Trim
        ' The file is removed before the kill, so a repeated call for the same server stops at the
        ' first check.
        File.Delete(PidFile)
        Process.Start("kill", "-9 " & Pid).WaitForExit()
        ' the server is not our child: wait until it is gone (or only a zombie) and its port is free
        Dim Limit As Date = Now.AddSeconds(10)
        ' The process is no child of the tests, so it cannot be waited on directly. The loop polls
        ' /proc for up to 10 seconds instead, so the next StartIcecast on the same port does not
        ' meet the old server.
        Do While Running(Pid) AndAlso Now < Limit
            Thread.Sleep(100)
        Loop
    End Sub

    Private Shared Function Running(Pid As String) As Boolean
        Try
            ' In /proc/<pid>/stat the state letter follows the parenthesised command name, so ") Z
            ' " marks a zombie that no longer holds its port. Both a missing file and a missing
            ' folder throw subclasses of IOException, which means the process is gone.
            Return Not File.ReadAllText("/proc/" & Pid & "/stat").Contains(") Z ")
        Catch ex As IOException
            Return False
        End Try
    End Function

End Class

''' <summary>
''' xUnit creates one StreamingFixture for all classes in the "Streaming" collection and runs that
''' collection's tests one at a time. That matters because they all share one form and one icecast2.
''' </summary>
<CollectionDefinition("Streaming")>
Public Class StreamingCollection
    Implements ICollectionFixture(Of StreamingFixture)
End Class

''' <summary>
''' Source Client to icecast2 and the built-in Web Server, driven through the main form's handlers
''' and read back as a player or browser does, with plain HTTP requests on the loopback address.
''' </summary>
<Collection("Streaming")>
Public Class StreamingTests
    Implements IDisposable

    ''' <summary>
    ''' Tests that expect a successful connection use this source password, and so does the
    ''' competing source in SourceClientReportsAMountInUse; the wrong-password test passes something
    ''' else.
    ''' </summary>
    Private Const SOURCEPASSWORD As String = "hackme"
    ''' <summary>
    ''' A fixed port, so WebServerReportsAPortInUse can occupy exactly the port that SetWebServer
    ''' writes into the form.
    ''' </summary>
    Private Const WSPORT As Integer = 18080

    Private ReadOnly Form As FrmMain
    ''' <summary>
    ''' GetTempFileName creates an empty file right away. The constructor fills it with three lines,
    ''' and Dispose deletes it.
    ''' </summary>
    Private ReadOnly MetaFile As String = Path.GetTempFileName
    ''' <summary>
    ''' A GUID in "N" format gives each test instance its own folder, served by the Web Server under
    ''' /files.
    ''' </summary>
    Private ReadOnly ServeFolder As String = Path.Combine(Path.GetTempPath, "ServeFolder" & Guid.NewGuid.ToString("N"))

    ''' <summary>
    ''' xUnit creates this class once per test, so this setup and Dispose run around every test.
    ''' </summary>
    Public Sub New(Fixture As StreamingFixture)
        Form = Fixture.Form
        Main.fMain = Form
        ' The three lines let the file-option values be told apart. Option 0 joins them into
        ' "First Line Middle Line Last Line", 1 gives "First Line" and 2 gives "Last Line", as
        ' MetadataFromATextFileReachesBothServices checks.
        File.WriteAllText(MetaFile, "First Line" & vbCrLf & "Middle Line" & vbCrLf & "Last Line")
        Main.MetaDataFile = MetaFile
        Main.MetaDataFileOption = 0
        Main.MetaDataFilter = String.Empty
        ' With source 3 the title comes from MetaFile. Tests that want the scanner or no title
        ' change this themselves.
        Main.MetaDataSource = 3
        Directory.CreateDirectory(Path.Combine(ServeFolder, "sub"))
        File.WriteAllText(Path.Combine(ServeFolder, "notes.txt"), "served file")
        File.WriteAllText(Path.Combine(ServeFolder, "sub", "inner.txt"), "inner file")
        Ui(Sub()
               Form.CheckBox1.Checked = False
               Form.CheckBox11.Checked = False
               ' CheckBox24 starts each test ticked.
               ' WebServerAsksBeforeStoppingWithClientsConnected unticks it to get the "Clients
               ' Connected" question when the server is stopped with a client attached.
               Form.CheckBox24.Checked = True
           End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui(Sub()
               ' The reconnect box is cleared before disconnecting, so a dropped connection is not
               ' brought back after the test ends.
               Form.CheckBox1.Checked = False
               ' Button2's text shows the client's state ("Connect" when idle). Anything else
               ' means a connection or an attempt is still running, and it is ended here.
               If Form.Button2.Text <> "Connect" Then CallForm("SourceClientDisconnect")
               ' Button6 reads "Stop" while the Web Server runs, so clicking it again stops the
               ' server and frees WSPORT for the next test.
               If Form.Button6.Text = "Stop" Then CallForm("Button6_Click", Nothing, Nothing)
           End Sub)
        ' Source 4 leaves the title blank between tests, as MetadataNoneSendsABlankTitle shows.
        Main.MetaDataSource = 4
        File.Delete(MetaFile)
        Directory.Delete(ServeFolder, True)
    End Sub

#Region "Helpers"

    Private Sub Ui(Action As Action)
        ' Invoke runs Action on the form's thread and blocks until it finishes, so reads and
        ' writes of controls never happen on the test thread.
        Form.Invoke(Action)
    End Sub

    Private Function Ui(Of T)(Func As Func(Of T)) As T
        ' Returns the delegate's result from the form's thread, cast back to T.
        Return CType(Form.Invoke(Func), T)
    End Function

    ''' <summary>
    ''' Calls one of the form's own (private) handlers or subs, on the form's thread.
    ''' </summary>
    Private Sub CallForm(Name As String, ParamArray Args() As Object)
        ' Private members are included so event handlers and subs can be reached by name. Handlers
        ' take (sender, e), which the tests usually pass as Nothing, Nothing.
        Dim M As MethodInfo = GetType(FrmMain).GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        ' The handler runs synchronously on the form's thread. A handler that opens a modal box
        ' would block this call, so such tests use Form.BeginInvoke instead.
        Ui(Sub() M.Invoke(Form, Args))
    End Sub

    ''' <summary>
    ''' Polls every 100 ms until Condition holds or Seconds have passed. Condition is checked once
    ''' more after the limit before giving up.
    ''' </summary>
    Private Shared Function WaitFor(Condition As Func(Of Boolean), Optional Seconds As Integer = 15) As Boolean
        Dim Limit As Date = Now.AddSeconds(Seconds)
        Do
            Try
                ' Only SocketException is swallowed; any other exception from Condition fails the
                ' test at once.
                If Condition() Then Return True
            Catch ex As SocketException
                ' a server that is starting again refuses for a moment
            End Try
            If Now > Limit Then Return False
            Thread.Sleep(100)
        Loop
    End Function

    Private Function LogHas(Grid As DataGridView, Text As String) As Boolean
        ' Reads column 1 (the message text) of a log grid on the form's thread and waits up to 5
        ' seconds for a row to contain Text.
        Return WaitFor(Function() Ui(Function() Grid.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(1).Value).Contains(Text))), 5)
    End Function

    ''' <summary>
    ''' One HTTP request read for at most Seconds (a stream never ends by itself).
    ''' </summary>
    Private Class Reply
        ''' <summary>
        ''' Stays empty when no blank line arrived before the reading window closed. Body then stays
        ''' empty as well.
        ''' </summary>
        Public Header As String = String.Empty
        Public Body As Byte() = New Byte() {}
        Public ReadOnly Property Text As String
            Get
                ' Body is decoded as UTF-8; callers use this for pages and small files, not for
                ' audio.
                Return Encoding.UTF8.GetString(Body)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Sends one HTTP/1.0 GET and collects everything the server sends within Seconds, because a
    ''' stream never closes by itself. With Password set, a Basic Authorization for user "user" is
    ''' added, and IcyMetaData asks for metadata blocks inside the stream.
    ''' </summary>
    Private Shared Function HttpGet(Port As Integer, UrlPath As String, Optional Password As String = Nothing, Optional IcyMetaData As Boolean = False,
                                    Optional Seconds As Double = 3, Optional Secure As Boolean = False) As Reply
        Using Client As New TcpClient("127.0.0.1", Port)
            ' The one-second receive timeout makes a quiet connection throw IOException, so the
            ' loop gets to check the time limit again.
            Client.ReceiveTimeout = 1000
            Dim Stream As Stream = Client.GetStream
            If Secure Then
                ' Wraps the connection in TLS 1.2 and expects a certificate issued to localhost,
                ' the name MakeCertificate gives its certificate.
                Dim Ssl As New SslStream(Stream, False, Function(s, c, ch, e) True)
                Ssl.AuthenticateAsClient("localhost", Nothing, Security.Authentication.SslProtocols.Tls12, False)
                Stream = Ssl
            End If
            ' The User-Agent is "StreamingTests", which WebServerListsItsClientsAndCounts expects
            ' to see in the client list.
            Dim Request As String = "GET " & UrlPath & " HTTP/1.0" & vbCrLf & "Host: 127.0.0.1:" & Port & vbCrLf & "User-Agent: StreamingTests" & vbCrLf
            If Password IsNot Nothing Then Request &= "Authorization: Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes("user:" & Password)) & vbCrLf
            If IcyMetaData Then Request &= "Icy-MetaData: 1" & vbCrLf
            ' The extra vbCrLf ends the header block, which is what makes the server answer.
            Dim RequestBytes As Byte() = Encoding.ASCII.GetBytes(Request & vbCrLf)
            Stream.Write(RequestBytes, 0, RequestBytes.Length)

            Dim Received As New MemoryStream
            Dim Buffer(65535) As Byte
            Dim Limit As Date = Now.AddSeconds(Seconds)
            Do While Now < Limit
                Dim k As Integer
                Try
                    k = Stream.Read(Buffer, 0, Buffer.Length)
                Catch ex As IOException
                    ' A receive timeout is not the end of the reply; reading goes on until the
                    ' window closes.
                    Continue Do
                End Try
                ' A read of zero bytes means the server closed the connection, as it does after a
                ' page, a file or an error status.
                If k <= 0 Then Exit Do
                Received.Write(Buffer, 0, k)
            Loop

            Dim All As Byte() = Received.ToArray
            ' The header ends at the first blank line; its four bytes, CR LF CR LF, are skipped
            ' when the body is cut out.
            Dim HeaderEnd As Integer = Encoding.ASCII.GetString(All).IndexOf(vbCrLf & vbCrLf)
            Dim Result As New Reply
            If HeaderEnd < 0 Then Return Result
            Result.Header = Encoding.ASCII.GetString(All, 0, HeaderEnd)
            Result.Body = All.Skip(HeaderEnd + 4).ToArray
            Return Result
        End Using
    End Function

    Private Shared Function HeaderValue(Header As String, Name As String) As String
        For Each Line As String In Header.Split({vbCrLf}, StringSplitOptions.None)
            ' Matches the header name case-insensitively, since servers differ in capitals (for
            ' example icy-metaint), and returns the trimmed text after the colon. A missing header
            ' gives an empty string.
            If Line.StartsWith(Name & ":", StringComparison.OrdinalIgnoreCase) Then Return Line.Substring(Name.Length + 1).Trim
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Splits an ICY stream into its audio and the StreamTitle values of its metadata blocks.
    ''' </summary>
    Private Shared Function SplitIcy(Body As Byte(), MetaInt As Integer, Titles As List(Of String)) As Byte()
        Dim Audio As New MemoryStream
        Dim i As Integer
        ' Each round needs MetaInt audio bytes plus the length byte, so a trailing partial block
        ' is dropped.
        Do While i + MetaInt < Body.Length
            Audio.Write(Body, i, MetaInt)
            i += MetaInt
            ' The length byte counts 16-byte units. For example, a byte of 3 gives 48 bytes of
            ' metadata, and 0 means no metadata follows.
            Dim Length As Integer = Body(i) * 16
            i += 1
            ' A metadata block cut off by the end of the reading window is skipped, and i still
            ' moves past it, which ends the loop.
            If Length > 0 AndAlso i + Length <= Body.Length Then
                Dim Meta As String = Encoding.ASCII.GetString(Body, i, Length).TrimEnd(ChrW(0))
                ' Strips the StreamTitle=' and '; wrappers, so "StreamTitle='Last Line';" is
                ' recorded as "Last Line".
                Titles.Add(Meta.Replace("StreamTitle='", String.Empty).Replace("';", String.Empty))
            End If
            i += Length
        Loop
        Return Audio.ToArray
    End Function

    ''' <summary>
    ''' Counts MPEG audio layer III frames that follow one another from the first frame header.
    ''' </summary>
    Private Shared Function CountMP3Frames(Audio As Byte()) As Integer
        ' These are the MPEG layer III bitrates in kbit/s for each bitrate index. Rates1 is for
        ' MPEG-1 and Rates2 for MPEG-2 and 2.5. Indexes 0 and 15 are rejected below.
        Dim Rates1 As Integer() = {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320}
        Dim Rates2 As Integer() = {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160}
        ' Sample rates by the two version bits: row 0 is MPEG-2.5, row 1 the reserved value, row 2
        ' MPEG-2 and row 3 MPEG-1.
        Dim Samples As Integer(,) = {{11025, 12000, 8000}, {0, 0, 0}, {22050, 24000, 16000}, {44100, 48000, 32000}}
        ' Tries each start offset, because the window may begin mid-frame. The first offset with
        ' more than two frames in a row wins, which keeps a chance FF byte in the audio from
        ' counting as a stream.
        For Start As Integer = 0 To Audio.Length - 4
            Dim i As Integer = Start
            Dim Count As Integer = 0
            Do While i + 4 <= Audio.Length
                ' Needs the 11-bit frame sync (FF, then the top three bits of the next byte set)
                ' and layer bits 01, which mean layer III.
                If Audio(i) <> &HFF OrElse (Audio(i + 1) And &HE0) <> &HE0 OrElse (Audio(i + 1) And &H6) <> &H2 Then Exit Do
                Dim Version As Integer = (Audio(i + 1) >> 3) And 3
                Dim RateIndex As Integer = Audio(i + 2) >> 4
                Dim SampleIndex As Integer = (Audio(i + 2) >> 2) And 3
                If Version = 1 OrElse RateIndex = 0 OrElse RateIndex = 15 OrElse SampleIndex = 3 Then Exit Do
                Dim Padding As Integer = (Audio(i + 2) >> 1) And 1
                If Version = 3 Then
                    ' MPEG-1 frame length is 144000 × kbit/s ÷ sample rate + padding. At 128
                    ' kbit/s and 44100 Hz this is 18432000 \ 44100 = 417, or 418 with padding.
                    i += 144000 * Rates1(RateIndex) \ Samples(Version, SampleIndex) + Padding
                Else
                    ' MPEG-2 and 2.5 carry half the samples per frame, so the factor is 72000. At
                    ' 64 kbit/s and 22050 Hz this is 4608000 \ 22050 = 208 bytes.
                    i += 72000 * Rates2(RateIndex) \ Samples(Version, SampleIndex) + Padding
                End If
                Count += 1
            Loop
            If Count > 2 Then Return Count
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The mount's entry in icecast's status-json.xsl, or an empty string when it is not live.
    ''' </summary>
    Private Shared Function IcecastMount(Mount As String, Optional Port As Integer = 8000) As String
        ' The status JSON is cut at every "{" instead of being parsed. Each piece holding a
        ' source's fields can then be matched by its listenurl.
        Dim Json As String = HttpGet(Port, "/status-json.xsl", Seconds:=2).Text
        For Each Part As String In Json.Split("{"c)
            ' The listen URL includes port and mount, so /ice does not match /ice2, and the same
            ' mount on 8000 and on 8100 stays apart.
            If Part.Contains("""listenurl"":""http://127.0.0.1:" & Port & Mount & """") Then Return Part
        Next
        Return String.Empty
    End Function

    Private Sub SetSourceClient(TypeIndex As Integer, Mount As String, Optional Password As String = SOURCEPASSWORD, Optional Port As Integer = 8000)
        Ui(Sub()
               ' With index 1 the log reports an Icecast2 server, and with index 2 a SHOUTcast
               ' server. The DropDownClosed handler is called after setting the index, since
               ' setting it in code does not raise that event.
               Form.ComboBox1.SelectedIndex = TypeIndex
               CallForm("ComboBox1_DropDownClosed", Nothing, Nothing)
               Form.TextBox1.Text = "127.0.0.1"
               Form.TextBox2.Text = CStr(Port)
               Form.TextBox3.Text = Mount
               Form.TextBox23.Text = String.Empty
               Form.TextBox4.Text = Password
               Form.TextBox5.Text = "Test Feed"
               Form.TextBox6.Text = "Feed Description"
               ' Name, description, genre and URL come back in icecast's status entry, which
               ' SourceClientIcecast2GoesLiveWithNameAndInBandTitle checks.
               Form.ComboBox2.SelectedItem = "Ham Radio"
               Form.TextBox7.Text = "http://home.example/"
           End Sub)
    End Sub

    Private Sub ConnectSourceClient()
        ' Button2 reads "Cancel" while the attempt runs. Afterwards it reads "Disconnect" on
        ' success or "Connect" on failure, and each test checks which.
        CallForm("Button2_Click", Nothing, Nothing)
        Assert.True(WaitFor(Function() Ui(Function() Form.Button2.Text) <> "Cancel"), "Source Client still connecting")
    End Sub

    Private Sub SetWebServer(Optional MaxConnections As String = "")
        Ui(Sub()
               ' Unticked means plain HTTP; the HTTPS tests tick it after this call.
               Form.RadioButton22.Checked = False
               Form.TextBox8.Text = CStr(WSPORT)
               Form.TextBox9.Text = "Page Header"
               Form.TextBox11.Text = "Stream Description"
               Form.TextBox12.Text = "http://home.example/"
               Form.TextBox13.Text = "Page Comments"
               Form.TextBox25.Text = "Head Title"
               Form.TextBox22.Text = "live"
               ' TextBox10 is the maximum number of connections;
               ' WebServerHoldsTheMaximumConnections passes "1".
               Form.TextBox10.Text = MaxConnections
               ' The tests show what each password opens: audiopw opens the page and the stream,
               ' filespw opens /files, and superpw opens both.
               Form.TextBox14.Text = "audiopw"
               Form.TextBox21.Text = "filespw"
               Form.TextBox20.Text = "superpw"
               Form.CheckBox21.Checked = False
               Form.Label112.Text = ServeFolder & "\"
           End Sub)
    End Sub

    Private Sub StartWebServer()
        CallForm("Button6_Click", Nothing, Nothing)
        ' Button6 shows "Stop" as soon as the handler returns. The port may still take a moment to
        ' open, hence the separate wait.
        Assert.Equal("Stop", Ui(Function() Form.Button6.Text))
        Assert.True(WaitFor(Function() StreamingFixture.Listening(WSPORT)), "Web Server not listening")
    End Sub

    ''' <summary>
    ''' Answers the next "Are You Sure?" box of the program with the given button.
    ''' </summary>
    Private Function AnswerMessageBox(Answer As DialogResult) As String
        Dim Text As String = String.Empty
        ' The box must already be showing modally, opened from a call queued with BeginInvoke;
        ' otherwise nothing would appear to be answered.
        Assert.True(WaitFor(Function() Ui(Function() Application.OpenForms.OfType(Of MyMessageBoxForm).Any)), "no message box")
        Ui(Sub()
               Dim Box As MyMessageBoxForm = Application.OpenForms.OfType(Of MyMessageBoxForm).First
               Text = Box.RichTextBox1.Text
               ' Setting DialogResult on a modal form closes it, and ShowDialog returns that value
               ' to the form's handler.
               Box.DialogResult = Answer
           End Sub)
        Return Text
    End Function

#End Region

#Region "Source Client"

    <Fact>
    Public Sub SourceClientIcecast2GoesLiveWithNameAndInBandTitle()
        ' In-band titles travel inside the stream as ICY metadata blocks, so a player asking with
        ' Icy-MetaData sees them.
        Main.MetadataInband = True
        SetSourceClient(1, "/ice")
        ConnectSourceClient()
        Assert.Equal("Disconnect", Ui(Function() Form.Button2.Text))

        Assert.True(WaitFor(Function() IcecastMount("/ice") <> String.Empty))
        Dim Entry As String = IcecastMount("/ice")
        Assert.Contains("""server_name"":""Test Feed""", Entry)
        Assert.Contains("""server_description"":""Feed Description", Entry)
        Assert.Contains("""genre"":""Ham Radio""", Entry)
        Assert.Contains("""server_url"":""http://home.example/""", Entry)

        Dim Player As Reply = HttpGet(8000, "/ice", IcyMetaData:=True, Seconds:=4)
        Assert.Contains("audio/mpeg", HeaderValue(Player.Header, "Content-Type"))
        Dim Titles As New List(Of String)
        ' icy-metaint tells how many audio bytes lie between two metadata blocks; without it the
        ' audio could not be told from the titles.
        Dim Audio As Byte() = SplitIcy(Player.Body, CInt(HeaderValue(Player.Header, "icy-metaint")), Titles)
        Assert.True(CountMP3Frames(Audio) > 5)
        Assert.Contains("First Line Middle Line Last Line", Titles)
    End Sub

    <Fact>
    Public Sub SourceClientBroadcastifySendsTheTitleOutOfBand()
        Main.MetadataInband = False
        ' Option 1 sends only the first file line, and with in-band off, icecast's status entry is
        ' where the title shows.
        Main.MetaDataFileOption = 1
        SetSourceClient(0, "/bcfy")
        ConnectSourceClient()

        Assert.True(WaitFor(Function() IcecastMount("/bcfy").Contains("""title"":""First Line""")))
        Assert.True(CountMP3Frames(HttpGet(8000, "/bcfy", Seconds:=3).Body) > 5)
    End Sub

    <Fact>
    Public Sub SourceClientShoutcastUsesTheCompatibleSourcePort()
        Main.MetadataInband = False
        Main.MetaDataFileOption = 2
        ' The mount is left empty because, as the comment below notes, icecast2 serves this source
        ' under the shoutcast-mount of its configuration.
        SetSourceClient(2, String.Empty)
        ConnectSourceClient()
        Assert.True(LogHas(Form.DataGridView5, "Source Client Connected To A SHOUTcast Server"))

        ' icecast2 serves the SHOUTcast source under the shoutcast-mount of its configuration
        Assert.True(WaitFor(Function() IcecastMount("/stream").Contains("""title"":""Last Line""")))
        Assert.True(CountMP3Frames(HttpGet(8000, "/stream", Seconds:=3).Body) > 5)
    End Sub

    <Fact>
    Public Sub SourceClientReportsListenersAndPeak()
        Main.PeakListenersSC = 0
        SetSourceClient(1, "/count")
        ConnectSourceClient()

        ' This connection stays open for 4 seconds so a listener is present when the server is
        ' polled.
        Dim Listener As New Thread(Sub() HttpGet(8000, "/count", Seconds:=4))
        Listener.Start()
        Thread.Sleep(1000)
        ' Calls the poll directly rather than waiting for the Source Client's timer. The
        ' one-second sleep before it gives icecast2 time to count the listener.
        Form.SourceClient1.PollServerTimerEvent(Nothing, Nothing)
        Listener.Join()

        Assert.True(WaitFor(Function() Ui(Function() Form.Label18.Text) = "1"))
        Assert.Equal("1", Ui(Function() Form.Label20.Text))
        ' The reset to 0 above makes the peak equal this one listener.
        Assert.Equal(1, Main.PeakListenersSC)
    End Sub

    <Fact>
    Public Sub SourceClientDisconnectTakesTheMountDown()
        SetSourceClient(1, "/bye")
        ConnectSourceClient()
        Assert.True(WaitFor(Function() IcecastMount("/bye") <> String.Empty))

        ' While connected, the same button disconnects, and the form drops its SourceClient1
        ' object.
        CallForm("Button2_Click", Nothing, Nothing)

        Assert.Equal("Connect", Ui(Function() Form.Button2.Text))
        Assert.Null(Form.SourceClient1)
        Assert.True(WaitFor(Function() IcecastMount("/bye") = String.Empty))
        Assert.True(LogHas(Form.DataGridView5, "Source Client Disconnected"))
    End Sub

    <Fact>
    Public Sub SourceClientReportsAWrongPassword()
        SetSourceClient(1, "/wrong", "not-the-password")
        ConnectSourceClient()

        Assert.Equal("Connect", Ui(Function() Form.Button2.Text))
        Assert.True(LogHas(Form.DataGridView5, "Invalid Password Or Mount"))
    End Sub

    <Fact>
    Public Sub SourceClientReportsAMountInUse()
        ' A competing source holds /busy for about 5 seconds, 50 writes of 500 zero bytes at 100
        ' ms. The form's login then finds the mount taken.
        Dim Other As New Thread(Sub()
                                    Using c As New TcpClient("127.0.0.1", 8000)
                                        Dim Login As Byte() = Encoding.ASCII.GetBytes("SOURCE /busy ICE/1.0" & vbCrLf & "Authorization: Basic " & Convert.ToBase64String(Encoding.ASCII.GetBytes("source:" & SOURCEPASSWORD)) & vbCrLf & "content-type: audio/mpeg" & vbCrLf & vbCrLf)
                                        c.GetStream.Write(Login, 0, Login.Length)
                                        For i As Integer = 1 To 50
                                            c.GetStream.Write(New Byte(499) {}, 0, 500)
                                            Thread.Sleep(100)
                                        Next
                                    End Using
                                End Sub)
        Other.Start()
        Assert.True(WaitFor(Function() IcecastMount("/busy") <> String.Empty))

        SetSourceClient(1, "/busy")
        ConnectSourceClient()

        Assert.Equal("Connect", Ui(Function() Form.Button2.Text))
        Assert.True(LogHas(Form.DataGridView5, "Mountpoint In Use"))
        Other.Join()
    End Sub

    <Fact>
    Public Sub SourceClientAutoConnectsAtStart()
        SetSourceClient(1, "/auto")
        Ui(Sub()
               ' Only CheckBox13 is ticked here, and CheckBox5 is left unticked, so GetAutoStart
               ' starts only the Source Client. WebServerAutoStarts ticks CheckBox5 instead.
               Form.CheckBox35.Checked = False
               Form.CheckBox13.Checked = True
               Form.CheckBox5.Checked = False
           End Sub)
        Try
            CallForm("GetAutoStart")
        Finally
            ' Unticked again in Finally, so the setting does not carry over to later tests on the
            ' shared form.
            Ui(Sub() Form.CheckBox13.Checked = False)
        End Try

        Assert.True(WaitFor(Function() Ui(Function() Form.Button2.Text) = "Disconnect"))
        Assert.True(WaitFor(Function() IcecastMount("/auto") <> String.Empty))
    End Sub

    <Fact>
    Public Sub SourceClientReconnectsAfterTheServerDrops()
        Dim Folder As String = "/tmp/icecast2-test-drop"
        ' A second icecast2 on 8100 can be killed and restarted without taking down the shared
        ' server on 8000.
        Dim PidFile As String = StreamingFixture.StartIcecast(8100, Folder)
        Try
            SetSourceClient(1, "/again", Port:=8100)
            ' CheckBox1 makes the form connect again after the server drops; the constructor and
            ' Dispose clear it.
            Ui(Sub() Form.CheckBox1.Checked = True)
            ConnectSourceClient()
            Assert.True(WaitFor(Function() IcecastMount("/again", 8100) <> String.Empty))

            ' Killing the server cuts the source connection, which the form logs as an Icecast2
            ' timeout.
            StreamingFixture.StopIcecast(PidFile)
            Assert.True(LogHas(Form.DataGridView5, "Source Client - Icecast2 Timeout"))
            PidFile = StreamingFixture.StartIcecast(8100, Folder)

            ' the form waits 10 seconds before it connects again
            Assert.True(WaitFor(Function() IcecastMount("/again", 8100) <> String.Empty, 30))
            Assert.True(WaitFor(Function() Ui(Function() Form.Button2.Text) = "Disconnect"))
        Finally
            Ui(Sub() Form.CheckBox1.Checked = False)
            CallForm("SourceClientDisconnect")
            StreamingFixture.StopIcecast(PidFile)
        End Try
    End Sub

    <Fact>
    Public Sub SourceClientLogsCountsAndUpTime()
        SetSourceClient(1, "/log")
        ConnectSourceClient()
        Thread.Sleep(2500)

        ' ProgramDataFilesPath uses backslashes; they are replaced so the file opens on this
        ' system's paths.
        Dim LogFile As String = File.ReadAllText(Main.ProgramDataFilesPath.Replace("\", "/") & "Source Client Log.txt")
        Assert.StartsWith("Source Client Log - Last 1000 Entries", LogFile)
        Assert.Contains("Source Client Started To Connect To A Icecast2 Server", LogFile)
        Assert.Contains("Source Client Connected To A Icecast2 Server", LogFile)
        ' Label61 is formatted with thousands separators, so the commas are removed before the
        ' number is compared.
        Assert.True(WaitFor(Function() CULng(Ui(Function() Form.Label61.Text).Replace(",", String.Empty)) > 1000UL))
        ' Label63 is BytesRXSC formatted as "#,##0"; for example 12345 is shown as "12,345".
        Assert.Equal(Ui(Function() Form.Label63.Text), Main.BytesRXSC.ToString("#,##0"))
        ' The up time is fixed-width hh:mm:ss, so comparing the strings matches comparing the
        ' times, and "00:00:03" passes.
        Assert.True(WaitFor(Function() Ui(Function() Form.Label65.Text) >= "00:00:02"))
    End Sub

#End Region

#Region "Web Server"

    <Fact>
    Public Sub WebServerServesPageStreamAndFilesBehindTheirPasswords()
        SetWebServer()
        StartWebServer()

        ' Without credentials the page answers 401.
        Assert.Contains("401", HttpGet(WSPORT, "/").Header)
        Dim Page As String = HttpGet(WSPORT, "/", "audiopw").Text
        For Each Part As String In {"<title>Head Title</title>", "Page Header", "Stream Description", "http://home.example/", "Page Comments", "/live"}
            Assert.Contains(Part, Page)
        Next

        ' The files password does not open the stream, just as the audio password does not open
        ' files below.
        Assert.Contains("401", HttpGet(WSPORT, "/live", "filespw", Seconds:=1).Header)
        ' The stream is read with metadata on for 4 seconds, so it must hold real MP3 frames and
        ' the file title.
        Dim Player As Reply = HttpGet(WSPORT, "/live", "audiopw", True, 4)
        Dim Titles As New List(Of String)
        Assert.True(CountMP3Frames(SplitIcy(Player.Body, CInt(HeaderValue(Player.Header, "icy-metaint")), Titles)) > 5)
        Assert.Contains("First Line Middle Line Last Line", Titles)

        Assert.Contains("401", HttpGet(WSPORT, "/files/notes.txt", "audiopw", Seconds:=1).Header)
        Assert.Equal("served file", HttpGet(WSPORT, "/files/notes.txt", "filespw", Seconds:=1).Text)
        ' Asking for a folder with a trailing slash lists its entries.
        Assert.Contains("inner.txt", HttpGet(WSPORT, "/files/sub/", "filespw", Seconds:=1).Text)
        Assert.Equal("inner file", HttpGet(WSPORT, "/files/sub/inner.txt", "superpw", Seconds:=1).Text)
        Assert.Contains("200 OK", HttpGet(WSPORT, "/live", "superpw", Seconds:=1).Header)

        CallForm("Button6_Click", Nothing, Nothing)
        Assert.Equal("Start", Ui(Function() Form.Button6.Text))
        ' Once stopped, the port must refuse connections at once.
        Assert.False(StreamingFixture.Listening(WSPORT))
        Dim LogFile As String = File.ReadAllText(Main.ProgramDataFilesPath.Replace("\", "/") & "Web Server Log.txt")
        Assert.Contains("Web Server Started On Port " & WSPORT, LogFile)
        Assert.Contains("Web Server Stopped", LogFile)
    End Sub

    <Fact>
    Public Sub WebServerListsItsClientsAndCounts()
        Main.PeakListenersWS = 0
        SetWebServer()
        StartWebServer()

        ' This player stays connected for 3 seconds, long enough to be seen in the client list and
        ' the listener label.
        Dim Listener As New Thread(Sub() HttpGet(WSPORT, "/live", "audiopw", Seconds:=3))
        Listener.Start()
        Assert.True(WaitFor(Function() Ui(Function() Form.DataGridView10.Rows.Count) = 1))
        ' Column 3 holds the client's User-Agent and column 1 its address.
        Assert.Equal("StreamingTests", Ui(Function() CStr(Form.DataGridView10.Rows(0).Cells(3).Value)))
        Assert.Equal("127.0.0.1", Ui(Function() CStr(Form.DataGridView10.Rows(0).Cells(1).Value)))
        Assert.True(WaitFor(Function() Ui(Function() Form.Label39.Text) = "1"))
        Listener.Join()

        Assert.True(WaitFor(Function() Ui(Function() Form.DataGridView10.Rows.Count) = 0))
        Assert.True(WaitFor(Function() Ui(Function() Form.Label39.Text) = "0"))
        ' Label39 counts current clients and Label41 keeps the peak, which stays at 1 after the
        ' client leaves.
        Assert.Equal("1", Ui(Function() Form.Label41.Text))
        Assert.True(WaitFor(Function() CULng(Ui(Function() Form.Label83.Text).Replace(",", String.Empty)) > 1000UL))
        Assert.True(Main.BytesRXWS > 0UL)
        Assert.Contains("Client Connected - 127.0.0.1:", File.ReadAllText(Main.ProgramDataFilesPath.Replace("\", "/") & "Web Server Log.txt"))
    End Sub

    <Fact>
    Public Sub WebServerHoldsTheMaximumConnections()
        SetWebServer("1")
        StartWebServer()

        Dim Listener As New Thread(Sub() HttpGet(WSPORT, "/live", "audiopw", Seconds:=3))
        Listener.Start()
        Assert.True(WaitFor(Function() Ui(Function() Form.DataGridView10.Rows.Count) = 1))

        ' With a limit of one, a second player is refused with 503 while the first is connected.
        Assert.Contains("503", HttpGet(WSPORT, "/live", "audiopw", Seconds:=1).Header)
        Listener.Join()
        Assert.True(WaitFor(Function() Ui(Function() Form.DataGridView10.Rows.Count) = 0))
        ' The slot frees up once the first client leaves.
        Assert.Contains("200 OK", HttpGet(WSPORT, "/live", "audiopw", Seconds:=1).Header)
    End Sub

    <Fact>
    Public Sub WebServerAsksBeforeStoppingWithClientsConnected()
        SetWebServer()
        StartWebServer()
        ' Six seconds keeps the client connected through both stop attempts.
        Dim Listener As New Thread(Sub() HttpGet(WSPORT, "/live", "audiopw", Seconds:=6))
        Listener.Start()
        Assert.True(WaitFor(Function() Ui(Function() Form.DataGridView10.Rows.Count) = 1))
        Ui(Sub() Form.CheckBox24.Checked = False)

        ' BeginInvoke queues the click, because the handler blocks on the modal question; Invoke
        ' would leave the test thread waiting on it.
        Form.BeginInvoke(Sub() CallForm("Button6_Click", Form.Button6, EventArgs.Empty))
        ' Cancel leaves the server running.
        Assert.StartsWith("Clients Connected", AnswerMessageBox(DialogResult.Cancel))
        Assert.True(WaitFor(Function() Not Ui(Function() Application.OpenForms.OfType(Of MyMessageBoxForm).Any)))
        Assert.Equal("Stop", Ui(Function() Form.Button6.Text))

        Form.BeginInvoke(Sub() CallForm("Button6_Click", Form.Button6, EventArgs.Empty))
        ' OK stops the server, and the client list is emptied.
        AnswerMessageBox(DialogResult.OK)
        Assert.True(WaitFor(Function() Ui(Function() Form.Button6.Text) = "Start"))
        Assert.Equal(0, Ui(Function() Form.DataGridView10.Rows.Count))
        Listener.Join()
    End Sub

    <Fact>
    Public Sub WebServerReportsAPortInUse()
        ' Listening on IPv6 Any in dual mode takes the port for IPv4 and IPv6 together, so the Web
        ' Server cannot bind it either way.
        Dim Other As New TcpListener(Net.IPAddress.IPv6Any, WSPORT)
        Other.Server.DualMode = True
        Other.Start()
        Try
            SetWebServer()
            ' The port-in-use message is a modal box, so the click is queued rather than invoked.
            Form.BeginInvoke(Sub() CallForm("Button6_Click", Nothing, Nothing))
            Assert.Contains("Port " & WSPORT & " In Use", AnswerMessageBox(DialogResult.OK))
            Assert.True(WaitFor(Function() Ui(Function() Form.Button6.Text) = "Start"))
            Assert.Null(Form.WebServer1)
        Finally
            Other.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub WebServerAutoStarts()
        SetWebServer()
        Ui(Sub()
               Form.CheckBox35.Checked = False
               Form.CheckBox13.Checked = False
               Form.CheckBox5.Checked = True
           End Sub)
        Try
            CallForm("GetAutoStart")
        Finally
            Ui(Sub() Form.CheckBox5.Checked = False)
        End Try

        Assert.Equal("Stop", Ui(Function() Form.Button6.Text))
        Assert.True(WaitFor(Function() HttpGet(WSPORT, "/", "audiopw", Seconds:=1).Text.Contains("Page Header")))
    End Sub

    ''' <summary>
    ''' Makes a self-signed certificate for localhost with openssl: the certificate (PEM), its key
    ''' in PEM encrypted with "keypass", and the two in a PFX without password (in the algorithms
    ''' Mono reads).
    ''' </summary>
    Private Shared Sub MakeCertificate(Folder As String)
        Dim Run = Sub(Args As String)
                      ' Standard error is redirected and read to the end before WaitForExit, so
                      ' openssl cannot stall on a full pipe.
                      Dim p As Process = Process.Start(New ProcessStartInfo("openssl", Args) With {.UseShellExecute = False, .WorkingDirectory = Folder, .RedirectStandardError = True})
                      p.StandardError.ReadToEnd()
                      p.WaitForExit()
                  End Sub
        ' The key is written encrypted with keypass, which the PEM test enters in TextBox123.
        Run("req -x509 -newkey rsa:2048 -keyout key.pem -passout pass:keypass -out cert.pem -subj /CN=localhost -days 30")
        ' The PFX gets an empty password, which is why the PFX test leaves the key field empty.
        Run("pkcs12 -export -in cert.pem -inkey key.pem -passin pass:keypass -out cert.pfx -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1")
    End Sub

    Private Sub AssertHttpsServes()
        Dim Page As Reply = HttpGet(WSPORT, "/", "audiopw", Seconds:=2, Secure:=True)
        Assert.Contains("200 OK", Page.Header)
        Assert.Contains("Page Header", Page.Text)
    End Sub

    <Fact>
    Public Sub WebServerSpeaksHttpsWithAPemCertificateAndAnEncryptedKeyAndRedirects()
        Dim Folder As String = Path.Combine(ServeFolder, "cert")
        Directory.CreateDirectory(Folder)
        MakeCertificate(Folder)
        SetWebServer()
        Ui(Sub()
               Form.RadioButton22.Checked = True
               ' CheckBox15 turns on the redirect from plain HTTP. It is cleared in Finally so
               ' later tests are not redirected.
               Form.CheckBox15.Checked = True
               Form.RadioButton24.Checked = True
               Form.MyTextBox3DBorder4.Text = Path.Combine(Folder, "cert.pem")
               Form.MyTextBox3DBorder5.Text = Path.Combine(Folder, "key.pem")
               Form.TextBox123.Text = "keypass"
           End Sub)
        Try
            StartWebServer()
            AssertHttpsServes()
            ' The plain request goes to the same port as HTTPS and must get a 301 to the same path
            ' over https.
            Dim Plain As Reply = HttpGet(WSPORT, "/files/notes.txt", Seconds:=1)
            Assert.Contains("301", Plain.Header)
            Assert.Equal("https://127.0.0.1:" & WSPORT & "/files/notes.txt", HeaderValue(Plain.Header, "Location"))
        Finally
            Ui(Sub() Form.CheckBox15.Checked = False)
        End Try
    End Sub

    <Fact>
    Public Sub WebServerSpeaksHttpsWithAPfxCertificate()
        Dim Folder As String = Path.Combine(ServeFolder, "cert")
        Directory.CreateDirectory(Folder)
        MakeCertificate(Folder)
        SetWebServer()
        Ui(Sub()
               Form.RadioButton22.Checked = True
               Form.CheckBox15.Checked = False
               Form.RadioButton24.Checked = True
               Form.MyTextBox3DBorder4.Text = Path.Combine(Folder, "cert.pfx")
               Form.MyTextBox3DBorder5.Text = String.Empty
           End Sub)
        StartWebServer()
        AssertHttpsServes()
    End Sub

#End Region

#Region "Metadata"

    ''' <summary>
    ''' The metadata the form builds on its timer, as the two services send it.
    ''' </summary>
    Private Function WaitForTitle(Title As String) As Boolean
        ' Waits up to 5 seconds for all four values the form's timer builds: the web-page text and
        ' the StreamTitle bytes, each for the Source Client and the Web Server.
        Return WaitFor(Function() Main.MetaDataWebPageSC.Trim = Title.Trim AndAlso Main.MetaDataWebPageWS.Trim = Title.Trim AndAlso
                                  Encoding.ASCII.GetString(Main.MetaDataBytesSC).Contains("StreamTitle='" & Title & "';") AndAlso
                                  Encoding.ASCII.GetString(Main.MetaDataBytesWS).Contains("StreamTitle='" & Title & "';"), 5)
    End Function

    <Fact>
    Public Sub MetadataFromATextFileReachesBothServices()
        Main.MetaDataFileOption = 0
        Assert.True(WaitForTitle("First Line Middle Line Last Line"))
        Main.MetaDataFileOption = 1
        Assert.True(WaitForTitle("First Line"))
        Main.MetaDataFileOption = 2
        Assert.True(WaitForTitle("Last Line"))

        Main.MetadataInband = False
        SetSourceClient(1, "/meta")
        ConnectSourceClient()
        SetWebServer()
        ' An empty audio password lets the player and page requests below go without credentials.
        Ui(Sub() Form.TextBox14.Text = String.Empty)
        StartWebServer()

        Assert.True(WaitFor(Function() IcecastMount("/meta").Contains("""title"":""Last Line""")))
        Dim Player As Reply = HttpGet(WSPORT, "/live", IcyMetaData:=True, Seconds:=3)
        Dim Titles As New List(Of String)
        SplitIcy(Player.Body, CInt(HeaderValue(Player.Header, "icy-metaint")), Titles)
        ' With in-band off on the Source Client, the Web Server's stream still carries the title,
        ' and exactly one block holds "Last Line".
        Assert.Equal({"Last Line"}, Titles.ToArray)
        Assert.Contains("Now Playing: Last Line", HttpGet(WSPORT, "/", Seconds:=1).Text)
    End Sub

    <Fact>
    Public Sub MetadataNoneSendsABlankTitle()
        Main.MetaDataSource = 4
        ' A blank title is sent as a single space in the stream bytes, StreamTitle=' ';, while the
        ' web-page texts stay empty; trimming lets one wait cover both.
        Assert.True(WaitForTitle(" "))
        Assert.Equal(String.Empty, Main.MetaDataWebPageSC)
        Assert.Equal(String.Empty, Main.MetaDataWebPageWS)
    End Sub

    <Fact>
    Public Sub MetadataFromTheScannerFollowsTheCustomFormatTheScanningTextAndTheFilter()
        Main.MetaDataSource = 1
        ' The expected result shows %S, %G, %C and %F taking system, group, channel and frequency,
        ' joined by the literal bars.
        Main.MetadataCustomFormat = "%S|%G|%C|%F"
        Main.MetaDataShowScanningTag = False
        Main.ScannerData1.SystemName = "County"
        Main.ScannerData1.GroupName = "Fire"
        Main.ScannerData1.ChannelName = "Dispatch"
        Main.ScannerData1.Frequency = "154.4300"
        Main.ScannerData1.Activity = True
        Assert.True(WaitForTitle("County|Fire|Dispatch|154.4300"))

        ' The filter text is cut out of the built title, so "County|Fire|Dispatch|154.4300"
        ' becomes "County|Dispatch|154.4300".
        Main.MetaDataFilter = "|Fire"
        Assert.True(WaitForTitle("County|Dispatch|154.4300"))

        ' between transmissions: the last text, or the scanning text when it is switched on
        Main.ScannerData1.Activity = False
        ' Gives the timer time to run after activity stops, so the check below sees the text as it
        ' stays between transmissions.
        Thread.Sleep(500)
        Assert.True(WaitForTitle("County|Dispatch|154.4300"))
        Main.MetaDataScanningTag = "Scanning..."
        Main.MetaDataShowScanningTag = True
        Assert.True(WaitForTitle("Scanning..."))
        ' Switched off again, since these scanner settings are Main globals that the per-test
        ' setup does not reset.
        Main.MetaDataShowScanningTag = False
    End Sub

#End Region

End Class
