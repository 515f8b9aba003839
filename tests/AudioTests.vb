Option Compare Text

Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Capture, MP3 encoding, notch filters, test tones and playback through the main form, with the
''' sound-device stand-in (stubs/winmm) beside the program: capture reads the WAV named by
''' WINMM_STUB_WAV, playback appends raw 16-bit PCM to the file named by WINMM_STUB_OUT.
''' </summary>
Public Class AudioTests

    ''' <summary>Capture device name the stand-in reports.</summary>
    Private Const Device As String = "Stub Line In"

    ''' <summary>
    ''' Writes a 16-bit PCM WAV of the sum of the given sines (Hz, peak) on every channel.
    ''' </summary>
    Private Shared Function MakeWav(ByVal Rate As Integer, ByVal Channels As Integer, ByVal Seconds As Integer, ParamArray Tones As Double()()) As String
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "audiotest-" & Guid.NewGuid.ToString("N") & ".wav")
        Dim Frames As Integer = Rate * Seconds
        Using W As New BinaryWriter(File.Create(FileName))
            W.Write("RIFF".ToCharArray) : W.Write(36 + Frames * Channels * 2) : W.Write("WAVEfmt ".ToCharArray)
            W.Write(16) : W.Write(CShort(1)) : W.Write(CShort(Channels)) : W.Write(Rate) : W.Write(Rate * Channels * 2)
            W.Write(CShort(Channels * 2)) : W.Write(CShort(16)) : W.Write("data".ToCharArray) : W.Write(Frames * Channels * 2)
            For n As Integer = 0 To Frames - 1
                Dim Value As Double = 0
                For Each Tone As Double() In Tones
                    Value += Tone(1) * Math.Sin(2 * Math.PI * Tone(0) * n / Rate)
                Next
                For c As Integer = 1 To Channels
                    W.Write(CShort(Value))
                Next
            Next
        End Using
        Return FileName
    End Function

    ''' <summary>Fresh file for the played audio, named to the stand-in.</summary>
    Private Shared Function NewPlaybackFile() As String
        Dim FileName As String = Path.Combine(Path.GetTempPath(), "audiotest-" & Guid.NewGuid.ToString("N") & ".raw")
        Environment.SetEnvironmentVariable("WINMM_STUB_OUT", FileName)
        Return FileName
    End Function

    ''' <summary>Left channel of the last Seconds of a raw stereo 16-bit file.</summary>
    Private Shared Function LastLeftSamples(ByVal FileName As String, ByVal Rate As Integer, ByVal Seconds As Double) As Double()
        Dim Bytes As Byte() = File.ReadAllBytes(FileName)
        Dim Count As Integer = CInt(Rate * Seconds)
        Dim First As Integer = Bytes.Length \ 4 - Count
        Dim Result(Count - 1) As Double
        For i As Integer = 0 To Count - 1
            Result(i) = BitConverter.ToInt16(Bytes, (First + i) * 4)
        Next
        Return Result
    End Function

    ''' <summary>Amplitude of the Frequency component of Samples (Goertzel).</summary>
    Private Shared Function Amplitude(ByVal Samples As Double(), ByVal Frequency As Double, ByVal Rate As Integer) As Double
        Dim k As Double = 2 * Math.Cos(2 * Math.PI * Frequency / Rate)
        Dim s1, s2 As Double
        For Each x As Double In Samples
            Dim s0 As Double = x + k * s1 - s2
            s2 = s1
            s1 = s0
        Next
        Return Math.Sqrt(s1 * s1 + s2 * s2 - k * s1 * s2) * 2 / Samples.Length
    End Function

    ''' <summary>Picks Item in a combo box and closes its list, as the user does.</summary>
    Private Shared Sub Choose(ByVal Box As ComboBox, ByVal Item As String)
        Box.SelectedItem = Item
        GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Box, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>A control of the form by name (for those the form keeps Friend).</summary>
    Private Shared Function Find(Of T As Control)(ByVal Form As FrmMain, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>Starts the program with the capture devices fed from Wav.</summary>
    Private Shared Function StartWithInput(ByVal Wav As String) As FrmMain
        Environment.SetEnvironmentVariable("WINMM_STUB_WAV", Wav)
        Dim Form As FrmMain = StartProgram()
        WaitFor(Function() Main.ProgramFinishedLoading)
        Return Form
    End Function

    ''' <summary>
    ''' The web server's capture (stereo, 22050 Hz, 32 kbps) is encoded and served; the MP3 a
    ''' listener receives decodes (LAME) to 2 channels at 22050 Hz carrying the input's tone.
    ''' </summary>
    <Fact>
    Public Sub CaptureIsEncodedToMP3OfTheInputRateAndChannels()
        Dim Form As FrmMain = StartWithInput(MakeWav(22050, 2, 30, {1000, 12000}))
        Dim Mp3File As String = Path.GetTempFileName()
        Dim WavFile As String = Path.GetTempFileName()
        Try
            Choose(Form.ComboBox7, Device)
            Choose(Form.ComboBox8, "Stereo")
            Choose(Form.ComboBox9, "22050")
            Choose(Find(Of ComboBox)(Form, "ComboBox10"), "32")
            Assert.NotNull(Form.WaveInWS)

            Dim L As New TcpListener(IPAddress.Loopback, 0)
            L.Start()
            Dim Port As Integer = CType(L.LocalEndpoint, IPEndPoint).Port
            L.Stop()
            Find(Of TextBox)(Form, "TextBox8").Text = CStr(Port)
            Form.TabControl1.SelectedTab = Form.TabPage2
            Find(Of Button)(Form, "Button6").PerformClick()
            Assert.True(WaitFor(Function() Form.WebServer1 IsNot Nothing))

            Dim Stream As String = Find(Of TextBox)(Form, "TextBox22").Text
            Dim Received As New MemoryStream
            Dim Reader As New Thread(Sub()
                                         Using Client As New TcpClient("127.0.0.1", Port), S As NetworkStream = Client.GetStream()
                                             Dim Request As Byte() = Text.Encoding.ASCII.GetBytes("GET /" & Stream & " HTTP/1.0" & vbCrLf & vbCrLf)
                                             S.Write(Request, 0, Request.Length)
                                             S.ReadTimeout = 10000
                                             Dim Buffer(4095) As Byte
                                             Do While Received.Length < 24000
                                                 Dim n As Integer = S.Read(Buffer, 0, Buffer.Length)
                                                 If n <= 0 Then Exit Do
                                                 Received.Write(Buffer, 0, n)
                                             Loop
                                         End Using
                                     End Sub)
            Reader.Start()
            Assert.True(WaitFor(Function() Not Reader.IsAlive, 30))

            ' The MP3 starts after the blank line that ends the response headers.
            Dim Data As Byte() = Received.ToArray
            Dim Body As Integer = Text.Encoding.ASCII.GetString(Data).IndexOf(vbCrLf & vbCrLf) + 4
            Assert.True(Body > 4 AndAlso Data.Length - Body > 10000, "stream too short: " & Data.Length)
            File.WriteAllBytes(Mp3File, Data.Skip(Body).ToArray)
            Using Lame As Process = Process.Start(New ProcessStartInfo("lame", "--quiet --decode """ & Mp3File & """ """ & WavFile & """") With {.UseShellExecute = False})
                Lame.WaitForExit()
                Assert.Equal(0, Lame.ExitCode)
            End Using

            Dim Wav As Byte() = File.ReadAllBytes(WavFile)
            Assert.Equal(2, BitConverter.ToInt16(Wav, 22))
            Assert.Equal(22050, BitConverter.ToInt32(Wav, 24))
            Dim Decoded(22049) As Double
            For i As Integer = 0 To Decoded.Length - 1
                Decoded(i) = BitConverter.ToInt16(Wav, 44 + i * 4)
            Next
            Assert.True(Amplitude(Decoded, 1000, 22050) > 10 * Amplitude(Decoded, 2000, 22050))
        Finally
            StopProgram(Form)
            File.Delete(Mp3File)
            File.Delete(WavFile)
        End Try
    End Sub

    ''' <summary>
    ''' With a 1000 Hz notch in the filter list, the source client's capture played back through
    ''' loopback has lost its 1000 Hz tone and kept its 440 Hz tone.
    ''' </summary>
    <Fact>
    Public Sub NotchFilterTakesItsFrequencyOutOfTheCapturedAudio()
        Dim Played As String = NewPlaybackFile()
        Dim Form As FrmMain = StartWithInput(MakeWav(22050, 2, 30, {1000, 8000}, {440, 8000}))
        Try
            Main.FiltersList.Clear()
            Main.FiltersList.Add("1000")
            Form.ComboBox17.SelectedItem = "Source Client"
            Form.CheckBox16.Checked = True
            Choose(Form.ComboBox3, Device)
            Choose(Form.ComboBox4, "Stereo")
            Choose(Form.ComboBox5, "22050")
            Assert.NotNull(Form.WaveInSC)
            Assert.True(WaitFor(Function() File.Exists(Played) AndAlso New FileInfo(Played).Length > 22050 * 4 * 2, 20))

            Dim Samples As Double() = LastLeftSamples(Played, 22050, 1)
            Dim Kept As Double = Amplitude(Samples, 440, 22050)
            Assert.True(Kept > 500, "440 Hz amplitude " & Kept)
            Assert.True(Amplitude(Samples, 1000, 22050) < Kept / 100)
        Finally
            Main.FiltersList.Clear()
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The playback test tone reaches the output device with the type, level and frequency set on
    ''' the form: a 700 Hz square wave at -12 dB.
    ''' </summary>
    <Fact>
    Public Sub PlaybackTestToneHasTheTypeLevelAndFrequencyAsked()
        Dim Played As String = NewPlaybackFile()
        Dim Form As FrmMain = StartWithInput(String.Empty)
        Try
            Form.TrackBar7.Value = 30                   ' speakers at 0 dB
            Form.TrackBar8.Value = 30
            Form.ComboBox14.SelectedItem = "Square"
            Form.TrackBar9.Value = 90 - 12               ' -12 dB
            Form.TrackBar10.Value = 700 \ 50 - 1         ' 700 Hz
            Form.CheckBox18.Checked = True
            Assert.True(WaitFor(Function() File.Exists(Played) AndAlso New FileInfo(Played).Length > 44100 * 4 * 2, 20))
            Form.CheckBox18.Checked = False

            ' The last block played: 0.1 s, a whole number of 700 Hz cycles.
            Dim Samples As Double() = LastLeftSamples(Played, 44100, 0.1)
            Dim Peak As Double = 32767 * Math.Pow(10, -12 / 20)
            Assert.InRange(Samples.Max, Peak * 0.98, Peak * 1.02)
            ' A square wave sits at its two levels; its first harmonic is 4/pi of its level.
            Assert.True(Samples.Count(Function(x) Math.Abs(Math.Abs(x) - Peak) < Peak * 0.02) > Samples.Length * 0.98)
            Assert.InRange(Amplitude(Samples, 700, 44100), Peak * 4 / Math.PI * 0.9, Peak * 4 / Math.PI * 1.1)
        Finally
            Form.CheckBox18.Checked = False
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Source monitoring reports missing audio once the whole 20 minutes it looks back over are
    ''' silent, and not before.
    ''' </summary>
    <Fact>
    Public Sub TwentySilentMinutesAreReportedAsMissingAudio()
        Dim Err As String = Nothing
        Dim W As New WaveIn(2, -2, "Stereo", 8000, 16, 0, 0, 160, Err)
        Dim Process As MethodInfo = GetType(WaveIn).GetMethod("ProcessAudio", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Kept = Function(Name As String) GetType(WaveIn).GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).First(Function(F) F.Name.EndsWith("$" & Name))
        Dim SilentBlock As Object() = {New Short(159) {}, New Short(79) {}, 0, 0}
        Dim MonitorSource As Boolean = Main.MonitorSource
        Try
            Main.MonitorSource = True
            Process.Invoke(W, SilentBlock)
            ' Ten blocks a second, so 20 minutes hold 12000 peaks; 11998 silent ones are kept.
            Kept("AudioLevelClock").SetValue(W, 100000L)
            Kept("AudioLevelLoopCount").SetValue(W, 1000L)
            For Each Name As String In {"LeftDBPeakList", "RightDBPeakList"}
                Dim Peaks As List(Of Integer) = CType(Kept(Name).GetValue(W), List(Of Integer))
                Peaks.Clear()
                Peaks.AddRange(Enumerable.Repeat(-96, 11998))
            Next
            Process.Invoke(W, SilentBlock)
            Assert.Equal(0, W._AudioStateChange)
            Process.Invoke(W, SilentBlock)
            Assert.Equal(1, W._AudioStateChange)
        Finally
            Main.MonitorSource = MonitorSource
            W.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With auto scale on, the spectrum of silence after a loud block is drawn without bars.
    ''' </summary>
    <Fact>
    Public Sub AutoScaledSpectrumOfSilenceHasNoBars()
        Dim Form As FrmMain = StartProgram()
        Dim ScopeMode As Integer = Main.ScopeMode
        Try
            Form.TabControl1.SelectedTab = Form.TabPage1
            Form.CheckBox3.Checked = True
            Main.ScopeMode = 3
            Dim Box As PictureBox = Form.AudioScope1.Controls.OfType(Of PictureBox).First
            Dim BarPixels = Function(Level As Double) As Integer
                                Form.UpdateGUI(122, New Object() {1, 8000, Enumerable.Repeat(Level, 512).ToArray, Enumerable.Repeat(Level, 512).ToArray})
                                Using Bmp As New Bitmap(Box.Width, Box.Height)
                                    Box.DrawToBitmap(Bmp, New Rectangle(0, 0, Box.Width, Box.Height))
                                    Return (From x In Enumerable.Range(0, Bmp.Width) From y In Enumerable.Range(0, Bmp.Height)
                                            Where Bmp.GetPixel(x, y).ToArgb = Form.AudioScope1.LineColor.ToArgb).Count
                                End Using
                            End Function
            Assert.True(BarPixels(8000) > 0)
            Assert.Equal(0, BarPixels(0))
        Finally
            Main.ScopeMode = ScopeMode
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' With no playback device, the playback test tone reports that the device did not open.
    ''' </summary>
    <Fact>
    Public Sub PlaybackDeviceThatDoesNotOpenIsReported()
        Environment.SetEnvironmentVariable("WINMM_STUB_OUT_NDEVS", "0")
        Dim Shown As String = Nothing
        Dim Form As FrmMain = StartWithInput(String.Empty)
        Dim Tmr = WhenOpen(Of MyMessageBoxForm)(Function(F) True, Sub(F)
                                                                     Shown = F.RichTextBox1.Text
                                                                     F.DialogResult = DialogResult.OK
                                                                 End Sub)
        Try
            Form.CheckBox18.Checked = True
            Assert.True(WaitFor(Function() Shown IsNot Nothing, 10))
            Assert.Equal("Audio Device Playback Open Error.", Shown)
        Finally
            Environment.SetEnvironmentVariable("WINMM_STUB_OUT_NDEVS", Nothing)
            Tmr.Dispose()
            Form.CheckBox18.Checked = False
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing the device starts each service's capture and its meters follow the input; choosing
    ''' "None" stops it.
    ''' </summary>
    <Fact>
    Public Sub InputDeviceChoiceStartsAndStopsCaptureForEachService()
        Dim Form As FrmMain = StartWithInput(MakeWav(22050, 2, 30, {1000, 16000}))
        Try
            StartAndStop(Form, Form.ComboBox3, Form.TabPage1, Form.AudioMeter1, Function() Form.WaveInSC)
            StartAndStop(Form, Form.ComboBox7, Form.TabPage2, Form.AudioMeter3, Function() Form.WaveInWS)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    Private Shared Sub StartAndStop(ByVal Form As FrmMain, ByVal Box As ComboBox, ByVal Tab As TabPage, ByVal Meter As AudioMeterHort, ByVal Capture As Func(Of WaveIn))
        Form.TabControl1.SelectedTab = Tab
        Choose(Box, "None")
        Assert.Null(Capture())
        Choose(Box, Device)
        Assert.NotNull(Capture())
        Assert.True(WaitFor(Function() Meter.Value > 0, 10))
        Choose(Box, "None")
        Assert.Null(Capture())
    End Sub

End Class
