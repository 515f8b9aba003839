Option Compare Text

''' <summary>
''' Program-wide state: the main form, the settings that ReadConfig loads and WriteConfig saves,
''' and the values the capture, streaming and scanner code share across threads.
''' </summary>
Friend Module Main

#Region "Forms"
    Public fMain As FrmMain
    ''' <summary>Raises DarkModeChangeEvent for every DM control.</summary>
    Public dmMain As FrmMain
    Public FrmGraphs1 As FrmGraphs
    Public FrmGraphsWindowState As FormWindowState = FormWindowState.Normal
    Public FrmGraphsLocation As Point
    Public FrmGraphsSize As Size
    Public FrmRestartScanner1 As FrmRestartScanner
    Public FrmCheckNewestVersion1 As FrmCheckNewestVersion
    Public WindowState1 As FormWindowState = FormWindowState.Normal
#End Region

#Region "Program"
    Public Const NL As String = vbCrLf
    Public Const WM_QUERYENDSESSION As Integer = &H11
    ''' <summary>Name of the program: caption, message titles and the settings file name.</summary>
    Public ProgramName As String = "RadioFeed"
    ''' <summary>The newest release in the release notes.</summary>
    Public VersionNumber As String = "9.0"
    Public BuildRevisionNumber As String = String.Empty
    Public ProgramPath As String = String.Empty
    ''' <summary>Data folder; ends with a backslash.</summary>
    Public ProgramDataFilesPath As String = String.Empty
    Public TimeStartedProgram As Date
    Public ProgramClosing As Boolean
    Public ProgramFinishedLoading As Boolean
    Public ProgramFinishedLoading2 As Boolean
    Public HardwareSigniture As String = String.Empty
    Public ThreadRunning_GetMetaData As Integer
    Public ThreadRunning_GetCurrentVersion As Integer
    ''' <summary>Date format the user picked (ComboBox25).</summary>
    Public MonthDayYearFormat As String = "MM/dd/yy"
    Public MilitaryTime As Boolean
    Public ShowPasswords As Boolean
    Public Flash As Boolean
    Public StopWatch1 As New Stopwatch
    ''' <summary>Time since the scanner last answered; it runs from the start, so a scanner that is off at start is reconnected too.</summary>
    Public StopWatch3 As Stopwatch = Stopwatch.StartNew
    ''' <summary>Address "Get My IP" asks for the outside address ([GET MY IP ADDRESS] in the settings file).</summary>
    Public GetMyIPAddress As String = "http://icanhazip.com/"
    ''' <summary>Address opened to test the internet connection ([INTERNET CHECK ADDRESS] in the settings file).</summary>
    Public InternetCheckAddress As String = "https://www.google.com"

    ''' <summary>The date format shown to the user is the one picked in MonthDayYearFormat.</summary>
    Public ReadOnly Property VariantCultureMonthDayYearFormat As String
        Get
            Return MonthDayYearFormat
        End Get
    End Property
#End Region

#Region "Look"
    Public DMOriginalColors As New List(Of DMForms)
    Public IsDarkMode As Boolean
    ''' <summary>0 off, 1 on, 2 as the system.</summary>
    Public DarkModeMode As Integer
    Public ColorLightHighlight As Color = SystemColors.Highlight
    Public TitleColor As Color = Color.FromArgb(0, 120, 215)
    Public Type_1_Pen As New Pen(Color.Black, 1)
    Public Type_3_Pen As New Pen(Color.Black, 3)
    Public Type_4_Pen As New Pen(Color.Black, 4)
    Public Type_1_SB As New SolidBrush(Color.Black)
    Public Type_2_SB As New SolidBrush(Color.White)
    Public IconNonActivity As Icon
    Public IconActivity As Icon
    Public OriginalIcon As Icon
    ''' <summary>Custom icon file, or empty for the program's own icon.</summary>
    Public SelectedIcon As String = String.Empty
    Public AudioScopeColor As Color = Color.Lime
#End Region

#Region "Scanner"
    ''' <summary>Scanner models; the names are shown in ComboBox11 and parsed back from it.</summary>
    Public Enum RadioType
        None
        BC125AT
        BC250D
        BC296D
        BC346XT
        BC346XTC
        BC780XLT
        BC785D
        BC796D
        BC898T
        BCD160DN
        BCD260DN
        BCD325P2
        BCD396T
        BCD396XT
        BCD436HP
        BCD536HP
        BCD996P2
        BCD996T
        BCD996XT
        BCT15
        BCT15X
        BCT8
        BR330T
        HomePatrol1
        HomePatrol2
        PRO106
        PRO107
        PRO18
        PRO197
        PRO2052
        PRO651
        PRO652
        PRO668
        PSR310
        PSR410
        PSR500
        PSR600
        PSR800
        SDS100
        SDS100E
        SDS150
        SDS200
        SDS200E
        UBC125XLT
        UBC126AT
        UBCD160DN
        UBCD260DN
        UBCD3600XLT
        UBCD436PT
        UBCD536PT
        USDS100
        WS1040
        WS1065
        WS1080
    End Enum

    Public _RadioType As RadioType = RadioType.None
    Public ScannerData1 As New ScannerData
    Public SerialPort1 As MySerialPort
    Public ScannerClass As Integer
    Public XMLPresentSerialPort As Boolean
    Public RadioResponding As Boolean
    Public DLULCancelFlag As Boolean
    Public InfoSCState As String = String.Empty
    Public ChannelLookupList As New List(Of String)
    Public UIDLookupList As New List(Of String)
    Public BroadcastLockoutListSC As New List(Of String)
    Public BroadcastLockoutListWS As New List(Of String)
    Public BroadcastLockoutFlagSC As Boolean
    Public BroadcastLockoutFlagWS As Boolean
#End Region

#Region "Network scanner"
    Public URLDataList As New List(Of String)
    Public URLDataUDPConnected As Boolean
    Public URLDataUDPScannerPort As String = String.Empty
    Public URLDataUDPComputerPort As String = String.Empty
    Public URLDataStartTime As Date
    Public URLDataBytesTX As ULong
    Public URLDataBytesRX As ULong
    Public URLAudioList As New List(Of String)
    Public URLAudioTCPConnected As Boolean
    Public URLAudioUDPConnected As Boolean
    Public URLAudioGain As Boolean
    Public URLAudioLog As Boolean
    Public URLAudio1secFlag As Boolean
    Public URLAudio30secFlag As Boolean
    Public URLAudioLossShowFrmRestartScanner As Boolean
    Public URLAudioBytes As Integer
    Public URLAudioSW As New Stopwatch
#End Region

#Region "Metadata"
    ''' <summary>1 scanner, 2 other program, 3 file, 4 none.</summary>
    Public MetaDataSource As Integer
    Public MetadataCustomFormat As String = String.Empty
    Public MetadataInband As Boolean
    Public MetaDataShowScanningTag As Boolean
    Public MetaDataScanningTag As String = String.Empty
    Public MetaDataOtherProgramLocation As String = String.Empty
    Public MetaDataFile As String = String.Empty
    Public MetaDataFileOption As Integer
    Public MetaDataFilter As String = String.Empty
    Public MetaDataWebPageSC As String = String.Empty
    Public MetaDataWebPageWS As String = String.Empty
    Public MetaDataBytesSC As Byte()
    Public MetaDataBytesWS As Byte()
#End Region

#Region "Audio"
    ''' <summary>"Source Client" or "Web Server": the service the Audio Monitor &amp; Test tab works on.</summary>
    Public AudioTestService As String = String.Empty
    ''' <summary>0 off, 1 oscilloscope, 2-4 spectrum.</summary>
    Public ScopeMode As Integer
    Public WaveInIDSC As String = String.Empty
    Public WaveInIDWS As String = String.Empty
    Public ChannelsSC As String = "Mono"
    Public ChannelsWS As String = "Mono"
    Public SampleRateSC As Integer = 22050
    Public SampleRateWS As Integer = 22050
    Public mp3BitRateSC As Integer = 32
    Public mp3BitRateWS As Integer = 32
    'MP3 bytes combined into one block per send (also the ICY metadata interval)
    Public CombineBytesSC As Integer = 1000
    Public CombineBytesWS As Integer = 1000
    Public LeftLineInLevelSC As Integer = 15
    Public RightLineInLevelSC As Integer = 15
    Public LeftLineInLevelWS As Integer = 15
    Public RightLineInLevelWS As Integer = 15
    Public LeftSpeakerOut As Integer = 30
    Public RightSpeakerOut As Integer = 30
    ''' <summary>Maximum of the speaker sliders.</summary>
    Public SoundControlOutMaxValue As Integer = 60
    Public AudioLoopback As Boolean
    Public CaptureTestToneOn As Boolean
    Public PlaybackTestToneOn As Boolean
    Public TestToneType As String = "Sine"
    Public TestToneLevel As Integer = -20
    Public TestToneFrequency As Integer = 1000
    Public TestAmplifyLevel As Integer
    Public LevelMeters As Integer
    Public LevelIndicators As Integer
    Public MonitorSource As Boolean
    Public MonitorLongLevel As Boolean
    Public MonitorHotlevel As Boolean
    Public MonitorClipping As Boolean
    Public MonitorTime As Integer = 1
    Public FiltersList As New List(Of String)
    Public Test_SourceClientPlayback As Boolean
    Public Test_WebServerPlayback As Boolean
#End Region

#Region "Streaming"
    Public PeakListenersSC As Integer
    Public PeakListenersWS As Integer
    Public BytesTXSC As ULong
    Public BytesRXSC As ULong
    Public BytesTXWS As ULong
    Public BytesRXWS As ULong
    Public StartTimeSC As Date
    Public StartTimeWS As Date
#End Region

#Region "Performance"
    Public Start_GC_GetTotalMemory As Long
    Public Start_VirtualMemorySize64 As Long
    Public Start_WorkingSet64 As Long
    Public Start_PrivateMemorySize64 As Long
    Public Start_HandleCount As Integer
    Public Start_GDI_Objects As Integer
    Public Start_User_Objects As Integer
    Public Start_Threads As Integer
#End Region

    ''' <summary>Removes the spaces and lower-cases, so names compare however they are typed.</summary>
    Public Function ReplaceNoSpacesToLower(ByVal Str1 As String) As String
        Return Str1.Replace(" ", String.Empty).ToLower
    End Function

End Module

''' <summary>
''' Codes WaveIn sends with its UpdateGUI event; FrmMain.UpdateGUI1 acts on them.
''' </summary>
Public Enum UpdateGUICodes
    AudioMonitor = 51
    BalloonTip = 52
    WaveInStop = 53
    AudioMeterSC = 121
    AudioMeterWS = 121
    Spectrum1 = 122
    Spectrum2 = 122
End Enum

''' <summary>
''' What the scanner shows now. The parsers fill it, the display and the metadata read it, and
''' FrmMain resets it when the scanner changes.
''' </summary>
Public Class ScannerData
    Public Frequency As String = String.Empty
    Public Activity As Boolean
    Public ChannelName As String = String.Empty
    Public SystemName As String = String.Empty
    Public GroupName As String = String.Empty
    Public SiteName As String = String.Empty
    Public FavoriteName As String = String.Empty
    Public Tone As String = String.Empty
    Public TalkGroup As String = String.Empty
    Public UID As String = String.Empty
    Public UID1 As String
    Public UID2 As String
    Public UID3 As String
    Public RSSI1 As String = String.Empty
    Public RSSI2 As String = String.Empty
    Public Modulation As String = String.Empty
    Public NumberTagTune As String = String.Empty
    Public LO As Boolean
    Public AlertColor As String = String.Empty
    Public AlertColor1 As String
    Public ServiceColor As String = String.Empty
    Public ServiceType As String = String.Empty
    Public FTOA As String = String.Empty
    Public FTOB As String = String.Empty
    Public FTOMode As Boolean
    Public FTOActivity As Boolean
    Public DMRSlot As String = String.Empty
    Public DigitalStatus As String = String.Empty
    Public DisplayedSystemType As String = String.Empty
    Public InfoMode As String = String.Empty
    Public ScanSearchDownDirection As Boolean
    Public WaterfallBand_Lower As Double
    Public WaterfallBand_Center As Double
    Public WaterfallBand_Upper As Double
    Public WaterfallBand_Span As Double
    Public WaterfallBand_Step As Double
    Public WaterfallSettings_MF As Double
    Public VOL As Integer
    Public SQL As Integer
    Public Bank As String = String.Empty
    Public Channel As String = String.Empty
End Class
