' Startup and window events for the main form. The constructor checks that the required DLLs are
' in the application folder and that the two ProScan assemblies meet a minimum version, and it
' ends the process before InitializeComponent if any check fails. Load then builds the runtime
' state in a fixed order: timer, ports and grids, configuration, serial port, audio and metadata,
' labels, background threads, and a watcher on the broadcast lockout file. ProgramFinishedLoading
' is set near the end of Load and gates the Move handler, which hides the minimized window to the
' tray. Option Compare Text makes every string comparison in this file case-insensitive.
Option Compare Text

#Region " Imports "

Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports System.Net.Sockets
Imports System.Net.Mail
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Xml.XPath
Imports System.Management
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Web.HttpUtility
Imports ProScan2.CPort

Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic
Imports ProScan1
Imports ProScan2

#End Region

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " Dimensions "

    ''' <summary>
    ''' Created in Load, after ReadConfig and before the audio and metadata setup.
    ''' </summary>
    Public SerialPort1 As MySerialPort

#Region " WaveIn "

#End Region

#Region " PlaybackProcessing "

    ''' <summary>
    ''' WithEvents lets handlers in this class bind to this object's events with Handles clauses.
    ''' </summary>
    Public WithEvents PlaybackProcessing1 As PlaybackProcessing

#End Region

#Region " BackgroundWorker "
#End Region

#Region " ComPorts "

    ''' <summary>
    ''' Assigned only when FileSystemWatcherSupported is True; on other systems it stays Nothing and
    ''' lockout file changes are not watched.
    ''' </summary>
    Private fwatcher1 As System.IO.FileSystemWatcher

#End Region

#Region " Controls "

    ''' <summary>
    ''' Its Width positions Button4 in Form1_Resize.
    ''' </summary>
    Public WithEvents DataGridView1 As MyDataGridView

#End Region

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Every check here runs before InitializeComponent, so a failed check stops the program before
    ''' any control exists.
    ''' </summary>
    Sub New()

        MyBase.New()

        ' The names are appended straight onto General.AppPath(); no path separator is added here.
        Dim FileName1 As String = ("ProScan1.dll")
        Dim FileName2 As String = ("ProScan2.dll")
        If (IO.File.Exists(General.AppPath() & FileName1) = False) Then
            General.Message("Can Not Find The File: " & FileName1 & " In The Application Folder." & vbCr & vbCr & _
                            "Check For The File Or Install The Complete Package.")
            End
        Else
            ' GetAssemblyName throws for a file that is not a readable .NET assembly, and the
            ' Catch turns that into the "Invalid" message and an exit.
            Try
                Dim FileNameVrsInfo As Version = AssemblyName.GetAssemblyName(General.AppPath() & FileName1).Version
                ' Major and minor are compared as separate numbers. For example,
                ' version 1.3 has major 1 and minor 3, and passes the 1.2 minimum.
                If FileNameVrsInfo.Major < 1 OrElse (FileNameVrsInfo.Major = 1 AndAlso FileNameVrsInfo.Minor < 2) Then
                    General.Message(FileName1 & " Is An Older DLL Version And Not Compatible." & vbCr & vbCr & _
                                    "Reinstall ProScan To Insure The Correct DLL Version.")
                    End
                End If
            Catch ex As Exception
                General.Message("Invalid " & FileName1 & " In The Application Folder." & vbCr & vbCr & _
                                "Check For The File Or Install The Complete Package.")
                End
            End Try
        End If

        If (IO.File.Exists(General.AppPath() & FileName2) = False) Then
            General.Message("Can Not Find The File: " & FileName2 & " In The Application Folder." & vbCr & vbCr & _
                            "Check For The File Or Install The Complete Package.")
            End
        Else
            Try
                Dim FileNameVrsInfo As Version = AssemblyName.GetAssemblyName(General.AppPath() & FileName2).Version
                ' Major and minor are joined into text and read back with Val, which always uses a
                ' period as the decimal point. For example, version 0.9 gives "0.9", then 0.9,
                ' which is below 1.0 and ends the program; any major of 1 or more passes.
                If Val(CStr(FileNameVrsInfo.Major) & "." & CStr(FileNameVrsInfo.Minor)) < 1.0 Then
                    General.Message(FileName2 & " Is An Older DLL Version And Not Compatible." & vbCr & vbCr & _
                                    "Reinstall ProScan To Insure The Correct DLL Version.")
                    End
                End If
            Catch ex As Exception
                General.Message("Invalid " & FileName2 & " In The Application Folder." & vbCr & vbCr & _
                                "Check For The File Or Install The Complete Package.")
                End
            End Try
        End If

        ' Only this file's presence is checked; its version is not read.
        If (IO.File.Exists(General.AppPath() & "lame_enc.dll") = False) Then
            General.Message("Can Not Find The File: lame_enc.dll In The Application Folder." & vbCr & vbCr & _
                            "Check For The File Or Install The Complete Package.")
            End
        End If

        Dim FilePath As String = General.AppPath() & "Interop.Shell32.dll"
        Try
            ' The file is looked for in the program folder. Any failure to delete is
            ' ignored so that startup continues.
            If File.Exists(FilePath) = True Then File.Delete(FilePath)
        Catch ex As Exception
        End Try

        InitializeComponent()

    End Sub

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' fMain is assigned before any other step in Load runs.
        fMain = Me

        ' With this on, touching a control from a thread other than the one that created it raises
        ' InvalidOperationException. This matters for the threads started further down.
        Control.CheckForIllegalCrossThreadCalls = True


        ' The form stays hidden with a wait cursor until the end of Load, and DoEvents lets the
        ' cursor change show at once.
        Cursor = Cursors.WaitCursor
        Visible = False
        Application.DoEvents()

        ' Saved before ChangeIcon runs below, so the starting icon is kept.
        OriginalIcon = Me.Icon

        HardwareSigniture = General.GetHardwareSigniture()

        ' The handler is attached before Start, so the first tick already reaches
        ' TimerGeneralEvent.
        AddHandler TimerGeneral.Elapsed, AddressOf TimerGeneralEvent
        TimerGeneral.Start()

        GetScannerTypes()

        GetComPorts()

        FormatStatusLogGrids()
        FormatWSGrid()
        FormatMetadataGrid()

        ReadConfig()
        SerialPort1 = New MySerialPort


        SetupAudioControl()
        ' Event handlers are called directly with Nothing arguments here and below to apply the
        ' current selections, so those handlers must not depend on sender or e.
        ComboBox1_DropDownClosed(Nothing, Nothing)
        FillSamplesBitRateWS()
        StartWaveInWS()
        SetupMetadata()

        GetAutoStart()

        ChangeIcon()
        MakeImageTransparent(PictureBox1)

        Label69.Text = "Version:  2.7"
        LinkLabel1.Text = "author@scanner-support.example"
        ' The link starts at character 0 and spans the whole text, and its LinkData is the text
        ' itself.
        LinkLabel1.Links.Add(0, Len(LinkLabel1.Text) + 1, LinkLabel1.Text)
        LinkLabel2.Text = ProScan.Helper.a1
        LinkLabel2.Links.Add(0, Len(LinkLabel2.Text) + 1, LinkLabel2.Text)
        Dim WebAddress As String = "http://wiki.radioreference.com/index.php/RadioFeed_Setup_Instructions"
        ' This link's span and LinkData come from the web address, not from LinkLabel4's visible
        ' text.
        LinkLabel4.Links.Add(0, Len(WebAddress) + 1, WebAddress)

        WriteVersionHistory()

        ' Color.ToString gives text such as "Color [Red]", and the two replacements leave "Red"
        ' for the combo box.
        ComboBox20.Text = AudioScopeColor.ToString.Replace("Color [", "").Replace("]", "")
        AudioScope1.LineColor = AudioScopeColor
        AudioScope2.LineColor = AudioScopeColor
        AudioScope3.LineColor = AudioScopeColor
        AudioScope4.LineColor = AudioScopeColor

        WindowState = WindowState1

        ' Called by hand so the buttons and scope are laid out before the form is first shown.
        Form1_Resize(Nothing, Nothing)

        If CheckBox14.Checked = True Then
            Dim CheckForUpdateThread As New Thread(AddressOf GetCurrentVersion)
            CheckForUpdateThread.Start()
        End If

        Dim UsageThread As New Thread(AddressOf WriteUsage)
        ' The thread is started with an empty string as its parameter object.
        UsageThread.Start(String.Empty)

        Dim PortThread As New Thread(AddressOf SerialPortThread)
        PortThread.Start()

        ComboBox14.Text = TestToneType
        ComboBox19.Text = TestToneType

        FileSystemWatcherSupported = True
        ' Only Win32Windows minor versions 0 and 90 turn watching off. Minor 10, and any other
        ' platform such as Win32NT, leave it True.
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Win32Windows
                ' Win9x / ME
                Select Case Environment.OSVersion.Version.Minor
                    Case 0
                        FileSystemWatcherSupported = False
                    Case 90
                        FileSystemWatcherSupported = False
                End Select
        End Select

        ComboBox11_SelectedIndexChanged(Nothing, Nothing)

        ' The file is created and read once before the watcher starts. Afterwards, Changed and
        ' Deleted events both go to BroadcastLockoutFileChanged; Created and Renamed events are
        ' not subscribed.
        CreateBroadcastLockoutFile()
        ReadBroadcastLockoutFile()
        If FileSystemWatcherSupported = True Then
            fwatcher1 = New FileSystemWatcher()
            fwatcher1.Path = General.AppPath()
            fwatcher1.Filter = "Broadcast Lockout.txt"
            AddHandler fwatcher1.Changed, AddressOf BroadcastLockoutFileChanged
            AddHandler fwatcher1.Deleted, AddressOf BroadcastLockoutFileChanged
            fwatcher1.EnableRaisingEvents = True
        End If

        ' SelectedIndexChanged does not fire for the tab that is already selected at startup, so
        ' the handler is called here when that tab is TabPage3.
        If TabControl1.SelectedTab.Name = "TabPage3" Then TabControl1_SelectedIndexChanged(Nothing, Nothing)
        ' "&&" shows as a single "&" in a Label that uses mnemonics, so the text reads "Server &
        ' Client Status".
        Label140.Text = "%ST = Scanner Type" & vbCrLf & _
                        "%DT = Date / Time" & vbCrLf & _
                        "%D = Date" & vbCrLf & _
                        "%TT = Time" & vbCrLf & _
                        "%P = Port"
        Label141.Text = "%DD = Day" & vbCrLf & _
                        "%M = Month (Number)" & vbCrLf & _
                        "%MM = Month (Name)" & vbCrLf & _
                        "%Y = Year (2 Digit)" & vbCrLf & _
                        "%YY = Year (4 Digit)"
        Label142.Text = "%SC = Server && Client Status" & vbCrLf & _
                        "%AF1 = Application Folder (Full)" & vbCrLf & _
                        "%AF2 = Application Folder (Partial)"

        ' The selector is the constant 2, so Case 2 is the branch taken. It hides two labels and
        ' sets the long description.
        Select Case 2
            Case 2
                Label53.Visible = False
                Label54.Visible = False
                Label30.Text = "Source Client and Web Server features gets the audio from the audio input jack, encodes it, and sends it out to the internet.  Optional Metadata (text tags) from supported scanners sends data embedded in the audio for viewing with media players if the media player type supports Metadata." & vbCrLf & vbCrLf & _
                               "Source Client streams real time audio to Broadcastify, Icecast, and ShoutCast servers.  Source Client can replace Edcast/Oddcast and SimpleCast types of programs.  If you are a Broadcastify stream provider then the Source Client can be configured automatically." & vbCrLf & vbCrLf & _
                               "The Web Server feature is a server that doesn't require an external server.  The Web Server serves real time audio and folders / files.  Audio and folders / files can be password protected."

            Case 3
                TabControl1.Controls.Remove(TabPage2)

                Label1.Visible = False
                ComboBox1.Visible = False

                Button1.Top = Label1.Top

                ' Each original Top is saved in Temp0 through Temp3 before the controls move, so
                ' the controls placed later can take over the freed positions.
                Dim Temp0 As Integer = Label2.Top
                Label2.Top = Label7.Top
                Label2.Text = "Server IP Address"

                Dim Temp1 As Integer = TextBox1.Top
                TextBox1.Top = TextBox6.Top

                Dim Temp2 As Integer = Label3.Top
                Label3.Location = New Point(Button2.Left, Label2.Top)

                Dim Temp3 As Integer = TextBox2.Top
                TextBox2.Location = New Point(Button2.Left, TextBox1.Top)

                Label95.Visible = True
                Label58.Visible = True

                Label4.Top = Temp0
                TextBox3.Top = Temp1

                Label5.Location = New Point(Button2.Left, Temp0)
                TextBox4.Location = New Point(Button2.Left, Temp1)

                Label6.Visible = False
                TextBox5.Visible = False

                Label7.Location = New Point(Button1.Left, Temp2)
                TextBox6.Location = New Point(Button1.Left, Temp3)
                TextBox6.Width = GroupBox1.Width - (TextBox6.Left * 2)

                Label8.Visible = False
                ComboBox2.Visible = False

                Label9.Visible = False
                TextBox7.Visible = False

                Button2.Top = GroupBox1.Height - Button2.Height - 20
                CheckBox1.Top = (Button2.Top - CheckBox1.Height - 20)

                Button16.Visible = False
                Label126.Visible = False
                Light3.Visible = False
                Label128.Visible = False

                ComboBox1.SelectedIndex = 0
                ComboBox1_DropDownClosed(Nothing, Nothing)

                ComboBox5.Visible = False
                ComboBox6.Visible = False

                Label115.Visible = False
                ComboBox18.Visible = False

                Label501.Visible = False
                ComboBox17.Visible = False

                ComboBox17.SelectedIndex = 0
                ComboBox18.SelectedIndex = 0
                ComboBox17_18_SelectedIndexChanged(ComboBox17, Nothing)

                CheckBox11.Text = """Are You Sure"" Prompt When Disconnecting The Source Client"

                CheckBox24.Visible = False
                CheckBox12.Text = "Source Client Status Log To File"
                CheckBox5.Visible = False

                Label30.Text = "Source Client gets the audio from the audio input jack, encodes it, and sends it out to the internet.  Optional Metadata (text tags) from supported scanners sends data embedded in the audio for viewing with media players if the media player type supports Metadata." & vbCrLf & vbCrLf & _
                               "Source Client streams real time audio to the Broadcastify server.  Source Client can replace Edcast/Oddcast and SimpleCast types of programs.  The Source Client can be configured automatically."
                ' Label30 gets a fixed height of 90, and the nine controls below it move up 60
                ' pixels to close the gap.
                Label30.Height = 90

                Dim Lines As Integer = 60
                LinkLabel4.Top -= Lines
                Label69.Top -= Lines
                Label71.Top -= Lines
                LinkLabel1.Top -= Lines
                Label73.Top -= Lines
                LinkLabel2.Top -= Lines
                Label72.Top -= Lines
                Label74.Top -= Lines
                Label16.Top -= Lines
        End Select

        Cursor = Cursors.Arrow
        Application.DoEvents()

        ' Until this point FrmMain_Move returns at once, so the WindowState change made earlier in
        ' Load cannot send the form to the tray.
        ProgramFinishedLoading = True

        MonitorTime = 0
        LevelMeters = 0
        LevelIndicators = 0
        Button19.Visible = False

        Me.Visible = True

    End Sub

    Private Sub FrmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move

        ' The checks are made in order: a minimized window is hidden to the tray only when
        ' CheckBox10 is checked.
        If Me Is Nothing Then Exit Sub

        If ProgramFinishedLoading = False Then Exit Sub

        If Me.WindowState = FormWindowState.Minimized Then
            If CheckBox10.Checked = True Then
                Me.Hide()
                NotifyIcon1.Visible = True
                ' NotifyIcon.Text accepts at most 63 characters and throws on longer text, so the
                ' title is cut. For example, an 80-character title keeps its first 63. Tag holds
                ' the cut title in both branches.
                Dim Value1 As String = Mid(Text, 1, 63)
                If CheckBox2.Checked = False Then
                    NotifyIcon1.Text = Value1
                    NotifyIcon1.Tag = Value1
                Else
                    NotifyIcon1.Text = String.Empty
                    ' With CheckBox2 checked, the tooltip is left empty and the title shows as a
                    ' balloon tip instead.
                    NotifyIcon1.ShowBalloonTip(0, String.Empty, Value1, ToolTipIcon.None)
                    NotifyIcon1.Tag = Value1
                End If
            End If
        End If

    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' The position comes from the grid's width alone. For example, a 400-pixel grid and a
        ' 20-pixel button give Left 381, so the button's right edge is at 401.
        Button4.Left = DataGridView1.Width - Button4.Width + 1
        Button4.Top = DataGridView1.Top + 1
        Button8.Left = DataGridView2.Width - Button8.Width + 1
        Button8.Top = DataGridView2.Top + 1

        AudioScope4.Width = 520
        TrackBar14.Left = AudioScope4.Left
        TrackBar14.Width = AudioScope4.Width
        ' The scope is fixed at 520 pixels. The track bar matches its left edge and width, and its
        ' Maximum is 517.
        TrackBar14.Maximum = AudioScope4.Width - 3

    End Sub

#End Region

End Class
