Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net
Imports System.Threading
Imports NAudio.Wave
Imports Timer = System.Timers.Timer
Imports Microsoft.Win32

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Two separate capture devices are kept, WaveInSC and WaveInWS, so each can be opened, stopped
    ''' and given its own device on its own.
    ''' </summary>
    Public WithEvents SourceClient1 As SourceClient
    Public WithEvents WebServer1 As WebServer
    Public WithEvents WaveInSC As WaveIn
    Public WithEvents WaveInWS As WaveIn
    Public WithEvents PlaybackProcesser1 As PlaybackProcesser
    Public WithEvents URLAudioClient1 As URLAudioClient
    Private WithEvents GetProgramsBackgroundWorker As BackgroundWorker
    Private WithEvents GetIPBackgroundWorker As BackgroundWorker

    Public WithEvents CheckBox10 As DMCheckBox
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents ComboBox12 As DMComboBox
    Public WithEvents PictureBox1 As DMPictureBox
    Public WithEvents LinkLabel2 As DMLinkLabel
    Public WithEvents Label69 As DMLabel
    Public WithEvents LinkLabel1 As DMLinkLabel
    Public WithEvents StatusStrip1 As DMStatusStrip
    Public WithEvents Button8 As DMButton
    Public WithEvents DataGridView7 As MyDataGridView
    Public WithEvents CheckBox2 As DMCheckBox
    Public WithEvents AudioScope1 As AudioScope
    Public WithEvents AudioScope3 As AudioScope
    Public WithEvents AudioScope4 As AudioScope
    Public WithEvents LinkLabel4 As DMLinkLabel
    Public WithEvents Label30 As DMLabel
    Public WithEvents TrackBar14 As MyTrackBarAudioHortizontal
    Public WithEvents AudioScope2 As AudioScope
    Public WithEvents ComboBox45 As DMComboBox

    Private Sub FrmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' With On Error Resume Next, any step below that throws is skipped and loading carries on
        ' with the next line, so a failing setup call leaves its part unset rather than stopping
        ' start-up.
        On Error Resume Next
        fMain = Me 'assign this frm to a module form so the controls can be accessed by any part of the program
        ' OR-ing adds the protocol to whatever is already enabled instead of replacing the
        ' process-wide setting, and it must happen before any HTTPS request is made.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.ServicePointManager.SecurityProtocol Or CType(3072, Net.SecurityProtocolType) 'SecurityProtocolType.Tls12
        Main.TimeStartedProgram = Now 'used to determine if have time to enable warning alarm

        Dim _comPort As String = ""

        ' With this set to True, touching a control from a non-UI thread throws instead of
        ' silently working, which is why the general timers are synchronized to the form.
        CheckForIllegalCrossThreadCalls = True

        Cursor = Cursors.WaitCursor
        ' The form stays hidden until every setting below has been applied, so the user never sees
        ' controls change during start-up.
        Visible = False 'hide the form

        Application.DoEvents() 'allow time for events to run
        OriginalIcon = Icon 'get this icon that gets changed.  later in Closing event compare the current form icon to see if changed and if so, use the original icon in taskbar when minimizing

        GetPaths() 'read paths where to save debug file, config file, Template files, programsDoNotDeleteMe.txt file

        ' Windows file virtualization redirects writes by non-elevated programs into a
        ' VirtualStore folder, so Button52 is shown only when the data path resolved to such a
        ' folder.
        If ProgramDataFilesPath.Contains("\VirtualStore\") Then
            Button52.Visible = True
        Else
            Button52.Visible = False
        End If

        HardwareSigniture = GetHardwareSigniture()

        AddHandler TimerGeneral.Elapsed, AddressOf TimerGeneralEvent 'keeps track of elapsed time
        AddHandler TimerGeneral1.Elapsed, AddressOf TimerGeneralEvent1 'keeps track of elapsed time
        AddHandler TimerPollSerial.Elapsed, AddressOf TimerPollSerialEvent 'keeps track of elapsed time

        TimerPollSerial.AutoReset = False

        TimerGeneral.SynchronizingObject = Me
        TimerGeneral1.SynchronizingObject = Me

        GetScannerTypes()

        FormatStatusLogGrids()
        FormatWSGrid()
        FormatMetadataGrid()

        ' ReadConfig runs after the grids are formatted and before the controls are set up, so
        ' saved values overwrite defaults and the later setup calls see them; _comPort is what
        ' ends up as the selected COM port.
        ReadConfig(_comPort) 'read values saved from previous time.  this overwrites above set with values from last run

        If CheckBox20.Checked Then 'check to see if display is not at 100%
            Using g As Graphics = CreateGraphics()
                'g.DpiX, g.DpiY contain X, Y resolutions: values = 96 for 100%
                Select Case g.DpiX
                    Case 96
                    'ok
                    Case Else
                        ' A display at 125% scaling reports 120 DPI and reaches this prompt;
                        ' answering No runs End, which ends the process at once without the normal
                        ' close events.
                        If MyMessageBox.Show(Me, "Display not at 96 DPI" & vbCr & vbCr & ProgramName & " works best when the display is at 96 DPI." & vbCr & vbCr & "Continue?", ProgramName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then End
                End Select
            End Using

        End If

        'get serial port
        '---------------------------------------------------------Serial---------------------------------------------------------------
        GetComPorts(ComboBox12) 'get all COM ports
        ComboBox12.Text = _comPort

        ' The port object must exist before SerialPortOpen is called, and the combo box must
        ' already hold the saved port name.
        SerialPort1 = New MySerialPort 'create serial port

        SerialPortOpen(False)
        '------------------------------------------------------------------------------------------------------------------------------
        SetupAudioControl() 'set the audio controls
        ' These handlers are called with Nothing arguments to reuse their logic, so they must not
        ' rely on sender or e.
        ComboBox1_DropDownClosed(Nothing, Nothing) 'setup the grid

        SetControlsWS() 'update the controls

        'metadata--------------------------------------------

        SetupMetadata()

        'metadata--------------------------------------------

        ChangeIcon() 'change the form and notify icons

        MakeImageTransparent(PictureBox1) 'make the image's background black transparent

        Label69.Text = "Version: " & VersionNumber

        LinkLabel1.Text = PSS.a13()
        LinkLabel1.Links.Add(0, LinkLabel1.Text.Length + 1, PSS.a13())

        LinkLabel2.Text = PSS.a17("goncopww/sthr.asr.w/:pt")
        LinkLabel2.Links.Add(0, LinkLabel2.Text.Length + 1, PSS.a17("goncopww/sthr.asr.w/:pt"))

        Dim url As String = "https://wiki.radioreference.com/index.php/RadioFeed_Setup_Instructions"
        LinkLabel4.Links.Add(0, url.Length + 1, url) 'CHANGE IF THE WIKI LINK CHANGES

        WriteVersionHistory()

        Dim _arColors As New List(Of String)

        ' KnownColor mixes system colours with named web colours; only the named ones minus
        ' Transparent are kept, so ActiveBorder is dropped and Red is kept.
        For Each c As System.Enum In [Enum].GetValues(GetType(KnownColor))

            Dim kc As KnownColor = DirectCast(c, KnownColor)
            Dim clr As Color = Color.FromKnownColor(kc)

            If clr.IsSystemColor = False AndAlso (clr.Name <> "Transparent") Then
                _arColors.Add(clr.Name)
            End If

        Next

        _arColors.Sort(New ColorComparer)

        ' The Contains checks stop duplicates if the lists were already partly filled, such as
        ' from design-time items.
        For Each col As String In _arColors
            If ComboBox20.Items.Contains(col) = False Then
                ComboBox20.Items.Add(col)
            End If
            If ComboBox22.Items.Contains(col) = False Then
                ComboBox22.Items.Add(col)
            End If
            If ComboBox21.Items.Contains(col) = False Then
                ComboBox21.Items.Add(col)
            End If
        Next

        ' A named Color prints as "Color [Red]", so stripping the wrapper leaves "Red", which
        ' matches an item added above.
        ComboBox20.Text = AudioScopeColor.ToString.Replace("Color [", "").Replace("]", "")
        AudioScope1.LineColor = AudioScopeColor
        AudioScope2.LineColor = AudioScopeColor
        AudioScope3.LineColor = AudioScopeColor
        AudioScope4.LineColor = AudioScopeColor

        ' The saved window state is applied before the resize pass, so the layout is worked out
        ' for the state the form will open in.
        Me.WindowState = WindowState1

        FrmMain_Resize(Nothing, Nothing)

        ComboBox14.Text = TestToneType
        ComboBox11_SelectedIndexChanged(Nothing, Nothing)

        ' The order matters: files are converted first, then created if absent, then read, so each
        ' read finds a file, and the watchers start only after the lists are filled.
        ConvertBroadcastLockoutFiles()

        CreateBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", "SOURCE CLIENT")
        CreateBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", "WEB SERVER")

        ReadBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", BroadcastLockoutListSC)
        ReadBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", BroadcastLockoutListWS)

        fwatcherBroadcastLockoutSC = New FileSystemWatcher
        fwatcherBroadcastLockoutSC.Path = ProgramDataFilesPath.Replace("\", IO.Path.DirectorySeparatorChar) ' Mono watches nothing on a path written with backslashes
        fwatcherBroadcastLockoutSC.Filter = "Broadcast Lockout - Source Client.txt"
        ' Only Changed and Deleted are hooked, and both go to the same handler, which therefore
        ' has to cope with the file being missing; watcher events arrive on a pool thread.
        AddHandler fwatcherBroadcastLockoutSC.Changed, AddressOf BroadcastLockoutFileChangedSC
        AddHandler fwatcherBroadcastLockoutSC.Deleted, AddressOf BroadcastLockoutFileChangedSC
        fwatcherBroadcastLockoutSC.EnableRaisingEvents = True

        fwatcherBroadcastLockoutWS = New FileSystemWatcher
        fwatcherBroadcastLockoutWS.Path = ProgramDataFilesPath.Replace("\", IO.Path.DirectorySeparatorChar) ' Mono watches nothing on a path written with backslashes
        fwatcherBroadcastLockoutWS.Filter = "Broadcast Lockout - Web Server.txt"
        AddHandler fwatcherBroadcastLockoutWS.Changed, AddressOf BroadcastLockoutFileChangedWS
        AddHandler fwatcherBroadcastLockoutWS.Deleted, AddressOf BroadcastLockoutFileChangedWS
        fwatcherBroadcastLockoutWS.EnableRaisingEvents = True

        ' SelectedIndexChanged does not fire for a tab that is already selected when the form
        ' opens, so the handler is called by hand.
        If TabControl1.SelectedTab.Name = "TabPage3" Then TabControl1_SelectedIndexChanged(Nothing, Nothing)

        CustomFormatterChange()

        StatusStrip1.Font = Font

        Label30.Text = "Source Client and Web Server features gets the audio from the audio input jack, encodes it, and sends it out to the internet.  Optional Metadata (text tags) from supported scanners sends data embedded in the audio for viewing with media players if the media player type supports Metadata." & vbCrLf & vbCrLf & "Source Client streams real time audio to Broadcastify, Icecast, and ShoutCast servers.  Source Client can replace Edcast/Oddcast and SimpleCast types of programs.  If you are a Broadcastify stream provider then the Source Client can be configured automatically." & vbCrLf & vbCrLf & "The Web Server feature is a server that doesn't require an external server.  The Web Server serves real time audio and folders / files.  Audio and folders / files can be password protected."

        MyTextBox3DBorder1.Text = ProgramDataFilesPath
        MyTextBox3DBorder6.Text = ProgramDataFilesPath

        RadioButton23_24_25_Click(Nothing, Nothing)

        GetAutoStart()

        ComboBox45.SelectedIndex = DarkModeMode

        Cursor = Cursors.Arrow
        Application.DoEvents()
        ' FrmMain_Move does nothing until this flag is set, so minimize-to-tray cannot hide the
        ' form while it is still loading.
        ProgramFinishedLoading = True
        Label525.Visible = False
        TrackBar509.Visible = False
        Label526.Visible = False
        Button19.Visible = False

        Visible = True 'have to show form now othewise minimized in system tray error occurs
        Application.DoEvents()
        ProgramFinishedLoading2 = True

        ' The timers start last, so their first ticks see a fully loaded and visible form.
        TimerGeneral.Start()
        TimerGeneral1.Start()

        Test.d("Program Started 2")

    End Sub

    Private Sub FrmMain_Move(sender As System.Object, e As System.EventArgs) Handles Me.Move, Me.Resize
        If Not Me Is Nothing Then
            If ProgramFinishedLoading Then
                Select Case Me.WindowState
                    Case FormWindowState.Minimized
                        'minimized
                        ' Minimizing moves the window on Windows but only resizes it on Mono, and
                        ' can raise both events; the first one hides the form, so it runs once.
                        If CheckBox10.Checked = True AndAlso Visible Then
                            Me.Hide()
                            NotifyIcon1.Visible = True
                            ' NotifyIcon.Text throws in .NET Framework if longer than 63
                            ' characters, so an 80-character title is cut to its first 63.
                            Dim s As String = Mid(Me.Text, 1, 63)
                            ' When CheckBox2 is ticked, the tray tooltip is left empty and the
                            ' title is shown once as a balloon instead; Tag keeps the title either
                            ' way.
                            If CheckBox2.Checked = False Then
                                NotifyIcon1.Text = s
                                NotifyIcon1.Tag = s
                            Else
                                NotifyIcon1.Text = String.Empty
                                NotifyIcon1.ShowBalloonTip(0, String.Empty, s, ToolTipIcon.None)
                                NotifyIcon1.Tag = s
                            End If
                        End If
                End Select
            End If
        End If
    End Sub

    Private Sub FrmMain_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Pins the button inside the grid's top-right corner: a 400-wide grid and a 20-wide button
        ' give Left 381, one pixel in from the top.
        Button4.Left = DataGridView5.Width - Button4.Width + 1
        Button4.Top = DataGridView5.Top + 1

        Button8.Left = DataGridView7.Width - Button8.Width + 1
        Button8.Top = DataGridView7.Top + 1

        AudioScope4.Width = 520


        TrackBar14.Left = AudioScope4.Left
        TrackBar14.Width = AudioScope4.Width
        ' The track bar spans the scope exactly; with the fixed width of 520 its range is 0 to
        ' 517.
        TrackBar14.Maximum = AudioScope4.Width - 3
    End Sub

End Class
