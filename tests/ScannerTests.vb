Option Compare Text

Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Serial and network scanners through the main form's handlers, against the scanner stand-in
''' (stubs/ScannerSim): on a serial line it sits on one end of a socat pty pair whose other end the
''' program opens as COMn (the pty needs out/libptyfix.so preloaded into the test host); as a
''' network scanner it answers UDP and serves RTSP audio on loopback.
''' </summary>
Public Class ScannerTests

    Private Const FireDispatch As String = "154.4300,,County,Fire,Fire Dispatch,100.0,NFM,"
    Private Const PDNorth As String = "851.0125,1234,Metro Trunk,Police,PD North,,FM,4021"
    Private Const SheriffMain As String = "155.7900,,County,Sheriff,Sheriff Main,,FM,"

#Region " Stand-in "

    ''' <summary>A running scanner stand-in; disposing it ends it and removes its port names.</summary>
    Private NotInheritable Class StandIn
        Implements IDisposable

        Private ReadOnly _Process As Process
        Private ReadOnly _Links As New List(Of String)

        ''' <summary>ScannerSim.exe: beside the tests, or in the out folder build.sh fills.</summary>
        Private Shared Function Exe() As String
            Dim Dir As String = BinFolder
            Do While Dir IsNot Nothing
                For Each Candidate As String In {Path.Combine(Dir, "ScannerSim.exe"), Path.Combine(Dir, "out", "ScannerSim.exe")}
                    If File.Exists(Candidate) Then Return Candidate
                Next
                Dir = Path.GetDirectoryName(Dir.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Throw New FileNotFoundException("ScannerSim.exe (run build.sh)")
        End Function

        ''' <summary>
        ''' Model answering on serial port COM(SerialPort) when it is above 0 (listed by the system
        ''' as /dev/ttyUSB(SerialPort)), otherwise on the network with Args (--udp, --rtsp ...).
        ''' </summary>
        Public Sub New(ByVal Model As String, ByVal Channels As String(), ByVal SerialPort As Integer, Optional ByVal Args As String = "")
            Dim ChannelFile As String = Path.Combine(Path.GetTempPath(), "scannertest-" & Guid.NewGuid.ToString("N") & ".txt")
            File.WriteAllLines(ChannelFile, Channels)
            Dim SimArgs As String = """" & Exe() & """ --model " & Model & " --channels " & ChannelFile & " --hold 3600 --gap 0 " & Args
            If SerialPort > 0 Then
                Dim Link As String = Path.Combine(Environment.CurrentDirectory, "COM" & SerialPort)
                _Links.Add(Link)
                _Process = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & Link & " ""EXEC:mono " & SimArgs.Replace("""", "") & " --serial""") With {.UseShellExecute = False})
                WaitFor(Function() File.Exists(Link), 10)
                Dim Device As String = "/dev/ttyUSB" & SerialPort
                _Links.Add(Device)
                Process.Start(New ProcessStartInfo("sh", "-c ""ln -sf $(readlink -f " & Link & ") " & Device & """") With {.UseShellExecute = False}).WaitForExit()
            Else
                _Process = Process.Start(New ProcessStartInfo("mono", SimArgs) With {.UseShellExecute = False})
                Thread.Sleep(1500)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                _Process.Kill()
                _Process.WaitForExit(5000)
            Catch ex As Exception
            End Try
            For Each Link As String In _Links
                Try : File.Delete(Link) : Catch ex As Exception : End Try
            Next
        End Sub
    End Class

    ''' <summary>A free loopback port.</summary>
    Private Shared Function FreePort() As Integer
        Dim L As New TcpListener(IPAddress.Loopback, 0)
        L.Start()
        Dim Port As Integer = CType(L.LocalEndpoint, IPEndPoint).Port
        L.Stop()
        Return Port
    End Function

    ''' <summary>A fresh data folder holding these settings lines; returns its root.</summary>
    Private Shared Function NewData(ParamArray Lines() As String) As String
        Dim Root As String = NewDataRoot()
        Dim Settings As New List(Of String)(Lines)
        Settings.AddRange({"[START UP WAIT FOR INTERNET CONNECTION]=False", "[CHECK FOR NEWER VERSION]=False", "[START UP DISPLAY CHECK]=False"})
        File.WriteAllLines(DataFile(Root, Main.ProgramName & ".cfg"), Settings)
        Return Root
    End Function

    ''' <summary>A file of the data folder under Root.</summary>
    Private Shared Function DataFile(ByVal Root As String, ByVal Name As String) As String
        Return Path.Combine(Root, "VirtualStore", Application.StartupPath.Substring(3), Name)
    End Function

    ''' <summary>Starts the program on the data folder under Root.</summary>
    Private Shared Function StartIn(ByVal Root As String) As FrmMain
        ' The scanner data is global; a fresh one shows only what this program instance polls.
        Main.ScannerData1 = New ScannerData
        Dim Form As FrmMain = StartProgram(Root)
        WaitFor(Function() Main.ProgramFinishedLoading)
        Return Form
    End Function

    ''' <summary>Starts the program with these settings lines in a fresh data folder.</summary>
    Private Shared Function StartWith(ParamArray Lines() As String) As FrmMain
        Return StartIn(NewData(Lines))
    End Function

    ''' <summary>Clicks a button as the user does, also on a tab not shown.</summary>
    Private Shared Sub Click(ByVal Button As Button)
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Button, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Settings for a scanner on serial port Port.</summary>
    Private Shared Function Serial(ByVal Model As String, ByVal Port As Integer, ParamArray More() As String) As String()
        Return {"[SCANNER TYPE]=" & Model, "[COMM PORT]=" & Port, "[METADATA SOURCE]=1"}.Concat(More).ToArray
    End Function

    ''' <summary>Lets the form poll until the scanner reports Channel as active.</summary>
    Private Shared Function ShowsChannel(ByVal Name As String, Optional ByVal Seconds As Double = 15) As Boolean
        Return WaitFor(Function() Main.ScannerData1.Activity AndAlso Main.ScannerData1.ChannelName = Name, Seconds)
    End Function

    ''' <summary>Whether a light is on (Light.Illuminate can only be set).</summary>
    Private Shared Function Lit(ByVal Light As Light) As Boolean
        Return CBool(GetType(Light).GetField("_Illuminate", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Light))
    End Function

    Private Shared Function Find(Of T As Control)(ByVal Form As Form, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Picks Item in a combo box and closes its list, as the user does.</summary>
    Private Shared Sub Choose(ByVal Box As ComboBox, ByVal Item As String)
        Box.SelectedItem = Item
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

#End Region

    ''' <summary>
    ''' Choosing the scanner type sets the baud rates it offers and its lookup file: the channel
    ''' lookup file for a BC898T (re-read when edited), the UID lookup file for a BCD996XT.
    ''' </summary>
    <Fact>
    Public Sub ScannerTypeSetsBaudRatesAndLookupFiles()
        Dim Form As FrmMain = StartWith()
        Try
            Form.ComboBox11.Text = "BC898T"
            Assert.Equal({"57600", "38400", "19200"}, Form.ComboBox13.Items.Cast(Of String).ToArray)
            Assert.Contains("%F", Find(Of Label)(Form, "Label132").Text)
            Dim Lookup As String = Main.ProgramDataFilesPath & "Channel Lookup.txt"
            Assert.True(File.Exists(Lookup))
            File.AppendAllText(Lookup, "154.43 Fire Dispatch" & vbCrLf)
            Assert.True(WaitFor(Function() Main.ChannelLookupList.Contains("154.43 Fire Dispatch"), 10))

            Form.ComboBox11.Text = "BCD996XT"
            Assert.Equal("115200", Form.ComboBox13.Items(0))
            Assert.True(File.Exists(Main.ProgramDataFilesPath & "UID Lookup.txt"))
            Assert.True(Find(Of Button)(Form, "Button27").Enabled)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Each parser family shows the stand-in's channel from its poll replies: the scanner data, the
    ''' activity light, the custom caption and the activity icon.
    ''' </summary>
    <Theory>
    <InlineData("BCD996XT", "154.4300")>
    <InlineData("BC125AT", "154.4300")>
    <InlineData("BC780XLT", "154.4300")>
    <InlineData("BC785D", "154.4300")>
    <InlineData("SDS200", "154.430000")>
    <InlineData("HomePatrol-1", "154.4300")>
    <InlineData("PSR500", "154.4300")>
    Public Sub LiveDataOfEachFamily(ByVal Model As String, ByVal Frequency As String)
        Using Scanner As New StandIn(Model.Replace("-", ""), {FireDispatch}, 70)
            Dim Form As FrmMain = StartWith(Serial(Model, 70, "[CUSTOM CAPTION]=%C"))
            Try
                Assert.True(ShowsChannel("Fire Dispatch"), Model & ": " & Main.ScannerData1.ChannelName)
                Assert.Equal(Frequency, Main.ScannerData1.Frequency)
                Assert.True(Main.RadioResponding)
                Assert.True(Lit(Form.Light2))
                Assert.Contains("Fire Dispatch", Form.Text)
                Assert.Same(Main.IconActivity, Form.Icon)
                If Model <> "PSR500" Then Assert.Contains("100.0", Main.ScannerData1.Tone)
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A BC898T reports only the frequency; its channel name comes from the channel lookup file.
    ''' </summary>
    <Fact>
    Public Sub BC898TChannelNameComesFromTheLookupFile()
        Using Scanner As New StandIn("BC898T", {FireDispatch}, 70)
            Dim Form As FrmMain = StartWith(Serial("BC898T", 70))
            Try
                File.AppendAllText(Main.ProgramDataFilesPath & "Channel Lookup.txt", "154.43 Engine Dispatch BANK=1" & vbCrLf)
                Assert.True(ShowsChannel("Engine Dispatch"), Main.ScannerData1.ChannelName)
                Assert.Equal("154.4300", Main.ScannerData1.Frequency)
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' When the scanner goes silent, the watchdog reopens the port after ten seconds and the data
    ''' of the scanner now on the line comes through.
    ''' </summary>
    <Fact>
    Public Sub WatchdogReconnectsToTheScanner()
        Dim Form As FrmMain
        Using Scanner As New StandIn("BCD996XT", {FireDispatch}, 71)
            Form = StartWith(Serial("BCD996XT", 71))
            Assert.True(ShowsChannel("Fire Dispatch"))
        End Using
        Try
            Using Scanner As New StandIn("BCD996XT", {SheriffMain}, 71)
                Assert.True(ShowsChannel("Sheriff Main", 40), Main.ScannerData1.ChannelName)
            End Using
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The unit ID a trunked scanner reports is looked up in the UID lookup file and given to the
    ''' metadata as %U2.
    ''' </summary>
    <Fact>
    Public Sub UnitIDIsLookedUpForTheMetadata()
        Using Scanner As New StandIn("BCD996XT", {PDNorth}, 72)
            Dim Root As String = NewData(Serial("BCD996XT", 72, "[METADATA CUSTOM FORMAT]=%C %U2"))
            File.WriteAllLines(DataFile(Root, "UID Lookup.txt"), {"# UID LOOKUP FILE", "# Range of UIDs accepted. Use the keyword TO", "# 40000 TO 64000 LOGTEXT=Central Division", "4021 LOGTEXT=Car 54"})
            Dim Form As FrmMain = StartIn(Root)
            Try
                Assert.True(WaitFor(Function() Main.ScannerData1.UID2 = "Car 54", 20), Main.ScannerData1.UID1 & "/" & Main.ScannerData1.UID2)
                Assert.Equal("1234", Main.ScannerData1.TalkGroup)
                Assert.True(WaitFor(Function() Main.MetaDataWebPageSC = "PD North Car 54", 10), Main.MetaDataWebPageSC)
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Each service's lockout file, with a wildcard channel name and a SYSTEM= entry, lights its
    ''' lockout light and sends "Broadcast Lockout" as that service's metadata.
    ''' </summary>
    <Fact>
    Public Sub BroadcastLockoutOfBothServices()
        Using Scanner As New StandIn("BCD996XT", {FireDispatch}, 73)
            Dim Form As FrmMain = StartWith(Serial("BCD996XT", 73, "[METADATA CUSTOM FORMAT]=%C"))
            Try
                Assert.True(ShowsChannel("Fire Dispatch"))
                Assert.False(Lit(Form.Light3))
                File.AppendAllText(Main.ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", vbCrLf & "fire disp*  # wildcard" & vbCrLf)
                File.AppendAllText(Main.ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", vbCrLf & "154.43 SYSTEM=Count?" & vbCrLf)
                Assert.True(WaitFor(Function() Main.BroadcastLockoutFlagSC AndAlso Main.BroadcastLockoutFlagWS, 15))
                Assert.True(Lit(Form.Light3))
                Assert.Equal("Fire Dispatch", Form.Label128.Text)
                Assert.Equal("154.4300", Form.Label129.Text)
                Assert.True(WaitFor(Function() Main.MetaDataWebPageSC = "Broadcast Lockout" AndAlso Main.MetaDataWebPageWS = "Broadcast Lockout", 10))
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' An older single lockout file, whose header is shorter than today's, keeps all its entries,
    ''' also commented-out ones, when the program moves it to the two service files.
    ''' </summary>
    <Fact>
    Public Sub AnOlderLockoutFileKeepsItsEntries()
        Dim Root As String = NewData()
        File.WriteAllText(DataFile(Root, "Broadcast Lockout.txt"), "# BROADCAST LOCKOUT FILE (SOURCE CLIENT & WEB SERVER)" & vbCrLf & vbCrLf &
            "# Add Frequencies, Talk Group ID's, or Channel Names not to broadcast." & vbCrLf & "# Don't use # pound character." & vbCrLf & vbCrLf &
            "# EXAMPLES:" & vbCrLf & "# 484.5875" & vbCrLf & "# 4208" & vbCrLf & "# 0-01-002" & vbCrLf & "# 11Fh" & vbCrLf & "# Ontario PD" & vbCrLf & vbCrLf &
            "4208" & vbCrLf & "# 4209 off" & vbCrLf & "Fire Dispatch")
        Dim Form As FrmMain = StartIn(Root)
        Try
            Assert.Equal({"4208", "Fire Dispatch"}, Main.BroadcastLockoutListSC.ToArray)
            Assert.Contains("# 4209 off", File.ReadAllText(DataFile(Root, "Broadcast Lockout - Web Server.txt")))
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Replies of rarer shapes: a D-layout service search names the service, a one-field STS
    ''' reply leaves the rest of the poll standing, and waterfall band edges are read with a
    ''' period decimal also where the locale's decimal is a comma.
    ''' </summary>
    <Fact>
    Public Sub ServiceSearchShortStatusAndWaterfallRepliesAreRead()
        Dim Form As FrmMain = StartWith()
        Dim Parse = Sub(Name As String, Args As Object()) GetType(FrmMain).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Args)
        Dim Culture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Parse("ProcessRXData_GRE_D", {"-Service Search-" & Space(16) & "Police".PadRight(16) & "NFM  " & "154.4300".PadLeft(11) & Space(32) & "H" & Space(4)})
            Assert.Equal("Police", Main.ScannerData1.ChannelName)
            Assert.Equal("154.4300", Main.ScannerData1.Frequency)

            Main.ScannerData1 = New ScannerData
            Parse("ProcessRXData_Uniden_Common_HP", {"STS,NG" & vbCr & "GLG,01544300,NFM,0,64,County,Fire,Fire Dispatch,1,0,NONE,NONE,NONE" & vbCr})
            Assert.Equal(String.Empty, Main.ScannerData1.AlertColor)

            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Parse("ExtractXMLData", {"<?xml version=""1.0"" encoding=""utf-8""?><ScannerInfo><WaterfallBand Lower=""154.5MHz"" Step=""6.25kHz"" /></ScannerInfo>", False, "", "", "", "", "", "", ""})
            Assert.Equal(154500000.0, Main.ScannerData1.WaterfallBand_Lower)
            Assert.Equal(6250.0, Main.ScannerData1.WaterfallBand_Step)
        Finally
            Thread.CurrentThread.CurrentCulture = Culture
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The raw-command tool sends the typed command and shows the answer; the polls with activity
    ''' go to "Scanner Data.txt".
    ''' </summary>
    <Fact>
    Public Sub RawCommandAndScannerDataFile()
        Using Scanner As New StandIn("BCD996XT", {FireDispatch}, 74)
            Dim Form As FrmMain = StartWith(Serial("BCD996XT", 74, "[SCANNER DATA TO FILE]=True"))
            Try
                Assert.True(ShowsChannel("Fire Dispatch"))
                Form.Test_ComboBox1.Text = "MDL"
                Click(Find(Of Button)(Form, "Test_Button21"))
                Assert.Contains("MDL,BCD996XT", Form.Test_TextBox3.Text)
                Assert.Contains("GLG,01544300,NFM", File.ReadAllText(Main.ProgramDataFilesPath & "Scanner Data.txt"))
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Auto Detect Ports finds the port the scanner answers on; "Use Port" connects to it.
    ''' </summary>
    <Fact>
    Public Sub AutoDetectPortsFindsTheScanner()
        Using Scanner As New StandIn("BCD996XT", {FireDispatch}, 75)
            Dim Form As FrmMain = StartWith("[SCANNER TYPE]=BCD996XT", "[METADATA SOURCE]=1")
            Try
                Dim Dialog As New FrmCommRF
                Dialog.Show(Form)
                Dialog.Button1.PerformClick()
                Assert.True(WaitFor(Function() Dialog.Button2.Enabled, 30), Dialog.Label3.Text)
                Assert.Contains("Port 75", Dialog.Label3.Text)
                Dialog.Button2.PerformClick()
                Application.DoEvents()
                Assert.Equal("75", Form.ComboBox12.Text)
                Assert.True(ShowsChannel("Fire Dispatch"))
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A network scanner (port "URL"): its data over UDP and its audio over RTSP/RTP reach the
    ''' program, decoded to 8000 Hz samples carrying the stand-in's 1 kHz tone.
    ''' </summary>
    <Fact>
    Public Sub NetworkScannerDataAndAudio()
        Dim UdpPort As Integer = FreePort()
        Dim RtspPort As Integer = FreePort()
        Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", UdpPort.ToString)
        Dim Blocks As New List(Of Short())
        Dim Handler As URLAudioClient.AudioReceivedEventHandler = Sub(b)
                                                                      SyncLock Blocks
                                                                          Blocks.Add(b)
                                                                      End SyncLock
                                                                  End Sub
        AddHandler URLAudioClient.AudioReceived, Handler
        Using Scanner As New StandIn("SDS200", {FireDispatch}, 0, "--udp 127.0.0.1:" & UdpPort & " --rtsp 127.0.0.1:" & RtspPort)
            Dim Form As FrmMain = StartWith("[SCANNER TYPE]=SDS200", "[COMM PORT]=URL", "[URL DATA]=127.0.0.1", "[URL AUDIO]=127.0.0.1:" & RtspPort, "[METADATA SOURCE]=1")
            Try
                Assert.True(ShowsChannel("Fire Dispatch"), Main.ScannerData1.ChannelName)
                Assert.True(Main.URLDataUDPConnected)
                Assert.Equal(UdpPort.ToString, Main.URLDataUDPScannerPort)
                Assert.True(Main.URLDataBytesRX > 0UL)

                Choose(Find(Of ComboBox)(Form, "ComboBox3"), "URL")
                Assert.True(WaitFor(Function() Main.URLAudioTCPConnected AndAlso Main.URLAudioUDPConnected AndAlso Blocks.Count >= 5, 15))
                Dim Block As Short()
                SyncLock Blocks : Block = Blocks(Blocks.Count - 1) : End SyncLock
                Assert.Equal(Main.URLAudioBytes \ 2, Block.Length)
                ' 1 kHz at 8000 Hz repeats every 8 samples.
                Assert.InRange(CInt(Block.Max), 7000, 8500)
                Assert.InRange(Math.Abs(CInt(Block(0)) - Block(8)), 0, 300)
            Finally
                StopProgram(Form)
                RemoveHandler URLAudioClient.AudioReceived, Handler
                Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Port "URL" and input "URL" chosen before any address is set end as a failed connection (the
    ''' port's message, no audio) and the program goes on; the addresses entered next connect.
    ''' </summary>
    <Fact>
    Public Sub EmptyNetworkAddressesFailAndTheNextAddressesConnect()
        Dim UdpPort As Integer = FreePort()
        Dim RtspPort As Integer = FreePort()
        Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", UdpPort.ToString)
        Dim Shown As String = Nothing
        Using Scanner As New StandIn("SDS200", {FireDispatch}, 0, "--udp 127.0.0.1:" & UdpPort & " --rtsp 127.0.0.1:" & RtspPort)
            Dim Form As FrmMain = StartWith("[SCANNER TYPE]=SDS200", "[METADATA SOURCE]=1")
            Dim Tmr = WhenOpen(Of MyMessageBoxForm)(Function(F) True, Sub(F)
                                                                         Shown = F.RichTextBox1.Text
                                                                         F.DialogResult = DialogResult.OK
                                                                     End Sub)
            Try
                Dim Ports As ComboBox = Find(Of ComboBox)(Form, "ComboBox12")
                GetComPorts(Ports)
                Choose(Ports, "URL")
                Assert.Equal("Unable To Connect To UDP Port :" & UdpPort, Shown)
                Choose(Find(Of ComboBox)(Form, "ComboBox3"), "URL")
                Assert.NotNull(Form.WaveInSC)
                Assert.False(Main.URLAudioTCPConnected)

                Dim DataSetup As New FrmURLDataSetup
                DataSetup.Show(Form)
                DataSetup.ComboBox1.Text = "127.0.0.1"
                DataSetup.Button1.PerformClick()
                DataSetup.Close()
                Dim AudioSetup As New FrmURLAudioSetup
                AudioSetup.Show(Form)
                AudioSetup.ComboBox1.Text = "127.0.0.1:" & RtspPort
                AudioSetup.Button1.PerformClick()
                AudioSetup.Close()
                Assert.True(ShowsChannel("Fire Dispatch"), Main.ScannerData1.ChannelName)
                Assert.True(WaitFor(Function() Main.URLAudioUDPConnected AndAlso Form.WaveInSC IsNot Nothing, 15))
            Finally
                Tmr.Dispose()
                StopProgram(Form)
                Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", Nothing)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' When the scanner's audio stops, the loss is written to the Ethernet audio log, and after 30
    ''' seconds the restart-scanner window shows when it began.
    ''' </summary>
    <Fact>
    Public Sub LossOfNetworkAudioPromptsToRestartTheScanner()
        Dim RtspPort As Integer = FreePort()
        Using Scanner As New StandIn("SDS200", {FireDispatch}, 0, "--rtsp 127.0.0.1:" & RtspPort & " --rtp-stop 8")
            Dim Form As FrmMain = StartWith("[SCANNER TYPE]=SDS200", "[URL AUDIO]=127.0.0.1:" & RtspPort, "[URL AUDIO LOG]=True", "[URL AUDIO LOSS SHOW RESTART SCANNER]=True")
            Try
                Choose(Find(Of ComboBox)(Form, "ComboBox3"), "URL")
                Assert.True(WaitFor(Function() Main.URLAudioUDPConnected, 10))
                Assert.True(WaitFor(Function() Main.FrmRestartScanner1 IsNot Nothing, 60))
                Assert.NotEqual(String.Empty, Main.FrmRestartScanner1.Label3.Text)
                Dim Log As String = File.ReadAllText(Main.ProgramDataFilesPath & "Ethernet Audio Log.txt")
                Assert.Contains("LOA >= 1 sec.", Log)
                Assert.Contains("LOA >= 30 sec.", Log)
            Finally
                StopProgram(Form)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Auto Detect IP Scanners, pointed at this machine, lists the network scanner that answers.
    ''' </summary>
    <Fact>
    Public Sub AutoDetectIPScannersListsTheScanner()
        Dim UdpPort As Integer = FreePort()
        Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", UdpPort.ToString)
        Environment.SetEnvironmentVariable("RF_SCANNER_DETECT_ADDRESS", "127.0.0.1")
        Using Scanner As New StandIn("SDS200", {FireDispatch}, 0, "--udp 127.0.0.1:" & UdpPort)
            Dim Form As FrmMain = StartWith()
            Try
                Dim Dialog As New FrmAutoDetectIPScanners(String.Empty)
                Dialog.Show(Form)
                Application.DoEvents()
                ' Activated starts the search where a window manager activates the window.
                Dialog.Button1.PerformClick()
                Assert.True(WaitFor(Function() Dialog.DataGridView19.Rows.Count > 0 AndAlso Dialog.Button1.Enabled, 15))
                Assert.Equal("SDS200", Dialog.DataGridView19.Rows(0).Cells(0).Value)
                Assert.Equal("127.0.0.1", Dialog.DataGridView19.Rows(0).Cells(2).Value)
                Dialog.Close()
            Finally
                StopProgram(Form)
                Environment.SetEnvironmentVariable("RF_SCANNER_UDP_PORT", Nothing)
                Environment.SetEnvironmentVariable("RF_SCANNER_DETECT_ADDRESS", Nothing)
            End Try
        End Using
    End Sub

End Class
