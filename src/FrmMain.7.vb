Option Compare Text

Imports System.IO
Imports System.Threading

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Runs every background update on the form. Code picks the action and Data carries its
    ''' payload, whose type depends on the code. Only code 40 returns a value; every other code
    ''' returns Nothing. Once ProgramClosing is set, nothing is touched, so late callbacks can't
    ''' reach controls that are being torn down.
    ''' </summary>
    Private Function UpdateGUI1(ByVal Code As Integer, ByVal Data As Object) As Object

        If ProgramClosing = True Then Return Nothing

        Select Case Code

            Case 1 'Scanner Data
                Try
                    ' Any exception thrown while processing scanner data is swallowed here, so one
                    ' bad packet can't stop the update call.
                    ProcessRXData(Data)
                Catch ex As Exception
                End Try

            Case 7 'Add DGV Client
                DataGridViewAddClientWS(Data)

            Case 8 'Remove DGV Client
                DataGridViewRemoveClientWS(Data)

            Case 9 'Illuminate Light Off
                Light1.Illuminate = False

            Case 10 'Illuminate Light ON
                Light1.Illuminate = True

            Case 33 'No New Version Check   

            Case 34 'New Version Check                
                ' The field doubles as an "already open" flag. A second code 34 that arrives while
                ' the dialog is showing is ignored and does not stack another dialog.
                If FrmCheckNewestVersion1 Is Nothing Then
                    FrmCheckNewestVersion1 = New FrmCheckNewestVersion(True)
                    FrmCheckNewestVersion1.Tag = Data
                    ' ShowDialog blocks until the user closes the dialog. Only then is the form
                    ' disposed and the field cleared, which lets a later check open a new one.
                    FrmCheckNewestVersion1.ShowDialog(Me)
                    FrmCheckNewestVersion1.Dispose()
                    FrmCheckNewestVersion1 = Nothing
                End If

            Case 37 'Event Audio Restart

                ' Both capture displays are reset first, because a restart can feed either
                ' service.
                ClearControlsSC()
                ClearControlsWS()

                ' The shared URL client is always dropped. It is rebuilt only when at least one
                ' input is set to "URL" and Data converts to True. It always uses the first entry
                ' of URLAudioList.
                If URLAudioClient1 IsNot Nothing Then
                    URLAudioClient1.Dispose()
                    URLAudioClient1 = Nothing
                End If
                If WaveInIDSC = "URL" OrElse WaveInIDWS = "URL" Then
                    If CBool(Data) = True Then URLAudioClient1 = New URLAudioClient(URLAudioList.FirstOrDefault)
                End If

            Case 39 'Web server stop
                If WebServer1 IsNot Nothing Then
                    ' The same Data string is passed to StopServer and later shown in the message
                    ' box.
                    WebServer1.StopServer(Data)
                    WebServer1.Dispose()
                    WebServer1 = Nothing
                End If
                Button6.Text = "Start"
                ' The web server controls are enabled again even when no server instance existed.
                EnableDisableWebServerControls(True)
                Message(Me, CStr(Data))

            Case 40 'DataGridView Rows Select Client WS
                ' Rows are copied into a new list, so the caller gets its own collection and not
                ' the grid's live row collection.
                Dim RowsCopy As New List(Of DataGridViewRow)
                For Each Row As DataGridViewRow In DataGridView10.Rows
                    RowsCopy.Add(Row)
                Next
                Return RowsCopy

            Case 47 'Web Server Update Port
                ' The port text from Data is passed as the sender argument of the button handler,
                ' with Nothing for the event args.
                Button6_Click(CStr(Data), Nothing)

            Case 48 'Source Client Start
                ' The source client is always disconnected first. A reconnect is only scheduled
                ' when Data is exactly "Reconnect" and auto connect is checked.
                SourceClientDisconnect()
                If CStr(Data) = "Reconnect" Then
                    If CheckBox1.Checked = True Then
                        'auto connect Is checked
                        If DelaySCThread IsNot Nothing Then
                            ' Any pending delay thread is aborted before a new one starts, so only
                            ' one delayed reconnect can be waiting at a time.
                            If DelaySCThread.IsAlive Then DelaySCThread.Abort()
                        End If
                        ' SourceClientAutoConnectDelay waits 10 seconds and then posts code 49.
                        DelaySCThread = New Thread(AddressOf SourceClientAutoConnectDelay)
                        DelaySCThread.Start()
                    End If
                End If

            Case 49 'Source Client Start
                ' Auto connect is checked again here because the user may have cleared it during
                ' the 10-second delay started by code 48.
                If CheckBox1.Checked = True Then 'auto connect Is checked
                    SourceClientDisconnect()
                    Call Button2_Click(Nothing, Nothing)
                End If

            Case 50 'Source Client Connect
                SourceClientConnect()

            Case 51 'Write To Grid Logging Common
                ' Data must be a String array holding the log type ("SC", "WS", "EA" or "WSC")
                ' followed by the message. Any other type is ignored.
                Dim Send As String() = TryCast(Data, String())
                If Send IsNot Nothing Then
                    Call WriteStatusGrids_Logging_Common(Send(0), Send(1))
                End If

            Case UpdateGUICodes.BalloonTip
                ' Data is a String array holding the title and the text.
                Dim Tip As String() = TryCast(Data, String())
                If Tip IsNot Nothing Then NotifyIcon1.ShowBalloonTip(0, Tip(0), Tip(1), ToolTipIcon.Warning)

            Case 99 'Message from other forms MSGBOX
                Message(Me, CStr(Data))

            Case 102 'Listener Peak
                Label18.Text = CStr(Data)
                ' Code 102 updates the source client labels. Code 103 below is its web server
                ' counterpart.
                Label20.Text = PeakListenersSC

            Case 103 'Listener Peak
                Label39.Text = CStr(Data)
                Label41.Text = PeakListenersWS

            Case 121 'Audio Meters

                ' Layout: element 0 is the service (1 = source client, 2 = web server), elements 1
                ' and 2 are the left and right meter values, and elements 3 and 4 are the left and
                ' right dB readings. Controls update only when their tab is visible, so
                ' GetTabSelected must refresh them when the tab changes.
                Dim MeterData As Integer() = TryCast(Data, Integer())
                Select Case MeterData(0)
                    Case 1
                        If TabControl1.SelectedTab Is TabPage1 Then
                            AudioMeter1.Value = MeterData(1)
                            AudioMeter2.Value = MeterData(2)
                            Label75.Text = MeterData(3) & " dB"
                            Label70.Text = MeterData(4) & " dB"

                        ElseIf TabControl1.SelectedTab Is TabPage6 AndAlso AudioTestService = "Source Client" Then
                            AudioMeter5.Value = MeterData(1)
                            AudioMeter6.Value = MeterData(2)
                            Label131.Text = MeterData(3) & " dB"
                            Label102.Text = MeterData(4) & " dB"
                        End If
                    Case 2
                        If TabControl1.SelectedTab Is TabPage2 Then
                            AudioMeter3.Value = MeterData(1)
                            AudioMeter4.Value = MeterData(2)
                            Label32.Text = MeterData(3) & " dB"
                            Label31.Text = MeterData(4) & " dB"

                        ElseIf TabControl1.SelectedTab Is TabPage6 AndAlso AudioTestService = "Web Server" Then
                            AudioMeter5.Value = MeterData(1)
                            AudioMeter6.Value = MeterData(2)
                            Label131.Text = MeterData(3) & " dB"
                            Label102.Text = MeterData(4) & " dB"
                        End If
                End Select

            Case 122 'Audio Scope
                ' Layout: element 0 is the service code, as in code 121. Element 1 is passed to
                ' the scope control's indexer, and elements 2 and 3 are the two Double arrays
                ' assigned as a pair.
                Dim ScopeData As Object() = TryCast(Data, Object())
                Select Case CInt(ScopeData(0))
                    Case 1 'Source Client
                        If TabControl1.SelectedTab Is TabPage1 Then
                            AudioScope1(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        ElseIf TabControl1.SelectedTab Is TabPage6 AndAlso AudioTestService = "Source Client" Then
                            AudioScope3(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        ElseIf TabControl1.SelectedTab Is TabPage9 AndAlso AudioTestService = "Source Client" Then
                            AudioScope4(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        End If

                    Case 2 'Web Server
                        If TabControl1.SelectedTab Is TabPage2 Then
                            AudioScope2(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        ElseIf TabControl1.SelectedTab Is TabPage6 AndAlso AudioTestService = "Web Server" Then
                            AudioScope3(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        ElseIf TabControl1.SelectedTab Is TabPage9 AndAlso AudioTestService = "Web Server" Then
                            AudioScope4(CInt(ScopeData(1))) = {CType(ScopeData(2), Double()), CType(ScopeData(3), Double())}
                        End If
                End Select

            Case 123 'Listeners Peak Meters
                ' Listener peak meters exist only on the Input Output tab. Updates that arrive
                ' while another tab is shown are dropped, and the array is not read.
                If TabControl1.SelectedTab Is TabPage6 Then
                    Dim LP_Data As Integer() = TryCast(Data, Integer())
                    AudioMeter7.Value = LP_Data(0) 'L
                    AudioMeter8.Value = LP_Data(1) 'R
                    Label89.Text = LP_Data(2) & " dB" 'L
                    Label88.Text = LP_Data(3) & " dB" 'R
                End If

            Case 124 'ClearControls        
                ' The meters go back to their floor of -90, but these labels read "0 dB" and not
                ' the "-90 dB" that ClearControlsSC and ClearControlsWS use.
                AudioMeter7.Value = -90
                AudioMeter8.Value = -90
                Label89.Text = "0 dB"
                Label88.Text = "0 dB"

        End Select

        Return Nothing

    End Function

    ''' <summary>
    ''' Called when the tab changes. UpdateGUI1 skips meter and scope updates for hidden tabs, so
    ''' the newly visible tab is filled by asking the matching capture to push its current values.
    ''' The playback processor is also asked to refresh.
    ''' </summary>
    Private Sub GetTabSelected()

        ' The Input Output tab can show either service, so AudioTestService decides which capture
        ' refreshes it.
        Select Case TabControl1.SelectedTab.Name

            Case "TabPage1" 'Source Client
                If WaveInSC IsNot Nothing Then WaveInSC.ForceUpdateGUI()

            Case "TabPage2" 'Web Server
                If WaveInWS IsNot Nothing Then WaveInWS.ForceUpdateGUI()

            Case "TabPage6" 'Input Output
                Select Case AudioTestService
                    Case "Source Client"
                        If WaveInSC IsNot Nothing Then WaveInSC.ForceUpdateGUI()

                    Case "Web Server"
                        If WaveInWS IsNot Nothing Then WaveInWS.ForceUpdateGUI()
                End Select

        End Select

        If PlaybackProcesser1 IsNot Nothing Then PlaybackProcesser1.ForceUpdateGUI()

    End Sub

    ''' <summary>
    ''' Gives the source client log grid (DataGridView5) and the web server log grid (DataGridView7)
    ''' the same layout: a fixed 120-pixel Time column and a Messages column that fills the rest.
    ''' WriteStatusGrids adds rows in this Time, Messages order.
    ''' </summary>
    Private Sub FormatStatusLogGrids()

        Dim ColumnTime As New DataGridViewTextBoxColumn
        Dim ColumnData As New DataGridViewTextBoxColumn
        ColumnTime.Name = "Time"
        ColumnTime.HeaderText = "Time"
        ColumnTime.Width = 120
        ColumnData.Name = "Messages"
        ColumnData.HeaderText = "Messages"
        ColumnData.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView5.Columns.Add(ColumnTime)
        DataGridView5.Columns.Add(ColumnData)

        ' Each grid gets its own column objects, because a Windows Forms column can belong to only
        ' one DataGridView.
        Dim ColumnTime2 As New DataGridViewTextBoxColumn
        Dim ColumnData2 As New DataGridViewTextBoxColumn
        ColumnTime2.Name = "Time"
        ColumnTime2.HeaderText = "Time"
        ColumnTime2.Width = 120
        ColumnData2.Name = "Messages"
        ColumnData2.HeaderText = "Messages"
        ColumnData2.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView7.Columns.Add(ColumnTime2)
        DataGridView7.Columns.Add(ColumnData2)
    End Sub

    ''' <summary>
    ''' Sets up the connected listener grid. DataGridViewAddClientWS fills the columns in this exact
    ''' order, so the order must not change.
    ''' </summary>
    Private Sub FormatWSGrid()

        Dim TimeConnected As New DataGridViewTextBoxColumn
        Dim IP As New DataGridViewTextBoxColumn
        Dim Port As New DataGridViewTextBoxColumn
        Dim UserAgent As New DataGridViewTextBoxColumn
        Dim Instance As New DataGridViewTextBoxColumn

        TimeConnected.Name = "TimeConnected"
        TimeConnected.HeaderText = "Time Connected"
        TimeConnected.Width = 150

        IP.Name = "IP"
        IP.HeaderText = "IP Address"
        IP.Width = 100

        Port.Name = "Port"
        Port.HeaderText = "Port"
        Port.Width = 55

        UserAgent.Name = "User-Agent"
        ' Column index 3 is the User-Agent column. DataGridViewAddClientWS rewrites its header
        ' text with the client count.
        UserAgent.HeaderText = "User-Agent"
        UserAgent.Tag = "1"
        UserAgent.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Instance.Name = "Instance"
        ' The hidden Instance column is the key DataGridViewRemoveClientWS matches on to remove a
        ' client's row.
        Instance.Visible = False

        DataGridView10.Columns.Add(TimeConnected)
        DataGridView10.Columns.Add(IP)
        DataGridView10.Columns.Add(Port)
        DataGridView10.Columns.Add(UserAgent)
        DataGridView10.Columns.Add(Instance)

    End Sub

    ''' <summary>
    ''' Opens the source client capture device, or the URL stream, and stores it in WaveInSC. Static
    ''' fields remember the last settings, so calls that repeat the same settings do nothing unless
    ''' ForceRestart is True.
    ''' </summary>
    Public Sub StartWaveInSC(ByVal ForceRestart As Boolean)

        Static lastWaveInIDSC As String
        Static lastChannelsSC As String
        Static lastSampleRateSC As Integer
        Static lastmp3BitRateSC As Integer

        ' The URL client is shared by both services. It is only released when neither the source
        ' client nor the web server input is set to "URL".
        If WaveInIDSC <> "URL" AndAlso WaveInIDWS <> "URL" Then
            If URLAudioClient1 IsNot Nothing Then
                URLAudioClient1.Dispose()
                URLAudioClient1 = Nothing
            End If
        End If

        ' Without a forced restart, the capture is reopened only if the device, channels, sample
        ' rate or MP3 bit rate changed.
        If ForceRestart = False AndAlso lastWaveInIDSC = WaveInIDSC AndAlso lastChannelsSC = ChannelsSC AndAlso lastSampleRateSC = SampleRateSC Then
            If lastmp3BitRateSC = mp3BitRateSC Then Exit Sub
        End If

        ' The cache is updated before the open is tried. If the open fails, another call with the
        ' same settings exits early unless ForceRestart is True.
        lastWaveInIDSC = WaveInIDSC
        lastChannelsSC = ChannelsSC
        lastSampleRateSC = SampleRateSC
        lastmp3BitRateSC = mp3BitRateSC

        If WaveInSC IsNot Nothing Then
            WaveInSC.Dispose()
            WaveInSC = Nothing
        End If

        ClearControlsSC()

        If WaveInIDSC <> "None" Then

            ' An empty device name falls back to the primary capture device.
            If WaveInIDSC = String.Empty Then WaveInIDSC = "Primary Sound Capture Device"

            Dim WaveInDeviceID As Integer = GetWaveInDeviceID(WaveInIDSC)

            ' GetWaveInDeviceID returns 9999 when no recording devices exist. The code then uses
            ' the primary device name with ID -1.
            If WaveInDeviceID = 9999 Then 'no recording devices 
                WaveInIDSC = "Primary Sound Capture Device"
                WaveInDeviceID = -1
            End If

            Dim Err_ As String = String.Empty
            ' ID -2 selects the internet URL source. It is opened as mono at 8000 Hz and reads
            ' from URLAudioBytes, and the configured sample rate goes in a later argument.
            If WaveInDeviceID = -2 Then 'URL Audio input from Internet
                If URLAudioClient1 Is Nothing Then URLAudioClient1 = New URLAudioClient(URLAudioList.FirstOrDefault)
                WaveInSC = New WaveIn(1, WaveInDeviceID, "Mono", 8000, mp3BitRateSC, SampleRateSC, 0, URLAudioBytes, Err_)
            Else
                ' The second-to-last argument is 0.2 times the sample rate. At 44100 Hz that is
                ' CInt(8820.0) = 8820.
                WaveInSC = New WaveIn(1, WaveInDeviceID, ChannelsSC, SampleRateSC, mp3BitRateSC, 0, 50, CInt(SampleRateSC * 0.2), Err_)
            End If

            ' WaveIn reports failure through Err_ and does not throw, so a non-empty string means
            ' the object exists but is unusable. It is disposed and cleared.
            If Err_ <> String.Empty Then

                WaveInSC.Dispose()
                WaveInSC = Nothing
                ClearControlsSC()

                ' Errors during startup are not shown; the message box appears only after the
                ' program has finished loading.
                If ProgramFinishedLoading = True Then
                    Message(Me, "Unable To Open Source Client Input Sound Device" & vbCr & vbCr & _
                        "Reason: " & Err_ & vbCr & vbCr & _
                        "Input Desc: " & vbTab & WaveInIDSC & vbCr & _
                        "Input ID: " & vbTab & vbTab & CStr(WaveInDeviceID) & vbCr & _
                        "Channels: " & vbTab & vbTab & ChannelsSC & vbCr & _
                        "Samples Per Sec: " & vbTab & vbTab & SampleRateSC & vbCr & vbCr & _
                        "Go to the Windows Mixer and verify the input is enabled and plugged in")
                End If

            End If

        End If

        ' Runs on every path, including the early no-change exit? No: only when the method gets
        ' past that check. It updates the warning labels for the input under test.
        CheckWaveInError()
    End Sub

    ''' <summary>
    ''' Resets every source client display to the -90 floor. This includes the Input Output meters
    ''' and scopes 3 and 4, which both services share.
    ''' </summary>
    Public Sub ClearControlsSC()
        AudioMeter1.Value = -90
        AudioMeter2.Value = -90
        Label75.Text = "-90 dB"
        Label70.Text = "-90 dB"
        AudioMeter5.Value = -90
        AudioMeter6.Value = -90
        Label131.Text = "-90 dB"
        Label102.Text = "-90 dB"
        AudioScope1.ClearScope()
        AudioScope3.ClearScope()
        AudioScope4.ClearScope()
    End Sub

    ''' <summary>
    ''' Web server counterpart of StartWaveInSC, with the same caching, URL sharing, fallback and
    ''' error rules. It passes service code 2 to WaveIn and stores the result in WaveInWS.
    ''' </summary>
    Public Sub StartWaveInWS(ByVal ForceRestart As Boolean)

        Static lastWaveInIDWS As String
        Static lastChannelsWS As String
        Static lastSampleRateWS As Integer
        Static lastmp3BitRateWS As Integer

        If WaveInIDSC <> "URL" AndAlso WaveInIDWS <> "URL" Then
            If URLAudioClient1 IsNot Nothing Then
                URLAudioClient1.Dispose()
                URLAudioClient1 = Nothing
            End If
        End If

        ' Without a forced restart, the capture is reopened only if the device, channels, sample
        ' rate or MP3 bit rate changed.
        If ForceRestart = False AndAlso lastWaveInIDWS = WaveInIDWS AndAlso lastChannelsWS = ChannelsWS AndAlso lastSampleRateWS = SampleRateWS Then
            If lastmp3BitRateWS = mp3BitRateWS Then Exit Sub
        End If
        lastWaveInIDWS = WaveInIDWS
        lastChannelsWS = ChannelsWS
        lastSampleRateWS = SampleRateWS
        lastmp3BitRateWS = mp3BitRateWS

        If WaveInWS IsNot Nothing Then
            WaveInWS.Dispose()
            WaveInWS = Nothing
        End If

        ClearControlsWS()

        If WaveInIDWS <> "None" Then

            If WaveInIDWS = String.Empty Then WaveInIDWS = "Primary Sound Capture Device"

            Dim WaveInDeviceID As Integer = GetWaveInDeviceID(WaveInIDWS)
            ' As in StartWaveInSC, 9999 means no recording devices, so the primary device with ID
            ' -1 is used.
            If WaveInDeviceID = 9999 Then 'no recording devices 
                WaveInIDWS = "Primary Sound Capture Device"
                WaveInDeviceID = -1
            End If

            Dim Err_ As String = String.Empty
            If WaveInDeviceID = -2 Then 'URL Audio input from Internet
                If URLAudioClient1 Is Nothing Then URLAudioClient1 = New URLAudioClient(URLAudioList.FirstOrDefault)
                WaveInWS = New WaveIn(2, WaveInDeviceID, "Mono", 8000, mp3BitRateWS, SampleRateWS, 0, URLAudioBytes, Err_)
            Else
                ' At a 48000 Hz sample rate, the second-to-last argument is CInt(9600.0) = 9600.
                WaveInWS = New WaveIn(2, WaveInDeviceID, ChannelsWS, SampleRateWS, mp3BitRateWS, 0, 50, CInt(SampleRateWS * 0.2), Err_)
            End If

            If Err_ <> String.Empty Then

                WaveInWS.Dispose()
                WaveInWS = Nothing
                ClearControlsWS()

                If ProgramFinishedLoading = True Then
                    Message(Me, "Unable To Open Web Server Input Sound Device" & vbCr & vbCr & _
                        "Reason: " & Err_ & vbCr & vbCr & _
                        "Input Desc: " & vbTab & WaveInIDWS & vbCr & _
                        "Input ID: " & vbTab & vbTab & CStr(WaveInDeviceID) & vbCr & _
                         "Channels: " & vbTab & vbTab & ChannelsWS & vbCr & _
                        "Samples Per Sec: " & vbTab & vbTab & SampleRateWS & vbCr & vbCr & _
                        "Go to the Windows Mixer and verify the input is enabled and plugged in")
                End If

            End If

        End If

        CheckWaveInError()

    End Sub

    ''' <summary>
    ''' Resets the web server displays, including the shared Input Output meters and scopes 3 and 4.
    ''' </summary>
    Public Sub ClearControlsWS()
        AudioMeter3.Value = -90
        AudioMeter4.Value = -90
        Label32.Text = "-90 dB"
        Label31.Text = "-90 dB"
        AudioMeter5.Value = -90
        AudioMeter6.Value = -90
        Label131.Text = "-90 dB"
        Label102.Text = "-90 dB"
        AudioScope2.ClearScope()
        AudioScope3.ClearScope()
        AudioScope4.ClearScope()
    End Sub

    ''' <summary>
    ''' Shows the two warning labels unless the capture for the service under test is open. If
    ''' AudioTestService has any other value, the labels always stay visible.
    ''' </summary>
    Private Sub CheckWaveInError()
        Label105.Visible = True
        Label114.Visible = True
        Select Case AudioTestService
            Case "Source Client"
                If WaveInSC IsNot Nothing Then
                    Label105.Visible = False
                    Label114.Visible = False
                End If
            Case "Web Server"
                If WaveInWS IsNot Nothing Then
                    Label105.Visible = False
                    Label114.Visible = False
                End If
        End Select
    End Sub

#Region "Playback Processing"

    ''' <summary>
    ''' Feeds captured audio to the single shared playback processor. Type picks the source:
    ''' loopback accepts only type 1, the test tone accepts only type 2, and with neither set any
    ''' type plays.
    ''' </summary>
    Public Sub PlaybackProcessing(ByVal Type As Integer, ByVal Buffer As Short(), ByVal ChannelMode As String, ByVal SampleRate As Integer, ByVal Bitrate As Integer)

        Static InProcess As Boolean = False
        Static LastType As Integer
        Static LastChannelMode As String
        Static LastSampleRate As Integer
        Static LastBitRate As Integer

        ' Static guard flag: a call that arrives while another is still running is dropped, not
        ' queued.
        If InProcess = True Then Exit Sub
        InProcess = True

        If AudioLoopback = True Then
            If Type <> 1 Then
                ' Every early exit after the flag is set must clear it, or all later calls would
                ' be dropped.
                InProcess = False
                Exit Sub
            End If
        ElseIf PlaybackTestToneOn = True Then
            If Type <> 2 Then
                InProcess = False
                Exit Sub
            End If
        End If

        If LastType <> Type OrElse LastChannelMode <> ChannelMode OrElse LastSampleRate <> SampleRate OrElse LastBitRate <> Bitrate Then
            ' The processor is rebuilt only when the channel mode or sample rate changes. A change
            ' of type or bit rate alone keeps the current instance.
            If LastChannelMode <> ChannelMode OrElse LastSampleRate <> SampleRate Then
                If PlaybackProcesser1 IsNot Nothing Then
                    PlaybackProcesser1.Dispose()
                    PlaybackProcesser1 = Nothing
                End If
            End If
        End If

        LastType = Type
        LastChannelMode = ChannelMode
        LastSampleRate = SampleRate
        LastBitRate = Bitrate

        ' The processor is created lazily. That covers the first call, a call after a rebuild, and
        ' a call after StopPlaybackProcessing cleared it.
        If PlaybackProcesser1 Is Nothing Then PlaybackProcesser1 = New PlaybackProcesser(ChannelMode, SampleRate)
        PlaybackProcesser1.AudioIn(Buffer)

        InProcess = False

    End Sub

    ''' <summary>
    ''' Uses the same type filter as PlaybackProcessing, so a source that is not the active one
    ''' cannot stop the other's playback.
    ''' </summary>
    Public Sub StopPlaybackProcessing(ByVal Type As Integer)

        If AudioLoopback = True Then
            If Type <> 1 Then Exit Sub
        ElseIf PlaybackTestToneOn = True Then
            If Type <> 2 Then Exit Sub
        End If

        If PlaybackProcesser1 IsNot Nothing Then
            PlaybackProcesser1.Dispose()
            PlaybackProcesser1 = Nothing
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Runs on its own thread. The 10-second sleep keeps the wait off the UI thread before code 49
    ''' is posted back through UpdateGUI. State is not used.
    ''' </summary>
    Private Sub SourceClientAutoConnectDelay(State As Object)
        Thread.Sleep(10000)
        UpdateGUI(49, String.Empty)
    End Sub

#Region "Status Log"

    ''' <summary>
    ''' Sends a message to the right log. "SC" and "WS" go to both a status grid and a rolling file.
    ''' "EA" goes only to a file, and only when URLAudioLog is on. "WSC" goes only to a file.
    ''' Unknown types are ignored.
    ''' </summary>
    Public Sub WriteStatusGrids_Logging_Common(ByVal Type As String, ByVal Data As String)
        Select Case Type
            Case "SC"
                WriteStatusGrids(GetCurrentDateTime(2), Data, DataGridView5)
                WriteFileLog(GetCurrentDateTime(2), Data, ProgramDataFilesPath & "Source Client Log.txt", "Source Client Log - Last 1000 Entries")

            Case "WS"
                WriteStatusGrids(GetCurrentDateTime(2), Data, DataGridView7)
                WriteFileLog(GetCurrentDateTime(2), Data, ProgramDataFilesPath & "Web Server Log.txt", "Web Server Log - Last 1000 Entries")

            Case "EA"
                If URLAudioLog = True Then WriteFileLog(GetCurrentDateTime(2), Data, ProgramDataFilesPath & "Ethernet Audio Log.txt", "Ethernet Audio Log - Last 1000 Entries")

            Case "WSC"
                WriteFileLog(GetCurrentDateTime(2), Data, ProgramDataFilesPath & "Web Server Certificates Log.txt", "Web Server Certificates Log - Last 1000 Entries")

        End Select
    End Sub

    Private Sub WriteStatusGrids(ByVal Time As String, ByVal Message As String, ByVal DGV As MyDataGridView)
        Try

            ' The message is split on a line separator. Only the first two pieces are shown: the
            ' second goes on a row with an empty Time cell. If there are three or more pieces,
            ' only the first is written.
            Dim Split_ As String() = Message.Split(vbCrLf)

            DGV.Rows.Add(Time, Split_(0))
            If Split_.Length = 2 Then
                DGV.Rows.Add(String.Empty, Split_(1))
            End If

            ' Scrolling is skipped while the grid has no height, for example when its area is
            ' collapsed. The newest row is scrolled into view otherwise.
            If DGV.Height > 0 Then
                If DGV.Rows.Count > 0 Then
                    DGV.FirstDisplayedScrollingRowIndex = DGV.Rows.Count - 1
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Keeps a rolling text log: the header line, then at most the 1000 newest entries, with the
    ''' new entry appended last. Every call reads and rewrites the whole file. Any I/O error is
    ''' swallowed, so the entry is lost.
    ''' </summary>
    Private Sub WriteFileLog(ByVal Time As String, ByVal Message As String, ByVal PathFile As String, ByVal Header As String)
        Try

            Dim Lines As String() = Nothing
            If File.Exists(PathFile) = True Then Lines = System.IO.File.ReadAllLines(PathFile)

            Dim LineList As List(Of String)

            If Lines Is Nothing Then
                LineList = New List(Of String) 'File Create First Time
            Else
                LineList = New List(Of String)(Lines)
                ' Removes the first copy of both the current header and its shorter form without
                ' the " - Last 1000 Entries" suffix, so the header doesn't build up as an entry.
                LineList.Remove(Header)
                LineList.Remove(Header.Replace(" - Last 1000 Entries", String.Empty))
            End If

            Dim Count As Integer

            ' Walks from the newest line backward and keeps the first 999, counted 0 to 998. For
            ' example, with 1200 lines, indices 1199 to 201 are kept and 200 to 0 are removed.
            ' Adding the new entry then gives 1000.
            For X As Integer = LineList.Count - 1 To 0 Step -1
                If Count > 998 Then
                    LineList.RemoveAt(X)
                End If
                Count += 1
            Next

            LineList.Insert(0, Header)
            ' A fixed folder prefix is stripped from the message text before it is written.
            LineList.Add(Time & " - " & Message.Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty))

            System.IO.File.WriteAllLines(PathFile, LineList.ToArray())

        Catch ex As Exception
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Appends raw scanner data to a text file. When the file has more than 5000 lines, it is
    ''' deleted and restarted with a header line.
    ''' </summary>
    Private Sub WriteScannerData(ByVal Data As String)
        Try
            Dim FilePath = ProgramDataFilesPath & "Scanner Data.txt"

            If File.Exists(FilePath) Then
                Dim Lines As String() = File.ReadAllLines(FilePath)
                If Lines.Length > 5000 Then File.Delete(FilePath)
            End If

            If File.Exists(FilePath) = False Then
                File.WriteAllText(FilePath, "Scanner Data" & vbCrLf)
            End If

            ' No line break is added, so line breaks in the file come only from the data itself,
            ' after CleanASCII_2 runs.
            File.AppendAllText(FilePath, CleanASCII_2(Data))

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' ExtraData is comma-separated. The first field is the connect time, and the last three are
    ''' the address, the user agent and the instance key.
    ''' </summary>
    Private Sub DataGridViewAddClientWS(ByVal ExtraData As String)
        Dim Split() As String = ExtraData.Split(",")

        Dim TimeConnected As String = Split(0)
        Dim IP As String = String.Empty
        Dim Port As String = String.Empty
        Dim Agent As String = Split(Split.Length - 2)
        Dim Instance As String = Split(Split.Length - 1)

        Dim LastColon = Split(Split.Length - 3).LastIndexOf(":")
        If LastColon > 0 Then
            IP = Split(Split.Length - 3).Substring(0, LastColon)
            Port = Split(Split.Length - 3).Substring(LastColon + 1)
        End If

        Try

            DataGridView10.Rows.Add(TimeConnected, _
                                  IP, _
                                  Port, _
                                  Agent, _
                                  Instance)

            If DataGridView10.Height > 0 Then
                If DataGridView10.Rows.Count > 0 Then
                    Try
                        DataGridView10.FirstDisplayedScrollingRowIndex = DataGridView10.Rows.Count - 1
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' The User-Agent column header shows the running client count. On removal the header
            ' is not rewritten here.
            DataGridView10.Columns(3).HeaderText = "Client - Count: " & CStr(DataGridView10.Rows.Count)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes every row whose hidden Instance cell equals ExtraData, so duplicate instances all
    ''' go. The loop runs backward so each removal doesn't shift rows it has not checked yet.
    ''' </summary>
    Private Sub DataGridViewRemoveClientWS(ByVal ExtraData As String)
        Try
            For X As Integer = DataGridView10.Rows.Count - 1 To 0 Step -1
                If CStr(DataGridView10.Item("Instance", X).Value) = ExtraData Then
                    DataGridView10.Rows.Remove(DataGridView10.Rows(X))
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
