Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports System.Threading
Imports Xunit

''' <summary>
''' The certificate jobs of the "Secure (HTTPS)" tab: a Let's Encrypt certificate from Debian's
''' pebble ACME test server, which the Let's Encrypt test starts on loopback itself (the tests'
''' App.config points the Certes stand-in at it), a user-supplied PEM certificate with an encrypted
''' key, and the auto-renewal check. Needs pebble, openssl, port 80 and MONO_IOMAP=all (the
''' challenge folder is a backslash path).
''' </summary>
Public Class CertificatesTests
    Implements IDisposable

    Private Const Domain As String = "radio.example.com"

    Private ReadOnly Form As FrmMain = StartProgram()
    ''' <summary>The data folder as openssl needs it: the program's paths use backslashes.</summary>
    Private ReadOnly WorkPath As String = Main.ProgramDataFilesPath.Replace("\", "/")
    Private ReadOnly LogFile As String = Main.ProgramDataFilesPath & "Web Server Certificates Log.txt"
    ''' <summary>
    ''' Certificates fixes its file paths from the data folder of its first use in the process.
    ''' </summary>
    Private ReadOnly PfxFile As String = CStr(GetType(Certificates).GetField("PathletsencryptCert", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing))

    Public Sub New()
        Form.TextBox27.Text = Domain
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopProgram(Form)
    End Sub

    Friend Shared Sub OpenSsl(Arguments As String)
        Using P As Process = Process.Start(New ProcessStartInfo("openssl", Arguments) With {.UseShellExecute = False, .RedirectStandardError = True})
            P.StandardError.ReadToEnd()
            P.WaitForExit()
        End Using
    End Sub

    Private Function LastLogLine() As String
        Return File.ReadAllLines(LogFile).Last()
    End Function

    <Fact>
    Public Sub NewLetsEncryptCertificateIsSavedAndShown()
        Assert.True(Certes.Acme.WellKnownServers.LetsEncryptV2.IsLoopback)
        File.Delete(PfxFile)
        File.Delete(PfxFile.Replace(".pfx", ".key"))
        Form.RadioButton24.Checked = False
        Form.RadioButton25.Checked = False
        Form.RadioButton23.Checked = True

        Using New PebbleServer(Path.Combine(BinFolder, "certificates") & "/")
            ' As in the program, the request's continuations run on this (UI) thread while it pumps
            ' messages; the timer dismisses the closing message box.
            Dim Previous As SynchronizationContext = SynchronizationContext.Current
            SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
            Dim Closer As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler Closer.Tick, Sub() Application.OpenForms.OfType(Of MyMessageBoxForm)().ToList().ForEach(Sub(Box) Box.Close())
            Closer.Start()
            Try
                Certificates.NewOrRenewLetsEncryptCertificate()
                WaitFor(Function() File.Exists(LogFile) AndAlso {"Acquir", "fail", "Canceled"}.Any(Function(Word) LastLogLine().Contains(Word)), 90)
            Finally
                Closer.Dispose()
                SynchronizationContext.SetSynchronizationContext(Previous)
            End Try
        End Using

        Assert.EndsWith("Successfully Acquired Certificate", LastLogLine())
        Assert.True(File.Exists(PfxFile))
        Using Cert As New X509Certificate2(PfxFile, String.Empty)
            Assert.Equal(Domain, Form.Label157.Text)
            Assert.StartsWith("CN=Pebble Intermediate CA", Form.Label158.Text)
            Assert.Equal(Cert.NotBefore.ToString(Main.MonthDayYearFormat & " " & Common_PS_RF.GetTimeFormat()), Form.Label159.Text)
            Assert.Equal(Cert.NotAfter.ToString(Main.MonthDayYearFormat & " " & Common_PS_RF.GetTimeFormat()), Form.Label160.Text)
            Assert.Equal(Math.Round(Cert.NotAfter.Subtract(Now).TotalDays) & " days", Form.Label149.Text)
        End Using
    End Sub

    <Fact>
    Public Sub UserPemCertificateNeedsItsKeyPassword()
        OpenSsl("req -x509 -newkey rsa:2048 -subj /CN=user.example -days 30 -passout pass:secret -keyout """ & WorkPath & "user.key"" -out """ & WorkPath & "user.crt""")
        Form.RadioButton23.Checked = False
        Form.RadioButton25.Checked = False
        Form.RadioButton24.Checked = True
        Form.MyTextBox3DBorder4.Text = WorkPath & "user.crt"
        Form.MyTextBox3DBorder5.Text = WorkPath & "user.key"

        Form.TextBox123.Text = "secret"
        Certificates.GetCertDetails()
        Assert.Equal("user.example", Form.Label157.Text)

        Form.TextBox123.Text = "wrong"
        Dim ex As Exception = Assert.Throws(Of Exception)(Function() Certificates.GetCertificate())
        Assert.Equal("Check private key password and private key file valid ", ex.Message)
    End Sub

    <Fact>
    Public Sub AutoRenewalSkipsACertificateWithMoreThanFiveDaysLeft()
        OpenSsl("req -x509 -newkey rsa:2048 -nodes -subj /CN=" & Domain & " -days 30 -keyout """ & WorkPath & "le.key"" -out """ & WorkPath & "le.crt""")
        OpenSsl("pkcs12 -export -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 -inkey """ & WorkPath & "le.key"" -in """ & WorkPath & "le.crt"" -out """ & PfxFile.Replace("\", "/") & """")
        Dim Written As Byte() = File.ReadAllBytes(PfxFile)

        Certificates.AutoRenewal(False)

        Assert.EndsWith("Auto Renewal Let's Encrypt Certificate '" & Domain & "' not ready to be renewed. Expires in 30 days", LastLogLine())
        Assert.Equal(Written, File.ReadAllBytes(PfxFile))
    End Sub

End Class

''' <summary>
''' Debian's pebble ACME server on 127.0.0.1:14000 (management 15000) with its mock DNS
''' (pebble-challtestsrv, 127.0.0.1:8053) answering 127.0.0.1 for every name, so HTTP-01 checks
''' reach port 80 here. Its TLS certificate comes from a CA made here (ca.pem, which the tests'
''' App.config names for the Certes stand-in); pebble's issuing root and intermediate go into the
''' user's Root and CA stores while it runs, so issued chains build.
''' </summary>
Public Class PebbleServer
    Implements IDisposable

    Private ReadOnly Servers As New List(Of Process)
    Private ReadOnly Trusted As New List(Of Tuple(Of StoreName, X509Certificate2))

    Public Sub New(WorkPath As String)
        Try
            StartServers(WorkPath)
        Catch
            Dispose()
            Throw
        End Try
    End Sub

    Private Sub StartServers(WorkPath As String)
        Directory.CreateDirectory(WorkPath)
        Dim Run As Action(Of String) = AddressOf CertificatesTests.OpenSsl
        Run("req -x509 -newkey rsa:2048 -nodes -subj ""/CN=pebble test CA"" -days 30 -keyout """ & WorkPath & "ca.key"" -out """ & WorkPath & "ca.pem""")
        Run("req -newkey rsa:2048 -nodes -subj /CN=localhost -keyout """ & WorkPath & "key.pem"" -out """ & WorkPath & "cert.csr""")
        File.WriteAllText(WorkPath & "ext.cnf", "subjectAltName=DNS:localhost,IP:127.0.0.1" & vbLf)
        Run("x509 -req -days 30 -CAcreateserial -in """ & WorkPath & "cert.csr"" -CA """ & WorkPath & "ca.pem"" -CAkey """ & WorkPath & "ca.key"" -extfile """ & WorkPath & "ext.cnf"" -out """ & WorkPath & "cert.pem""")
        File.WriteAllText(WorkPath & "pebble-config.json",
            "{""pebble"": {""listenAddress"": ""127.0.0.1:14000"", ""managementListenAddress"": ""127.0.0.1:15000"", " &
            """certificate"": """ & WorkPath & "cert.pem"", ""privateKey"": """ & WorkPath & "key.pem"", " &
            """httpPort"": 80, ""tlsPort"": 5001, ""ocspResponderURL"": """", ""externalAccountBindingRequired"": false}}")

        Start("pebble-challtestsrv", "-defaultIPv4 127.0.0.1 -defaultIPv6 """" -dns01 127.0.0.1:8053 -http01 """" -https01 """" -tlsalpn01 """" -management 127.0.0.1:8055")
        Start("pebble", "-config """ & WorkPath & "pebble-config.json"" -dnsserver 127.0.0.1:8053")

        Trust(StoreName.Root, Fetch("https://127.0.0.1:15000/roots/0"))
        Trust(StoreName.CertificateAuthority, Fetch("https://127.0.0.1:15000/intermediates/0"))
    End Sub

    Private Sub Start(FileName As String, Arguments As String)
        Dim Info As New ProcessStartInfo(FileName, Arguments) With {.UseShellExecute = False}
        Info.EnvironmentVariables("PEBBLE_VA_NOSLEEP") = "1"
        Servers.Add(Process.Start(Info))
    End Sub

    ''' <summary>
    ''' Waits for the management port, then reads one PEM certificate from it.
    ''' </summary>
    Private Shared Function Fetch(Url As String) As X509Certificate2
        Dim Limit As Date = Now.AddSeconds(20)
        Do
            Try
                Dim Request As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
                Request.ServerCertificateValidationCallback = Function() True
                Using Response As WebResponse = Request.GetResponse(), Reader As New StreamReader(Response.GetResponseStream())
                    Return New X509Certificate2(Text.Encoding.ASCII.GetBytes(Reader.ReadToEnd()))
                End Using
            Catch ex As WebException When Now < Limit
                Thread.Sleep(200)
            End Try
        Loop
    End Function

    Private Sub Trust(Name As StoreName, Cert As X509Certificate2)
        Dim Store As New X509Store(Name, StoreLocation.CurrentUser)
        Store.Open(OpenFlags.ReadWrite)
        Store.Add(Cert)
        Store.Close()
        Trusted.Add(Tuple.Create(Name, Cert))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Item In Trusted
            Dim Store As New X509Store(Item.Item1, StoreLocation.CurrentUser)
            Store.Open(OpenFlags.ReadWrite)
            Store.Remove(Item.Item2)
            Store.Close()
        Next
        For Each Server As Process In Servers
            If Not Server.HasExited Then Server.Kill()
            Server.WaitForExit()
            Server.Dispose()
        Next
    End Sub

End Class
