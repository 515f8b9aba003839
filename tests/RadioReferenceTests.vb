Option Compare Text

Imports System.Configuration

''' <summary>
''' Broadcastify Auto Configure: the Source Client's button opens FrmRRAutoConfig, which asks the
''' RadioReference service stand-in (stubs/RRService) for the account's feeds. The stand-in is
''' started on the loopback address that the appSettings key RRWebServiceUrl of the tests'
''' App.config names; the program's service client reads the same key.
''' </summary>
<Collection("Program")>
Public Class RadioReferenceTests
    Implements IDisposable

    ''' <summary>
    ''' Read from the test run's .config file itself: once a web service client is built, Mono's
    ''' test host no longer reads it through AppSettings.
    ''' </summary>
    Private Shared ReadOnly Port As Integer = New Uri(System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(
        New System.Configuration.ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile},
        System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings("RRWebServiceUrl").Value).Port

    Private ReadOnly _DataFile As String = Path.GetTempFileName
    Private ReadOnly _Service As Process

    Public Sub New()
        File.WriteAllText(_DataFile,
            "<users><user name=""feeduser"" password=""secret1"">" &
            "<feed id=""12345"" descr=""County Fire"" hostname=""127.0.0.1"" port=""8000"" mount=""/abc123"" password=""feedpw1"" />" &
            "</user></users>")
        Dim Info As New ProcessStartInfo("mono", """" & Path.Combine(BinFolder, "RRService.exe") & """ """ & _DataFile & """ " & Port)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        _Service = Process.Start(Info)
        ' The stand-in writes its first line once it listens.
        _Service.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Service.Kill()
        _Service.WaitForExit()
        _Service.Dispose()
        File.Delete(_DataFile)
    End Sub

    ''' <summary>
    ''' Clicks "Broadcastify Auto Configure" on the Source Client tab and works the modal dialog it
    ''' opens: enters the account, clicks Get Feeds and, once the answer is in, hands the dialog to
    ''' Finish. A dialog still open after that is closed, so a failure cannot hang the run.
    ''' </summary>
    Private Sub AutoConfigure(Program As FrmMain, User As String, Password As String, Finish As Action(Of FrmRRAutoConfig))
        Dim Asked As Boolean
        Dim Limit As Date = Now.AddSeconds(20)
        Dim Driver As New System.Windows.Forms.Timer With {.Interval = 20}
        AddHandler Driver.Tick,
            Sub()
                Dim Dialog As FrmRRAutoConfig = Application.OpenForms.OfType(Of FrmRRAutoConfig)().FirstOrDefault()
                If Dialog Is Nothing Then Return
                If Not Asked Then
                    Dialog.TextBox1.Text = User
                    Dialog.TextBox2.Text = Password
                    Dialog.Button1.PerformClick()
                    Asked = True
                ElseIf Dialog.Button1.Enabled OrElse Now > Limit Then
                    Driver.Stop()
                    Finish(Dialog)
                    If Dialog.Visible Then Dialog.Close()
                End If
            End Sub
        Driver.Start()
        Program.TabControl1.SelectedTab = Program.TabPage1
        Program.Button1.PerformClick()
        Driver.Dispose()
    End Sub

    <Fact>
    Public Sub AutoConfigureFillsTheSourceClientWithTheFeed()
        Dim Program As FrmMain = StartProgram()
        Try
            AutoConfigure(Program, "feeduser", "secret1", Sub(Dialog) Dialog.Button2.PerformClick())
            Assert.Equal("127.0.0.1", Program.TextBox1.Text)
            Assert.Equal("8000", Program.TextBox2.Text)
            Assert.Equal("/abc123", Program.TextBox3.Text)
            Assert.Equal("feedpw1", Program.TextBox4.Text)
            Assert.Equal("12345", Program.Label22.Text)
        Finally
            StopProgram(Program)
        End Try
    End Sub

    <Fact>
    Public Sub AutoConfigureReportsAWrongPassword()
        Dim Program As FrmMain = StartProgram()
        Try
            Dim Server As String = Program.TextBox1.Text
            Dim Report As String = Nothing
            AutoConfigure(Program, "feeduser", "wrong",
                          Sub(Dialog)
                              Report = Dialog.Label4.Text
                              Dialog.Button3.PerformClick()
                          End Sub)
            Assert.Equal("Invalid username or password", Report)
            Assert.Equal(Server, Program.TextBox1.Text)
        Finally
            StopProgram(Program)
        End Try
    End Sub

End Class
