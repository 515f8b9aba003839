Option Compare Text

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The version check, the wait for the internet connection at start, unhandled exceptions and
''' Get My IP, through the main form's handlers. Every address they reach is on this machine: the
''' settings file points the fixed ones at the loopback address, and the hidden version address
''' does not answer.
''' </summary>
Public Class StartupChecksTests

    ''' <summary>A loopback port nothing listens on.</summary>
    Private Shared Function FreePort() As Integer
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Dim Port As Integer = CType(L.LocalEndpoint, IPEndPoint).Port
        L.Stop()
        Return Port
    End Function

    ''' <summary>Writes a settings file into a fresh data folder and returns the folder's root.</summary>
    Private Shared Function DataWithSettings(ParamArray Lines() As String) As String
        Dim Root As String = NewDataRoot()
        File.WriteAllLines(Path.Combine(Root, "VirtualStore", Application.StartupPath.Substring(3), Main.ProgramName & ".cfg"), Lines)
        Return Root
    End Function

    ''' <summary>
    ''' Button22 opens the version window, which asks the hidden version address; that address does
    ''' not answer, so the window says the check failed.
    ''' </summary>
    <Fact>
    Public Sub CheckForNewestVersionReportsAnUnansweredCheck()
        Dim Form As FrmMain = StartProgram()
        Dim Newest As String = Nothing
        Dim Message As String = Nothing
        Dim Tmr = WhenOpen(Of FrmCheckNewestVersion)(
            Function(F) F.Label4.Text <> "Checking...",
            Sub(F)
                Newest = F.Label4.Text
                Message = F.Label5.Text
                F.Button2.PerformClick()
            End Sub)
        Try
            ' The button is on Options / Startup; a button that is not shown does not click.
            Form.TabControl1.SelectedTab = Form.TabPage4
            Form.DmTabControl1.SelectedTab = Form.TabPage13
            Form.Button22.PerformClick()
            Assert.Equal("Unknown", Newest)
            Assert.StartsWith("Unable To Check For The Newest Version.", Message)
            Assert.Null(Main.FrmCheckNewestVersion1)
        Finally
            Tmr.Dispose()
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The window the start-up or daily check opens shows the newer version it was given.
    ''' </summary>
    <Fact>
    Public Sub NewerVersionFoundIsShown()
        Dim Form As FrmMain = StartProgram()
        Dim F As New FrmCheckNewestVersion(True)
        Try
            F.Tag = "99.1"
            F.Show(Form)
            Application.DoEvents()
            Assert.Equal("99.1", F.Label4.Text)
            Assert.Equal("A Newer Version Of " & Main.ProgramName & " Is Available.", F.Label5.Text)
            Assert.True(F.Button1.Visible)
        Finally
            F.Dispose()
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' With the wait for the internet connection ticked and the web server set to start, the
    ''' splash waits while the connection test fails; its Cancel stops the wait and the web server
    ''' starts all the same.
    ''' </summary>
    <Fact>
    Public Sub WaitForInternetCanBeCancelledThenAutoStarts()
        Dim Root As String = DataWithSettings(
            "[START UP WAIT FOR INTERNET CONNECTION]=True",
            "[START UP WEB SERVER AUTO START]=True",
            "[WEB SERVER SERVERPORT]=" & FreePort(),
            "[INTERNET CHECK ADDRESS]=http://127.0.0.1:" & FreePort() & "/")
        Dim Waiting As String = Nothing
        Dim Tmr = WhenOpen(Of FrmSplash)(
            Function(F) F.Button4.Visible AndAlso F.Label5.Text <> String.Empty,
            Sub(F)
                Waiting = If(F.Label5.Visible, F.Label5.Text, Nothing)
                F.Button4.PerformClick()
            End Sub)
        Dim Form As FrmMain = Nothing
        Try
            Form = StartProgram(Root)
            Assert.StartsWith("Waiting Internet Connection", Waiting)
            Assert.Empty(Application.OpenForms.OfType(Of FrmSplash))
            Assert.NotNull(Form.WebServer1)
            Assert.Equal("Stop", Form.Button6.Text)
        Finally
            Tmr.Dispose()
            If Form IsNot Nothing Then StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Auto connect at start with the server down: the failure is logged while the window loads,
    ''' and auto reconnect connects by itself once the server is up.
    ''' </summary>
    <Fact>
    Public Sub FailedAutoConnectAtStartIsLoggedAndRetried()
        Dim Form As FrmMain = StartProgram(DataWithSettings(
            "[START UP SOURCE CLIENT AUTO CONNECT]=True",
            "[SOURCE CLIENT AUTOSTART]=True",
            "[SOURCE CLIENT SERVER TYPE]=Icecast2",
            "[SOURCE CLIENT SERVER NAME]=127.0.0.1",
            "[SOURCE CLIENT SERVER PORT]=8100",
            "[SOURCE CLIENT SERVER MOUNT]=/start",
            "[SOURCE CLIENT SERVER PASSWORD]=hackme"))
        Dim PidFile As String = String.Empty
        Try
            Assert.True(WaitFor(Function() Form.DataGridView5.Rows.Cast(Of DataGridViewRow).Any(Function(r) CStr(r.Cells(1).Value) = "Source Client Unable To Connect To A Icecast2 Server")))
            PidFile = StreamingFixture.StartIcecast(8100, "/tmp/icecast2-test-start")
            Assert.True(WaitFor(Function() Form.Button2.Text = "Disconnect", 20))
        Finally
            StopProgram(Form)
            StreamingFixture.StopIcecast(PidFile)
        End Try
    End Sub

    ''' <summary>
    ''' An exception nothing caught reaches the exception window with its text; Ignore keeps the
    ''' program open.
    ''' </summary>
    <Fact>
    Public Sub UnhandledExceptionShowsTheDialogAndIgnoreKeepsRunning()
        Dim Form As FrmMain = StartProgram()
        Dim Shown As String = Nothing
        Dim Tmr = WhenOpen(Of FrmUnhandledExceptionDialog)(
            Function(F) True,
            Sub(F)
                Shown = F.TextBox1.Text
                If F.Button2.Visible Then F.Button2.PerformClick()
            End Sub)
        Try
            Dim Manager As New UnhandledExceptionManager
            Manager.Application_ThreadException(Nothing, New ThreadExceptionEventArgs(New InvalidOperationException("settings test failure")))
            Assert.Contains("settings test failure", Shown)
            Assert.False(Form.IsDisposed)
            Assert.True(Form.Visible)
        Finally
            Tmr.Dispose()
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Get My IP asks the address the settings give (here a listener on this machine) and shows
    ''' its answer as the outside address.
    ''' </summary>
    <Fact>
    Public Sub GetMyIPShowsTheAnswerOfTheSetAddress()
        Dim Port As Integer = FreePort()
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Listener.Start()
        Dim Server As New Thread(Sub()
                                     Try
                                         Dim Ctx As HttpListenerContext = Listener.GetContext()
                                         Dim Body() As Byte = Text.Encoding.ASCII.GetBytes("198.51.100.7")
                                         Ctx.Response.OutputStream.Write(Body, 0, Body.Length)
                                         Ctx.Response.Close()
                                     Catch ex As Exception
                                     End Try
                                 End Sub)
        Server.Start()
        Dim Form As FrmMain = StartProgram(DataWithSettings("[GET MY IP ADDRESS]=http://127.0.0.1:" & Port & "/"))
        Try
            Form.TabControl1.SelectedTab = Form.TabPage2
            Form.TabControl3.SelectedTab = Form.TabPage11
            Form.Button14.PerformClick()
            Assert.True(WaitFor(Function() Form.MyTextBox3DBorder3.Text = "198.51.100.7", 30))
        Finally
            Listener.Close()
            StopProgram(Form)
        End Try
    End Sub

End Class
