Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Text

Partial Public Class FrmMain
    Inherits BaseForm

    Public WithEvents Label47 As DMLabel
    Public WithEvents Label45 As DMLabel
    Public WithEvents Label44 As DMLabel
    Public WithEvents ComboBox13 As DMComboBox
    Public WithEvents ComboBox11 As DMComboBox
    Public WithEvents Label43 As DMLabel
    Public WithEvents DataGridView3 As MyDataGridView
    Public WithEvents Button9 As DMButton
    Public WithEvents RadioButton4 As DMRadioButton
    Public WithEvents RadioButton3 As DMRadioButton
    Public WithEvents RadioButton2 As DMRadioButton
    Public WithEvents RadioButton1 As DMRadioButton
    Public WithEvents Label48 As DMLabel
    Public WithEvents CheckBox7 As DMCheckBox
    Public WithEvents TextBox16 As DMTextBox
    Public WithEvents TextBox15 As DMTextBox
    Public WithEvents Light1 As Light
    Public WithEvents AudioControl1 As AudioControl
    Public WithEvents AudioControl2 As AudioControl
    Public WithEvents ComboBox17 As DMComboBox
    Public WithEvents CheckBox16 As DMCheckBox
    Public WithEvents TrackBar5 As MyTrackBarAudioHortizontal
    Public WithEvents TrackBar6 As MyTrackBarAudioHortizontal
    Public WithEvents TrackBar7 As MyTrackBarAudioHortizontal
    Public WithEvents TrackBar8 As MyTrackBarAudioHortizontal
    Public WithEvents Button20 As DMButton
    Public WithEvents ComboBox16 As DMComboBox

#Region "General"

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region

#Region "Serial"


    ''' <summary>
    ''' Reopens the scanner link from the port and baud combos, but only when metadata comes from
    ''' the scanner (MetaDataSource = 1). ShowMessage = False lets WatchDog3 retry silently without
    ''' popping dialogs.
    ''' </summary>
    Public Sub SerialPortOpen(ShowMessage As Boolean)

        If ProgramClosing = True Then
            Exit Sub
        End If

        If SerialPort1 Is Nothing = True Then
            Exit Sub
        End If

        ' Closing first means every call starts from a stopped timer, dark lights and cleared
        ' status. If the open below fails, the link stays fully reset.
        SerialPortClose()


        If MetaDataSource = 1 Then
            ' An empty port choice is turned into "None" and nothing is opened on this pass. Later
            ' calls then take the "NONE" exit.
            If ComboBox12.Text = vbNullString OrElse ComboBox12.Text = String.Empty Then
                ComboBox12.Text = "None"
            Else

                ' Option Compare Text already makes these comparisons case-insensitive, so "none"
                ' and "None" both end here.
                If ComboBox12.Text.ToUpper = "NONE" Then
                    Exit Sub
                End If

                ' Only a real port needs a baud rate. The "URL" choice skips this check, and the
                ' baud value is never assigned for it.
                If ComboBox12.Text <> "URL" Then
                    If ComboBox13.Text = vbNullString OrElse ComboBox13.Text = String.Empty OrElse ComboBox13.Text = "0" Then
                        Message(Me, "Invalid Baud Rate", False)
                        Exit Sub
                    End If
                End If

                ' The cursor is set only after the early exits, so those paths never leave a wait
                ' cursor behind.
                Me.Cursor = Cursors.WaitCursor

                Try
                    With SerialPort1
                        ' Blocks the UI thread for 100 ms between the close above and the
                        ' reconfiguration.
                        System.Threading.Thread.Sleep(100)


                        If ComboBox12.Text <> "URL" Then
                            ' The port combo holds only the number, e.g. "3" becomes "COM3". A
                            ' non-numeric baud text fails the conversion on the next line and
                            ' lands in the Catch.
                            .PortName = "COM" & ComboBox12.Text
                            .BaudRate = ComboBox13.Text
                        Else
                            .PortName = ComboBox12.Text
                        End If

                        .ReadTimeout = 1
                        .WriteTimeout = 500
                        .Encoding = Encoding.GetEncoding(28591) ' Fixes converting code above a 127 ie (° = 176)
                        .RtsEnable = True
                        .DtrEnable = True
                        .Open()
                    End With

                    ' Polling starts only after Open succeeds. On failure the timer stays stopped
                    ' from SerialPortClose, and WatchDog3 retries later.
                    TimerPollStart()

                Catch ex As Exception

                    ' In URL mode the failure text reports the first URLDataList entry and
                    ' URLDataUDPScannerPort as the endpoint.
                    If ShowMessage = True Then
                        If ComboBox12.Text <> "URL" Then
                            Message(Me, "Unable To Open Comm. Port " & vbCr & vbCr &
                                 "Check If Other Software Is Using Port " & ComboBox12.Text, False)
                        Else
                            Message(Me, "Unable To Connect To UDP Port " & URLDataList.FirstOrDefault & ":" & URLDataUDPScannerPort, False)
                        End If
                    End If
                End Try

                ' Reached on both success and failure, since the Catch does not rethrow.
                Me.Cursor = Cursors.Default

            End If
        End If
    End Sub

    ''' <summary>
    ''' Tears down the link and all link-derived UI state. The timer is stopped before the port
    ''' closes, and RadioResponding is cleared so the radio counts as silent until new replies
    ''' arrive.
    ''' </summary>
    Private Sub SerialPortClose()

        TimerPollSerial.Stop()

        If SerialPort1 Is Nothing = False Then
            SerialPort1.Close()
        End If

        Light1.Illuminate = False
        Light2.Illuminate = False
        Light3.Illuminate = False
        Light4.Illuminate = False

        Label128.Text = String.Empty ' Global left status
        Label129.Text = String.Empty ' Global right status

        RadioResponding = False

        Test_TextBox20.Text = String.Empty

    End Sub


#End Region

#Region "Setup"

    ''' <summary>
    ''' Builds the five grid columns in a fixed order: icon image, "Application Name", "Caption",
    ''' "Folder" and a hidden "Process ID". Code addressing columns by Name or index depends on this
    ''' order. Each call appends five more columns, and nothing here clears existing ones.
    ''' </summary>
    Private Sub FormatMetadataGrid()

        Dim DataGridViewImageColumn1 As New System.Windows.Forms.DataGridViewImageColumn
        Dim DataGridViewTextBoxColumnIcon As New DataGridViewTextBoxColumn
        Dim DataGridViewTextBoxColumnCaption As New DataGridViewTextBoxColumn
        Dim DataGridViewTextBoxColumnFolder As New DataGridViewTextBoxColumn
        Dim DataGridViewFloderTextBoxColumn As New DataGridViewTextBoxColumn

        DataGridView3.ColumnHeadersHeight = 21
        DataGridView3.RowTemplate.Height = 21

        ' The image column is 30 px and not resizable. Folder fills the remaining width, and
        ' Process ID stays hidden but still holds a value per row.
        DataGridViewImageColumn1.Width = 30
        DataGridViewImageColumn1.Resizable = DataGridViewTriState.False


        DataGridViewTextBoxColumnIcon.Name = "Application Name"
        DataGridViewTextBoxColumnIcon.HeaderText = "Application Name"
        DataGridViewTextBoxColumnIcon.Width = 120

        DataGridViewTextBoxColumnCaption.Name = "Caption"
        DataGridViewTextBoxColumnCaption.HeaderText = "Caption"
        DataGridViewTextBoxColumnCaption.Width = 400

        DataGridViewTextBoxColumnFolder.Name = "Folder"
        DataGridViewTextBoxColumnFolder.HeaderText = "Folder"
        DataGridViewTextBoxColumnFolder.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        DataGridViewFloderTextBoxColumn.Name = "Process ID"
        DataGridViewFloderTextBoxColumn.HeaderText = "Process ID"
        DataGridViewFloderTextBoxColumn.Visible = False

        DataGridView3.Columns.Add(DataGridViewImageColumn1)
        DataGridView3.Columns.Add(DataGridViewTextBoxColumnIcon)
        DataGridView3.Columns.Add(DataGridViewTextBoxColumnCaption)
        DataGridView3.Columns.Add(DataGridViewTextBoxColumnFolder)
        DataGridView3.Columns.Add(DataGridViewFloderTextBoxColumn)

    End Sub

    ''' <summary>
    ''' Maps MetaDataSource 1, 2 and 3 to RadioButton1 to RadioButton3. Any other value, including 0
    ''' or negatives, checks RadioButton4.
    ''' </summary>
    Private Sub SetupMetadata()

        Select Case MetaDataSource
            Case 1
                RadioButton1.Checked = True

            Case 2
                RadioButton2.Checked = True

            Case 3
                RadioButton3.Checked = True

            Case Else
                RadioButton4.Checked = True

        End Select

    End Sub


    ''' <summary>
    ''' Enables or disables the scanner-link controls as a group.
    ''' </summary>
    Private Sub Enabled1(Enabled As Boolean)

        Label43.Enabled = Enabled
        ComboBox11.Enabled = Enabled

        Label44.Enabled = Enabled
        ComboBox12.Enabled = Enabled

        Label45.Enabled = Enabled
        ComboBox13.Enabled = Enabled

        Label47.Enabled = Enabled
        TextBox15.Enabled = Enabled

        Label48.Enabled = Enabled

        Label132.Enabled = Enabled

        Label49.Enabled = Enabled
        CheckBox7.Enabled = Enabled

        ' Can not use Control = False Can
        ' lose its synchronized state.  This is because it is also used with
        ' URL Client and if its disable it does not get passed to the server
        If CheckBox7.Checked = False Then
            TextBox16.Enabled = False
        Else
            TextBox16.Enabled = Enabled
        End If


        ' Button20 is visible only for BCT8, BC898T and PRO2052 radios, and only while Enabled.
        ' For every other radio type it is hidden regardless.
        If _RadioType <> RadioType.BCT8 AndAlso _RadioType <> RadioType.BC898T AndAlso _RadioType <> RadioType.PRO2052 Then
            Button20.Visible = False
        Else
            Button20.Visible = Enabled
        End If

    End Sub

    Private Sub Enabled3(Enabled As Boolean)

        Button9.Enabled = Enabled
        Label124.Enabled = Enabled
        Label120.Enabled = Enabled
        ComboBox16.Enabled = Enabled

    End Sub

    ''' <summary>
    ''' Starts the program scan once. A second call while the worker field is set does nothing, so
    ''' DestroyIcons and the new worker run only on the first call. The form's window handle is the
    ''' worker argument.
    ''' </summary>
    Private Sub GetPrograms()

        If GetProgramsBackgroundWorker Is Nothing = False Then
            Exit Sub
        End If

        DestroyIcons()

        GetProgramsBackgroundWorker = New System.ComponentModel.BackgroundWorker

        GetProgramsBackgroundWorker.RunWorkerAsync(Me.Handle)

    End Sub

#End Region


#Region "Helper Functions"

    ''' <summary>
    ''' Turns an 8-digit frequency without a decimal point into four decimals. Example: "01625500"
    ''' becomes "0162.5500", then Val gives 162.55 and the result is "162.5500". Any other shape,
    ''' such as "162.55" or a 7-digit value, returns "0.0000".
    ''' </summary>
    Private Function FormatFreq(Data As String) As String

        Dim Result As String = String.Empty

        If IsNumericStr(Data) AndAlso Not Data.Contains(".") AndAlso Data.Length = 8 Then
            Result = Data.Insert(4, ".")
            Result = Format(Val(Result), "0.0000")
        Else
            Result = "0.0000"
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Formats to four decimals, then keeps at most four digits before the point. Example:
    ''' "12345.5" formats to "12345.5000", the point is at 6, and Mid from 2 yields "2345.5000".
    ''' "162.55" has its point at 4 and is returned as "162.5500".
    ''' </summary>
    Private Function FormatFreq1(Data As String) As String

        Dim Result As String = Format(Val(Data), "0.0000")
        Dim Position As Integer = InStr(Result, ".", CompareMethod.Text)

        If Position > 5 Then
            Result = Mid(Result, Position - 4, Position + 5)
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Counts every position where Search starts, so overlapping matches count. Example: "aaa" with
    ''' "aa" gives 2. Option Compare Text makes the match case-insensitive. A Nothing Data throws on
    ''' Length and returns 0 through the Catch.
    ''' </summary>
    Private Function CountChar(Data As String, Search As String) As Integer

        Dim Index As Integer
        Dim Count As Integer

        Try
            For Index = 1 To Data.Length
                If Mid(Data, Index, Search.Length) = Search Then
                    Count += 1
                End If
            Next

            Return Count

        Catch ex As Exception
            Return 0
        End Try

    End Function

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region


#Region "Watch Dog"

    ''' <summary>
    ''' Restarts polling when StopWatch1 shows more than 10 s. It runs only with a port chosen and
    ''' scanner metadata selected. StopWatch1 is not reset here, so it must be reset elsewhere or
    ''' this fires on every call.
    ''' </summary>
    Private Sub WatchDog1()

        If ComboBox12.Text = vbNullString OrElse ComboBox12.Text = String.Empty OrElse ComboBox12.Text.ToUpper = "NONE" Then
            Exit Sub
        End If

        If MetaDataSource <> 1 Then
            Exit Sub
        End If

        If StopWatch1.ElapsedMilliseconds > 10000 Then
            TimerPollStart()
        End If

    End Sub

    ''' <summary>
    ''' Reopens the link silently when StopWatch3 passes 10 s. The stopwatch is restarted first, so
    ''' reopen attempts are spaced at least 10 s apart even when each open fails.
    ''' </summary>
    Private Sub WatchDog3()

        If ComboBox12.Text = vbNullString OrElse ComboBox12.Text = String.Empty OrElse ComboBox12.Text.ToUpper = "NONE" Then
            Exit Sub
        End If

        If MetaDataSource <> 1 Then
            Exit Sub
        End If

        If StopWatch3.ElapsedMilliseconds > 10000 Then
            StopWatch3.Reset()
            StopWatch3.Start()
            SerialPortOpen(False)
        End If

    End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths

#End Region


#Region "Setup Command Page Contros"

    ''' <summary>
    ''' Loads saved audio settings into the controls. On Error Resume Next skips any assignment that
    ''' throws, such as a stored level above a trackbar Maximum, and carries on with the rest.
    ''' </summary>
    Private Sub SetupAudioControl()

        On Error Resume Next

        ' Line-in sliders 1 to 6 span 0 to 30. Speaker-out sliders 7 and 8 span 0 to 60, and the
        ' stored levels must fit these ranges.
        TrackBar1.Maximum = 30
        TrackBar2.Maximum = 30
        TrackBar3.Maximum = 30
        TrackBar4.Maximum = 30
        TrackBar5.Maximum = 30
        TrackBar6.Maximum = 30
        TrackBar7.Maximum = 60
        TrackBar8.Maximum = 60

        TrackBar1.Value = LeftLineInLevelSC
        TrackBar2.Value = RightLineInLevelSC
        SetLeftSideLable(LeftLineInLevelSC, Label10)
        SetLeftSideLable(RightLineInLevelSC, Label11)
        AudioControl1.Channels = ChannelsSC
        ComboBox4.Text = ChannelsSC

        ' Only 8000, 11025, 16000, 22050 and 44100 are accepted. Anything else, e.g. 48000, is
        ' replaced by 22050 and that replacement is kept in SampleRateSC.
        If SampleRateSC <> 8000 AndAlso SampleRateSC <> 11025 AndAlso SampleRateSC <> 16000 AndAlso SampleRateSC <> 22050 AndAlso SampleRateSC <> 44100 Then
            SampleRateSC = 22050
        End If

        ComboBox5.Text = CStr(SampleRateSC)

        TrackBar3.Value = LeftLineInLevelWS
        TrackBar4.Value = RightLineInLevelWS
        SetLeftSideLable(LeftLineInLevelWS, Label76)
        SetLeftSideLable(RightLineInLevelWS, Label59)
        AudioControl2.Channels = ChannelsWS
        ComboBox8.Text = ChannelsWS

        If SampleRateWS <> 8000 AndAlso SampleRateWS <> 11025 AndAlso SampleRateWS <> 16000 AndAlso SampleRateWS <> 22050 AndAlso SampleRateWS <> 44100 Then
            SampleRateWS = 22050
        End If

        ComboBox9.Text = CStr(SampleRateWS)

        CheckBox16.Checked = AudioLoopback

        ComboBox17.Items.AddRange(New Object() {"Source Client", "Web Server"})
        ComboBox17.Text = AudioTestService
        ComboBox18.Items.AddRange(New Object() {"Source Client", "Web Server"})
        ComboBox18.Text = AudioTestService

        CommonSelectTestAudioControl()

        ' The tone level slider is offset by 90, so a TestToneLevel of -20 dB sets the value to
        ' 70. TrackBar10 steps in 50 Hz units, so 1000 Hz gives 1000/50 - 1 = 19.
        TrackBar9.Value = TestToneLevel + 90
        Label97.Text = TestToneLevel & " dB"
        TrackBar10.Value = CInt(TestToneFrequency / 50) - 1
        Label99.Text = CStr(TestToneFrequency)
        TrackBar13.Value = TestToneFrequency
        TrackBar509.Value = TestAmplifyLevel
        Label122.Text = CStr(TestToneFrequency)
        Label526.Text = TestAmplifyLevel & " dB"

        TrackBar7.Value = LeftSpeakerOut
        TrackBar8.Value = RightSpeakerOut
        SetRightSideLable(LeftSpeakerOut, Label101)
        SetRightSideLable(RightSpeakerOut, Label92)

        CheckSlidersCenter()

        ' LevelMeters and LevelIndicators values outside 0 to 4 leave their radio buttons
        ' unchanged.
        Select Case LevelMeters
            Case 0
                RadioButton5.Checked = True
            Case 1
                RadioButton6.Checked = True
            Case 2
                RadioButton7.Checked = True
            Case 3
                RadioButton8.Checked = True
            Case 4
                RadioButton9.Checked = True
        End Select

        Select Case LevelIndicators
            Case 0
                RadioButton10.Checked = True
            Case 1
                RadioButton11.Checked = True
            Case 2
                RadioButton12.Checked = True
            Case 3
                RadioButton13.Checked = True
            Case 4
                RadioButton14.Checked = True
        End Select

        SetScopeModeControls()
        SetupWaveInComboIn()

    End Sub

    ''' <summary>
    ''' Fills both capture-device combos with the same list. A saved name that matches no entry
    ''' falls back to index 0, "Primary Sound Capture Device".
    ''' </summary>
    Private Sub SetupWaveInComboIn()

        Dim Devices() As String = GetWaveInDevCaps()

        ' Only BCD536HP, SDS100 and SDS200 get the "URL" entry. For other radios a stored "URL" is
        ' rewritten to the primary device so it can still match the list.
        Select Case _RadioType
            Case RadioType.BCD536HP, RadioType.SDS100, RadioType.SDS200

            Case Else
                If WaveInIDWS = "URL" Then
                    WaveInIDWS = "Primary Sound Capture Device"
                End If

                If WaveInIDSC = "URL" Then
                    WaveInIDSC = "Primary Sound Capture Device"
                End If
        End Select

        ComboBox3.Items.Clear()
        ComboBox3.Items.AddRange(Devices)
        ComboBox3.Text = WaveInIDSC

        If ComboBox3.SelectedIndex = -1 Then
            ComboBox3.SelectedIndex = 0
        End If

        ComboBox7.Items.Clear()
        ComboBox7.Items.AddRange(Devices)
        ComboBox7.Text = WaveInIDWS

        If ComboBox7.SelectedIndex = -1 Then
            ComboBox7.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' ScopeMode 1 to 4 selects RadioButton16 to RadioButton19. Every other value selects
    ''' RadioButton15.
    ''' </summary>
    Public Sub SetScopeModeControls()

        Select Case ScopeMode
            Case 1
                RadioButton16.Checked = True
            Case 2
                RadioButton17.Checked = True
            Case 3
                RadioButton18.Checked = True
            Case 4
                RadioButton19.Checked = True
            Case Else
                RadioButton15.Checked = True
        End Select

    End Sub

#Enable Warning BC42105 ' Function doesn't return a value on all code paths


#End Region

#Region "WaveIn Routines"

    ''' <summary>
    ''' Builds the capture-device list: "Primary Sound Capture Device" at index 0, then the trimmed
    ''' waveIn device names at 1..N. "URL" follows only for BCD536HP, SDS100 and SDS200, and "None"
    ''' is always last.
    ''' </summary>
    Public Function GetWaveInDevCaps() As String()

        Dim Index As Integer
        Dim Result As Integer
        Dim Devices() As String = New String(-1) {}
        Dim Caps As New Native.WAVEINCAPS
        Dim CapsSize As Integer = Marshal.SizeOf(Caps)
        Dim Formats As Integer

        Select Case _RadioType
            Case RadioType.BCD536HP, RadioType.SDS100, RadioType.SDS200
                ' ReDim to N+2 gives N+3 slots. Example with 2 devices: Primary, dev0, dev1, URL,
                ' None.
                ReDim Devices(Native.waveInGetNumDevs() + 2)
                Devices(0) = "Primary Sound Capture Device"

                For Index = 0 To Native.waveInGetNumDevs() - 1
                    Result = Native.waveInGetDevCaps(Index, Caps, CapsSize)
                    Devices(Index + 1) = Caps.szPname.Trim
                    Formats = Caps.dwFormats
                Next

                Devices(Devices.Length - 2) = "URL"
                Devices(Devices.Length - 1) = "None"

            Case Else
                ' ReDim to N+1 gives N+2 slots. With 2 devices: Primary, dev0, dev1, None.
                ReDim Devices(Native.waveInGetNumDevs() + 1)
                Devices(0) = "Primary Sound Capture Device"

                For Index = 0 To Native.waveInGetNumDevs() - 1
                    Result = Native.waveInGetDevCaps(Index, Caps, CapsSize)
                    Devices(Index + 1) = Caps.szPname.Trim
                    Formats = Caps.dwFormats
                Next

                Devices(Devices.Length - 1) = "None"
        End Select

        Return Devices

    End Function

    ''' <summary>
    ''' Reverses a name from GetWaveInDevCaps into a device ID. Primary returns -1, "URL" returns
    ''' -2, and a listed device returns its 0-based waveIn index, one less than its list position.
    ''' Anything unmatched, including "None", returns 9999. The match is case-insensitive.
    ''' </summary>
    Public Function GetWaveInDeviceID(StringName As String) As Integer

        Dim Index As Integer
        Dim Result As Integer
        Dim Caps As New Native.WAVEINCAPS
        Dim CapsSize As Integer = Marshal.SizeOf(Caps)

        If StringName = "Primary Sound Capture Device" Then
            Return -1
        ElseIf StringName = "URL" Then
            Return -2
        Else
            For Index = 0 To Native.waveInGetNumDevs() - 1
                Result = Native.waveInGetDevCaps(Index, Caps, CapsSize)
                Dim DeviceName As String = Caps.szPname.Trim

                If StringName = DeviceName Then
                    Return Index
                End If
            Next

            Return 9999
        End If

    End Function

#End Region

#Region "Get Data"

    ''' <summary>
    ''' Finds Key at the start of a line: after a carriage return or at the very start of Str1
    ''' (the reply to the first command of a poll), which counts as following a CR. Start counts
    ''' from that CR. Example: "x" &amp; vbCr &amp; "FRQ01625500" with Key "FRQ", Start 4 and
    ''' Length 8 finds the CR and returns "01625500".
    ''' </summary>
    Private Function GetData(Str1 As String, Key As String, Start As Integer, Length As Integer) As String

        Str1 = vbCr & Str1
        Dim Position As Integer = InStr(Str1, vbCr & Key, CompareMethod.Text)

        If Position > 0 Then
            Return Mid(Str1, Position + Start, Length)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Returns the text after Key up to the next carriage return. Example: vbCr &amp; "NAMEAbc"
    ''' &amp; vbCr with Start 5 gives CR positions 1 and 9, so Mid(6, 3) is "Abc". A missing key or
    ''' no closing CR returns an empty string.
    ''' </summary>
    Private Function GetData(Str1 As String, Key As String, Start As Integer) As String

        Str1 = vbCr & Str1
        Dim Position As Integer = InStr(Str1, vbCr & Key, CompareMethod.Text)
        Dim EndPosition As Integer = InStr(Position + 1, Str1, vbCr, CompareMethod.Text)

        If Position > 0 AndAlso EndPosition - Position - Start > 0 Then
            Return Mid(Str1, Position + Start, EndPosition - Position - Start)
        Else
            Return String.Empty
        End If

    End Function

#End Region

End Class
