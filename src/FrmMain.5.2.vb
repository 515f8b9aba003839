' Manages the audio, logging, polling and connection work of the main form. Two capture objects,
' one for the source client and one for the web server, are rebuilt only when their settings
' change. Playback buffers go into one shared PlaybackProcessing instance, which is rebuilt when
' the channel mode or sample rate changes. Status messages go to grids and to log files capped by
' size. A once-a-second timer starts worker threads for elapsed time, metadata and traffic
' counters, and a loop polls a scanner on the serial port with commands chosen by model. Connect,
' cancel and disconnect change the button text, which sets what the next click does, and each
' change of running state is saved through WriteAutoStart. Option Compare Text makes every string
' comparison here case-insensitive, so "none", "connect" or "source client" match too.
Option Compare Text
Option Strict On

Imports System.Threading
Imports System.IO
Imports RadioScanner
Imports System.Runtime.InteropServices
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Media
Imports System.Net.Sockets
Imports System.IO.Ports

Partial Public Class FrmMain
    Inherits Form

    ''' <summary>
    ''' Compares five cached values with the current source-client settings, converting numeric
    ''' settings with CStr so they can be compared with the cached strings. Only on a change does it
    ''' tear down the old capture and open a new one. The early exit also skips CheckWaveInError, so
    ''' the warning labels keep whatever state they had.
    ''' </summary>
    Private Sub StartWaveInSC()

        ' Runs on every call, including calls that then exit early because nothing changed.
        FillSamplesBitRateSC()

        ' exit if the current settings are the same as the requested settings
        If SC_CardID = Main.WaveInIDSC AndAlso SC_Channels = Main.ChannelsSC AndAlso _
            SC_SampleRate = CStr(Main.SampleRateSC) AndAlso SC_MP3BitRate = CStr(Main.mp3BitRateSC) AndAlso _
            SC_Resample = CStr(Main.mp3ResampleSC) Then Exit Sub

        ' the settings have changed, update the current settings
        SC_CardID = Main.WaveInIDSC
        ' The cache is updated before the device is opened. If opening fails, a later call with
        ' the same settings exits early and does not try again until some setting changes.
        SC_Channels = Main.ChannelsSC
        SC_SampleRate = CStr(Main.SampleRateSC)
        SC_MP3BitRate = CStr(Main.mp3BitRateSC)
        SC_Resample = CStr(Main.mp3ResampleSC)

        ' ****************************
        ' Stop version of WaveIn
        ' ****************************

        If WaveInSC IsNot Nothing Then
            ' The old capture is disposed and set to Nothing before a new one is created. Scope 1
            ' belongs only to the source client, while scopes 3 and 4 are cleared by both the
            ' source-client and web-server paths.
            WaveInSC.Dispose()
            WaveInSC = Nothing
            AudioScope1.ClearScope()
            AudioScope3.ClearScope()
            AudioScope4.ClearScope()
        End If

        ' ****************************
        ' Start new version of WaveIn
        ' ****************************

        If Main.WaveInIDSC <> "None" Then

            ' "None" means no capture at all. An empty name falls back to the default device name,
            ' which is then looked up like any other name.
            If Main.WaveInIDSC = String.Empty Then
                ' no device was selected (shouldn't happen)
                Main.WaveInIDSC = "Primary Sound Capture Device"
            End If

            Dim DeviceID As Integer
            DeviceID = GetWaveInDeviceID(Main.WaveInIDSC)

            ' GetWaveInDeviceID returns 9999 for a name it cannot match. The stored setting is
            ' rewritten to the default name and -1 is passed as the device number.
            If DeviceID = 9999 Then
                ' device not found
                Main.WaveInIDSC = "Primary Sound Capture Device"
                DeviceID = -1
            End If

            Dim ErrorMessage As Boolean
            ' The first argument, 1, marks this capture as the source-client one. The last numeric
            ' argument is a fifth of the sample rate: at 22050 Hz that is 4410. ErrorMessage is
            ' read afterwards as the failure flag.
            WaveInSC = New WaveIn(1, DeviceID, Main.ChannelsSC, Main.SampleRateSC, Main.mp3BitRateSC, Main.mp3ResampleSC, 50, CInt(Main.SampleRateSC * 0.2), ErrorMessage)

            ' On failure the half-built object is disposed and the field is left as Nothing, so
            ' CheckWaveInError shows its warning labels.
            If ErrorMessage Then
                WaveInSC.Dispose()
                WaveInSC = Nothing
                AudioScope1.ClearScope()
                AudioScope3.ClearScope()
                AudioScope4.ClearScope()
            End If

        End If

        CheckWaveInError()

    End Sub

    ''' <summary>
    ''' Same flow as StartWaveInSC for the web-server settings, but without the FillSamplesBitRateSC
    ''' call, with id 2 and with scope 2 in place of scope 1.
    ''' </summary>
    Private Sub StartWaveInWS()

        ' exit if the current settings are the same as the requested settings
        If WS_CardID = Main.WaveInIDWS AndAlso WS_Channels = Main.ChannelsWS AndAlso _
            WS_SampleRate = CStr(Main.SampleRateWS) AndAlso WS_MP3BitRate = CStr(Main.mp3BitRateWS) AndAlso _
            WS_Resample = CStr(Main.mp3ResampleWS) Then Exit Sub

        ' the settings have changed, update the current settings
        WS_CardID = Main.WaveInIDWS
        ' Updated before opening, so a failed open with unchanged settings is not retried on the
        ' next call.
        WS_Channels = Main.ChannelsWS
        WS_SampleRate = CStr(Main.SampleRateWS)
        WS_MP3BitRate = CStr(Main.mp3BitRateWS)
        WS_Resample = CStr(Main.mp3ResampleWS)

        ' ****************************
        ' Stop version of WaveIn
        ' ****************************

        If WaveInWS IsNot Nothing Then
            WaveInWS.Dispose()
            WaveInWS = Nothing
            AudioScope2.ClearScope()
            AudioScope3.ClearScope()
            AudioScope4.ClearScope()
        End If

        ' ****************************
        ' Start new version of WaveIn
        ' ****************************

        If Main.WaveInIDWS <> "None" Then

            If Main.WaveInIDWS = String.Empty Then
                ' no device was selected (shouldn't happen)
                Main.WaveInIDWS = "Primary Sound Capture Device"
            End If

            Dim DeviceID As Integer
            DeviceID = GetWaveInDeviceID(Main.WaveInIDWS)

            If DeviceID = 9999 Then
                ' device not found
                Main.WaveInIDWS = "Primary Sound Capture Device"
                DeviceID = -1
            End If

            Dim ErrorMessage As Boolean
            ' Id 2 separates this capture from the source-client one, which uses 1. At 44100 Hz
            ' the last numeric argument is 8820.
            WaveInWS = New WaveIn(2, DeviceID, Main.ChannelsWS, Main.SampleRateWS, Main.mp3BitRateWS, Main.mp3ResampleWS, 50, CInt(Main.SampleRateWS * 0.2), ErrorMessage)

            If ErrorMessage Then
                WaveInWS.Dispose()
                WaveInWS = Nothing
                AudioScope2.ClearScope()
                AudioScope3.ClearScope()
                AudioScope4.ClearScope()
            End If

        End If

        CheckWaveInError()

    End Sub

    ''' <summary>
    ''' Shows both warning labels first, then hides them only when the capture for the service named
    ''' in Main.AudioTestService exists. Any other service value leaves them visible.
    ''' </summary>
    Private Sub CheckWaveInError()

        Label105.Visible = True
        Label114.Visible = True

        Select Case Main.AudioTestService
            Case "Source Client"

                If WaveInSC IsNot Nothing Then
                    ' WaveIn is loaded properly
                    Label105.Visible = False
                    Label114.Visible = False
                End If

            Case "Web Server"

                If WaveInWS IsNot Nothing Then
                    ' WaveIn is loaded properly
                    Label105.Visible = False
                    Label114.Visible = False
                End If

        End Select

    End Sub

    ''' <summary>
    ''' A filter decides which source may play. With loopback on, only type 1 passes. With loopback
    ''' off and the test tone on, only type 2 passes. With both off, every type passes. The player
    ''' is rebuilt only when the channel mode or sample rate changes; a change of type alone keeps
    ''' it. For example, type 1 at Stereo/22050 followed by type 2 at Stereo/22050 reuses the same
    ''' instance.
    ''' </summary>
    Public Sub PlaybackProcessing(ByVal Type As Integer, ByVal Buffer() As Short, ByVal ChannelMode As String, ByVal SampleRate As Integer)

        If Main.AudioLoopback = True Then
            ' audio loopback is enabled

            If (Type <> 1) Then Exit Sub ' audio from service 1 only

        Else
            ' audio loopback is disabled

            If Main.PlaybackTestToneOn = True Then
                ' the test tone is enabled

                If (Type <> 2) Then Exit Sub ' audio from the test tone only

            End If

        End If

        ' On the first call the cached fields hold their defaults, and PlaybackProcessing1 is
        ' Nothing, so the instance is created below whatever this branch decides.
        If PlaybackProcessingPlaybackType1 = Type AndAlso PlaybackProcessingChannelMode = ChannelMode AndAlso _
             PlaybackProcessingSampleRate = SampleRate Then
            ' the requested PlaybackProcessing parameters are the same as the current parameters
        Else
            ' the requested PlaybackProcessing parameters are different from the current parameters

            If PlaybackProcessingChannelMode <> ChannelMode OrElse PlaybackProcessingSampleRate <> SampleRate Then
                If PlaybackProcessing1 IsNot Nothing Then
                    ' PlaybackProcessing exists
                    ' dispose the PlaybackProcessing
                    PlaybackProcessing1.Dispose()
                    PlaybackProcessing1 = Nothing
                End If
            End If

        End If

        ' Recorded after the comparison, so the next buffer is checked against this one.
        PlaybackProcessingPlaybackType1 = Type
        PlaybackProcessingChannelMode = ChannelMode
        PlaybackProcessingSampleRate = SampleRate

        ' Created lazily, both on the first buffer and after a disposal above or in
        ' StopPlaybackProcessing.
        If PlaybackProcessing1 Is Nothing Then
            PlaybackProcessing1 = New PlaybackProcessing(ChannelMode, SampleRate)
        End If

        ' Every buffer that passes the filter reaches the player, whether it is new or reused.
        PlaybackProcessing1.AudioIn(Buffer)

    End Sub

    ''' <summary>
    ''' Uses the same filter as PlaybackProcessing, so a stop from a source that is not allowed to
    ''' play cannot dispose the player that is active.
    ''' </summary>
    Public Sub StopPlaybackProcessing(ByVal Type As Integer)

        If Main.AudioLoopback = True Then
            ' audio loopback is enabled

            If (Type <> 1) Then Exit Sub ' audio from service 1 only

        Else
            ' audio loopback is disabled

            If Main.PlaybackTestToneOn = True Then
                ' the test tone is enabled

                If (Type <> 2) Then Exit Sub ' audio from the test tone only

            End If

        End If

        If PlaybackProcessing1 IsNot Nothing Then
            PlaybackProcessing1.Dispose()
            PlaybackProcessing1 = Nothing
        End If

    End Sub

#Region "SourceClientAutoConnect"

    ''' <summary>
    ''' Blocks the calling thread before asking the form to reconnect. The flag makes a second call
    ''' that arrives during the wait return at once. With ConnectCountSC from 0 to 6 the wait is 10
    ''' seconds; from 7 upward it is 60 seconds.
    ''' </summary>
    Private Sub SourceClientAutoConnectDelay()

        If SourceClientAutoConnect_ = True Then Exit Sub ' already running
        SourceClientAutoConnect_ = True

        ' delay connecting to prevent multiple timeout error messages on the web server
        If Main.ConnectCountSC < 7 Then
            ' short delay for the first attempts
            Thread.Sleep(10000)
        Else
            ' max delay is 60 seconds
            Thread.Sleep(60000)
        End If

        ' The flag is cleared only after this call returns, so any other request during the whole
        ' sleep-and-connect sequence is dropped.
        UpdateGUI(UpdateGUICommands.SourceClientAutoConnect, Nothing) ' connect the source client if it's not connected 
        SourceClientAutoConnect_ = False

    End Sub

#End Region

#Region "Logging"

    ' common routine
    Private Sub WriteStatusGrids_Logging_Common(ByVal Type As String, ByVal Data As String)

        ' "SC" chooses grid 1 and the source-client log, and "WS" chooses grid 2 and the
        ' web-server log; any other type writes nothing. The grid gets the invariant-culture time
        ' and the file gets the variant-culture time, and files are written only when CheckBox12
        ' is checked.
        Select Case Type
            Case "SC"
                WriteStatusGrids(General.GetCurrentDateTimeInvariantCulture(2), Data, DataGridView1)

                If CheckBox12.Checked = True Then

                    WriteSourceClientLog(General.GetCurrentDateTimeVariantCulture(2), Data)

                End If

            Case "WS"
                WriteStatusGrids(General.GetCurrentDateTimeInvariantCulture(2), Data, DataGridView2)

                If CheckBox12.Checked = True Then

                    WriteWebServerLog(General.GetCurrentDateTimeVariantCulture(2), Data)

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Splits the message on carriage return. The first part goes on a row with the time. A second
    ''' part is added as a continuation row with an empty time only when there are exactly two
    ''' parts, so "Connected" &amp; vbCr &amp; "Listening" gives two rows while three or more parts
    ''' show only the first. Scrolling is skipped when the grid has no height, and every exception
    ''' is ignored.
    ''' </summary>
    Private Sub WriteStatusGrids(ByVal Time As String, ByVal Message As String, ByVal DGV As MyDataGridView)
        Try
            Dim ArrayData() As String
            ArrayData = Message.Split(CChar(vbCr))

            DGV.Rows.Add(New String() {Time, ArrayData(0)})
            If ArrayData.Length = 2 Then DGV.Rows.Add(New String() {String.Empty, ArrayData(1)})

            If DGV.Height > 0 Then
                If DGV.Rows.Count > 0 Then
                    DGV.FirstDisplayedScrollingRowIndex = DGV.Rows.Count - 1 ' scroll to the last row just added
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts the log again once it passes 1,000,000 bytes: it deletes the file, then recreates it
    ''' with a header line before appending "time - message".
    ''' </summary>
    Private Sub WriteSourceClientLog(ByVal Time As String, ByVal Message As String)
        Try

            If File.Exists(General.AppPath & "Source Client Log.txt") = True AndAlso FileLen(General.AppPath & "Source Client Log.txt") > 1000000 Then
                ' file size is over 1 million bytes (1 Megabyte)
                File.Delete(General.AppPath & "Source Client Log.txt")
            End If

            If File.Exists(General.AppPath & "Source Client Log.txt") = False Then
                General.FileWrite(General.AppPath & "Source Client Log.txt", "Source Client Log" & vbCrLf, False)
            End If

            General.FileWrite(General.AppPath & "Source Client Log.txt", Time & " - " & Message, True)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same size limit, header and append steps as the source-client log, on the web-server file.
    ''' </summary>
    Private Sub WriteWebServerLog(ByVal Time As String, ByVal Message As String)
        Try

            If File.Exists(General.AppPath & "Web Server Log.txt") = True AndAlso FileLen(General.AppPath & "Web Server Log.txt") > 1000000 Then
                ' file size is over 1 million bytes (1 Megabyte)
                File.Delete(General.AppPath & "Web Server Log.txt")
            End If

            If File.Exists(General.AppPath & "Web Server Log.txt") = False Then
                General.FileWrite(General.AppPath & "Web Server Log.txt", "Web Server Log" & vbCrLf, False)
            End If

            General.FileWrite(General.AppPath & "Web Server Log.txt", Time & " - " & Message, True)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Expects at least five comma-separated fields and adds them as one row. Fields after the
    ''' fifth are ignored, and with fewer than five nothing is added.
    ''' </summary>
    Private Sub DataGridViewAddClientWS(ByVal ExtraData As String)

        Dim StreamStatsData() As String = ExtraData.Split(CChar(","))

        If StreamStatsData.Length > 4 Then

            DataGridView4.Rows.Add(New String() {StreamStatsData(0), StreamStatsData(1), StreamStatsData(2), StreamStatsData(3), StreamStatsData(4)})

            If DataGridView4.Height > 0 Then
                If DataGridView4.Rows.Count > 0 Then
                    DataGridView4.FirstDisplayedScrollingRowIndex = DataGridView4.Rows.Count - 1 ' scroll to the last row just added
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Walks backwards, so removing a row does not shift rows still to be visited. Every row whose
    ''' Instance cell matches is removed, without regard to case.
    ''' </summary>
    Private Sub DataGridViewRemoveClientWS(ByVal ExtraData As String)
        Try
            For i As Integer = DataGridView4.Rows.Count - 1 To 0 Step -1
                If CStr(DataGridView4.Item("Instance", i).Value) = ExtraData Then
                    DataGridView4.Rows.Remove(DataGridView4.Rows(i))
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' Counts ticks since loading finished. At one tick a second it drives the 10-second and 10-day
    ''' schedules below.
    ''' </summary>
    Private TimerTickGeneral As Integer
    ''' <summary>
    ''' Nothing is counted or started while the program is still loading, so the schedules start
    ''' from the first tick after loading.
    ''' </summary>
    Private Sub TimerGeneralEvent(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)

        ' ***********************************
        ' update the elapsed time
        ' ***********************************

        ' this event fires once a second
        If Main.ProgramFinishedLoading = False Then Exit Sub ' program is still loading
        TimerTickGeneral += 1

        ' ***********************************
        ' threaded events
        ' ***********************************

        Dim TimerGeneralEventThread1_ As Thread
        ' A tick starts this thread only when the previous one has finished, because the flag is
        ' set here and cleared when the thread ends.
        If TimerGeneralEventThreadNotRunning0 = False Then
            TimerGeneralEventThreadNotRunning0 = True
            Dim TimerGeneralEventThread0_ As Thread = New Thread(AddressOf TimerGeneralEventThread0)
            TimerGeneralEventThread0_.Name = "TimerGeneralEventThread0"
            TimerGeneralEventThread0_.Start()
        End If

        ' get the metadata once a second
        TimerGeneralEventThread1_ = New Thread(AddressOf TimerGeneralEventThread1)
        ' A new thread starts every tick. If the previous one is still fetching metadata, the
        ' Static guard in TimerGeneralEventThread1 makes the new one return at once.
        TimerGeneralEventThread1_.Name = "TimerGeneralEventThread1"
        TimerGeneralEventThread1_.Start()

        ' update the bandwidth usage for the source client and web server (run every 10 seconds)
        If TimerTickGeneral Mod 10 = 0 Then
            ' Runs on ticks 10, 20, 30 and so on, which is every 10 seconds.
            Dim TimerGeneralEventThread2_ As Thread = New Thread(AddressOf TimerGeneralEventThread2)
            TimerGeneralEventThread2_.Name = "TimerGeneralEventThread2"
            TimerGeneralEventThread2_.Start()
        End If

        ' check for a new version (run every 10 days)
        If TimerTickGeneral Mod 864000 = 0 Then
            ' 864000 ticks at one per second is 864000 / 86400 = 10 days. The checkbox is read
            ' only on those ticks.
            If CheckBox14.Checked = True Then
                ' service is enabled

                Dim CheckForNewVersionThread As Thread = New Thread(AddressOf GetCurrentVersion)
                CheckForNewVersionThread.Name = "GetCurrentVersion"
                CheckForNewVersionThread.Start()

            End If
        End If

    End Sub

#End Region

#Region "Threads"

    ''' <summary>
    ''' Set to True when thread 0 is started and set back to False when it finishes. The timer
    ''' starts thread 0 only while this is False.
    ''' </summary>
    Private TimerGeneralEventThreadNotRunning0 As Boolean ' state of the thread

    ''' <summary>
    ''' Has its own Static guard as well as the field flag, and clears both at the end so the next
    ''' tick can start it again.
    ''' </summary>
    Private Sub TimerGeneralEventThread0()

        Static ThreadRunning As Boolean = False

        If ThreadRunning = True Then Exit Sub ' the thread is already running

        ' mark the thread as running
        ThreadRunning = True

        ' ************************************
        ' update the gui (things common to all threads that need to be updated once a second)
        ' ************************************

        UpdateGUI(UpdateGUICommands.GUIElapsedTime, Nothing) ' update time elapsed since the program started
        ThreadRunning = False
        ' If this line were left out, the timer would never start thread 0 again.
        TimerGeneralEventThreadNotRunning0 = False

    End Sub

    ''' <summary>
    ''' The Static flag is shared by every thread running this method on this form, so only one
    ''' GetMetaData call runs at a time and the extra threads end at once.
    ''' </summary>
    Private Sub TimerGeneralEventThread1()

        Static ThreadRunning As Boolean = False

        If ThreadRunning = True Then Exit Sub ' the thread is already running

        ' mark the thread as running
        ThreadRunning = True

        ' ************************************
        ' GUIGetMetadata
        ' ************************************

        GetMetaData()
        ThreadRunning = False

    End Sub

    ''' <summary>
    ''' Formats the byte counters with group separators, so 1234567 becomes "1,234,567". Each
    ''' service is updated only while its object exists.
    ''' </summary>
    Private Sub TimerGeneralEventThread2()

        Static ThreadRunning As Boolean = False

        If ThreadRunning = True Then Exit Sub ' the thread is already running

        ' mark the thread as running
        ThreadRunning = True

        ' ************************************
        ' SourceClientTX and SourceClientRX display
        ' ************************************

        If SourceClient1 IsNot Nothing Then

            ' Sends transmitted bytes, received bytes and the time since the service started, in
            ' that order.
            UpdateGUI(UpdateGUICommands.SourceClientTXRX, New String() {Main.BytesTXSC.ToString("#,##0"), Main.BytesRXSC.ToString("#,##0"), General.FormatDuration(Main.StartTimeSC)})

        End If

        ' ************************************
        ' WebServerTX and WebServerRX display
        ' ************************************

        If WebServer1 IsNot Nothing Then

            UpdateGUI(UpdateGUICommands.WebServerTXRX, New String() {Main.BytesTXWS.ToString("#,##0"), Main.BytesRXWS.ToString("#,##0"), General.FormatDuration(Main.StartTimeWS)})

        End If

        ThreadRunning = False

    End Sub

#End Region

#Region "Polling"

    ''' <summary>
    ''' Runs until Main.ProgramClosing is set. Each pass sends the poll string for the selected
    ''' model and passes the reply to UpdateGUI. Exceptions are ignored so the loop keeps going. A
    ''' closed port or a program still loading gives a one-second wait and another check.
    ''' </summary>
    Private Sub SerialPortThread()

        ' this is a polling procedure
        ' it loops forever when the program is running and the serial port is open
        Do

            If Main.ProgramClosing = True Then Exit Do

            If SerialPort1.IsOpen AndAlso Main.ProgramFinishedLoading Then

                Try
                    UpdateGUI(UpdateGUICommands.DisplayTime, SerialPortSendReceive.SerialPortSendReceivePoll(Polls()))
                Catch ex As Exception
                End Try

                ' after all polls are performed
                ' pause before performing polls again
                Dim BaudRate As Integer = SerialPort1.BaudRate
                ' The pause after a round grows with the baud rate, from 75 ms at 2400 to 500 ms
                ' at 38400 and above. Any rate not listed gives no pause, and polling starts again
                ' at once.
                Select Case BaudRate
                    Case 2400
                        Thread.Sleep(75)
                    Case 4800
                        Thread.Sleep(150)
                    Case 9600
                        Thread.Sleep(300)
                    Case 19200
                        Thread.Sleep(400)
                    Case 38400
                        Thread.Sleep(500)
                    Case 57600
                        Thread.Sleep(500)
                    Case 115200
                        Thread.Sleep(500)
                End Select

            Else
                Thread.Sleep(1000) ' program is still loading or the serial port is closed, sleep for a second
            End If

        Loop
    End Sub

#End Region

#Region "Source Client"

    ''' <summary>
    ''' What a click does depends on the button text: "Connect" validates and creates the client,
    ''' "Cancel" drops an attempt in progress, and "Disconnect" ends the session. A sender of
    ''' Nothing, as GetAutoStart passes, skips the confirmation prompt.
    ''' </summary>
    Private Sub Button2_1_Click(ByVal sender As Object)

        ' connect or disconnect the source client

        If Button2.Text = "Connect" Then

            ' connect to a server

            ' **********************************************
            ' server type set to Broadcastify
            ' **********************************************

            If ComboBox1.Text = "Broadcastify" Then

                ' For Broadcastify the rate box is forced to 22050, and the bitrate to 32 for
                ' stereo or 16 for mono, before validation and before the client is built.
                If ComboBox5.Text <> "22050" Then
                    ComboBox5.Text = "22050"
                End If

                ' **********************************************
                ' server type set stereo or mono
                ' ********************************************** 

                If Main.ChannelsSC = "Stereo" Then
                    If ComboBox6.Text <> "32" Then
                        ComboBox6.Text = "32"
                    End If
                Else
                    If ComboBox6.Text <> "16" Then
                        ComboBox6.Text = "16"
                    End If
                End If
            End If

            ' **********************************************
            ' Validate settings before connecting
            ' **********************************************

            If WaveInSC Is Nothing Then
                ' Checks run in order, and the first one that fails shows its message and stops
                ' the connect.
                General.Message("Set The Input Sound Device To A Valid Input.")

            ElseIf ComboBox1.Text = String.Empty Then
                General.Message("Server Type Must Be Selected.")
                ComboBox1.Focus()

            ElseIf TextBox1.Text.Trim = String.Empty Then
                General.Message("Server IP Address or Name Must Contain A Value.")
                TextBox1.Focus()

            ElseIf (General.IsNumericStr(TextBox2.Text) = False) OrElse (General.IsNumericStr(TextBox2.Text) AndAlso (Not (CInt(TextBox2.Text) > 0) OrElse Not (CInt(TextBox2.Text) < 65536))) Then
                ' Rejects text that is not numeric and values outside 1 to 65535, so "0" and
                ' "65536" both fail.
                General.Message("Server Port Must Be A Number Between 1 And 65535.")
                TextBox2.Focus()

            ElseIf TextBox4.Text.Trim = String.Empty Then
                General.Message("Password Must Contain A Value.")
                TextBox4.Focus()

            Else

                ' Settings stay locked from here until SourceClientDisconnect enables them again.
                EnableDisableSourceClientControls(False)

                ' Makes the mount start with a slash: "live" becomes "/live", and empty or blank
                ' text becomes "/stream" through the check below.
                If TextBox3.Text.StartsWith("/") = False Then
                    TextBox3.Text = "/" & TextBox3.Text
                End If

                If TextBox3.Text.Trim = "/" Then
                    TextBox3.Text = "/stream"
                End If

                ' Lets the disabled controls and the edited mount text repaint before the client
                ' is built.
                Application.DoEvents()

                Me.Cursor = Cursors.WaitCursor
                ' The wait cursor stays until SourceClientConnect or SourceClientDisconnect resets
                ' it. The button shows "Cancel" until one of them changes it.
                SourceClient1 = New SourceClient(ComboBox1.Text, TextBox1.Text, TextBox5.Text, TextBox6.Text, ComboBox2.Text, TextBox7.Text, TextBox2.Text, TextBox4.Text, TextBox3.Text, Label22.Text, Main.MetadataInband, Main.mp3BitRateSC, Main.ChannelsSC, Main.SampleRateSC)
                Button2.Text = "Cancel"
                Button2.Focus()

            End If

        ElseIf Button2.Text = "Cancel" Then

            ' cancel the connection attempt
            UpdateGUI(UpdateGUICommands.DisplaySourceClientStateSC, "Source Client Canceled") ' force an update to the gui to show a cancel message
            ' Clears the client and restores the Connect state just as a normal disconnect does.
            SourceClientDisconnect() ' dispose the source client

        ElseIf Button2.Text = "Disconnect" Then

            ' disconnect the server

            If sender IsNot Nothing AndAlso CheckBox11.Checked = True Then ' manual disconnect

                ' Asks for confirmation only when the click came from the button and CheckBox11 is
                ' checked; choosing Cancel leaves the connection up.
                If MessageBoxEx.Show(Me, "Disconnect Source Client" & vbCr & vbCr & _
                "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub
            End If
            SourceClientDisconnect() ' dispose the source client

        End If

    End Sub

    ''' <summary>
    ''' Turns the button into "Disconnect" and saves the running state. The settings controls stay
    ''' disabled while connected.
    ''' </summary>
    Private Sub SourceClientConnect()
        ' connect the source client

        Button2.Text = "Disconnect"
        Button2.Enabled = True
        Button2.Focus()
        WriteAutoStart()
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Disposes the client, puts the button back to "Connect", unlocks the settings, saves the
    ''' running state and resets Label18 to "0".
    ''' </summary>
    Private Sub SourceClientDisconnect()
        ' disconnect the source client

        If SourceClient1 IsNot Nothing Then
            SourceClient1.Dispose()
            SourceClient1 = Nothing
        End If
        Button2.Text = "Connect"
        Button2.Enabled = True
        EnableDisableSourceClientControls(True)
        WriteAutoStart()
        Label18.Text = "0"
        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Index 0 of ComboBox1 is treated as Broadcastify, and then Label6 and TextBox5 stay disabled
    ''' whatever Enabled is.
    ''' </summary>
    Private Sub EnableDisableSourceClientControls(ByVal Enabled As Boolean)
        ' enable or disable the source client controls

        If ComboBox1.SelectedIndex = 0 Then
            ' server type set to Broadcastify

            ' not used with Broadcastify
            Label6.Enabled = False
            TextBox5.Enabled = False

        Else
            ' server type set to icecast or shoutcast

            Label6.Enabled = Enabled
            TextBox5.Enabled = Enabled

        End If

        Button1.Enabled = Enabled
        Label1.Enabled = Enabled
        ComboBox1.Enabled = Enabled
        Label2.Enabled = Enabled
        TextBox1.Enabled = Enabled
        Label3.Enabled = Enabled
        TextBox2.Enabled = Enabled
        Label4.Enabled = Enabled
        TextBox3.Enabled = Enabled
        Label5.Enabled = Enabled
        TextBox4.Enabled = Enabled
        Label7.Enabled = Enabled
        TextBox6.Enabled = Enabled
        Label8.Enabled = Enabled
        ComboBox2.Enabled = Enabled
        Label9.Enabled = Enabled
        TextBox7.Enabled = Enabled
        CheckBox1.Enabled = Enabled

        ' equalizer
        Label12.Enabled = Enabled
        ComboBox3.Enabled = Enabled
        Label13.Enabled = Enabled
        ComboBox4.Enabled = Enabled

        ' audio
        Label14.Enabled = Enabled
        ComboBox5.Enabled = Enabled
        Label15.Enabled = Enabled
        ComboBox6.Enabled = Enabled

    End Sub

#End Region

#Region "AutoStart"

    ''' <summary>
    ''' Passes Nothing as the sender, so the connect runs without prompts when the matching checkbox
    ''' is checked.
    ''' </summary>
    Private Sub GetAutoStart()

        If CheckBox13.Checked = True Then
            Button2_1_Click(Nothing)
        End If

        If CheckBox5.Checked = True Then
            Button6_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Builds a string such as "Source Client - WS Server - " and trims spaces and dashes from both
    ''' ends, giving "Source Client - WS Server", or "" when nothing runs. Skipped while closing.
    ''' </summary>
    Private Sub WriteAutoStart()

        If Main.ProgramClosing = True Then Exit Sub

        Dim InfoSCState As String
        InfoSCState = String.Empty

        If SourceClient1 IsNot Nothing Then
            InfoSCState &= "Source Client" & " - "
        End If
        If WebServer1 IsNot Nothing Then
            InfoSCState &= "WS Server" & " - "
        End If

        Main.InfoSCState = InfoSCState.Trim(" -".ToCharArray())
        DisplayCustomCaption()
        WriteConfig()

    End Sub

#End Region

#Region "Web Server"

    ''' <summary>
    ''' Dependent controls follow their options when enabled: TextBox24 follows RadioButton22,
    ''' TextBox23 follows RadioButton25, and Button5 with Label151 need RadioButton24 or
    ''' RadioButton25. The method ends by saving the running state.
    ''' </summary>
    Private Sub EnableDisableWebServerControls(ByVal Enabled As Boolean)

        Label23.Enabled = Enabled
        TextBox8.Enabled = Enabled
        Label111.Enabled = Enabled
        TextBox10.Enabled = Enabled
        Label24.Enabled = Enabled
        TextBox9.Enabled = Enabled
        Label26.Enabled = Enabled
        TextBox11.Enabled = Enabled
        Label27.Enabled = Enabled
        TextBox12.Enabled = Enabled
        Label28.Enabled = Enabled
        TextBox13.Enabled = Enabled
        Label134.Enabled = Enabled
        TextBox22.Enabled = Enabled
        Label29.Enabled = Enabled
        RadioButton20.Enabled = Enabled
        RadioButton21.Enabled = Enabled
        RadioButton22.Enabled = Enabled
        Label136.Enabled = Enabled
        RadioButton23.Enabled = Enabled
        RadioButton24.Enabled = Enabled
        RadioButton25.Enabled = Enabled
        Label137.Enabled = Enabled
        Label135.Enabled = Enabled
        TextBox25.Enabled = Enabled
        Label145.Enabled = Enabled

        If Enabled = False Then
            ' disabled
            TextBox24.Enabled = False
            TextBox23.Enabled = False
            Button5.Enabled = False
            Label151.Enabled = False
        Else
            ' enabled
            TextBox24.Enabled = RadioButton22.Checked
            TextBox23.Enabled = RadioButton25.Checked
            If RadioButton24.Checked = True OrElse RadioButton25.Checked = True Then
                Button5.Enabled = True
                Label151.Enabled = True
            Else
                Button5.Enabled = False
                Label151.Enabled = False
            End If
        End If

        Label33.Enabled = Enabled
        ComboBox7.Enabled = Enabled
        Label34.Enabled = Enabled
        ComboBox8.Enabled = Enabled
        Label35.Enabled = Enabled
        ComboBox9.Enabled = Enabled
        Label36.Enabled = Enabled
        ComboBox10.Enabled = Enabled

        WriteAutoStart()

    End Sub

#End Region

#Region "Serial"

    ''' <summary>
    ''' Inserts a hyphen after each "PRO" and "PSR" in the enum names, so "PRO18" becomes "PRO-18"
    ''' and "PSR500" becomes "PSR-500".
    ''' </summary>
    Private Sub GetScannerTypes()

        Dim RadioTypeNames() As String = System.Enum.GetNames(GetType(Main.RadioType))
        Dim RadioTypeName As String
        For Each RadioTypeName In RadioTypeNames
            ComboBox11.Items.Add(RadioTypeName.Replace("PRO", "PRO-").Replace("PSR", "PSR-"))
        Next

    End Sub

    ''' <summary>
    ''' Removes the "COM" prefix ("COM3" becomes "3"), drops duplicates, sorts with
    ''' MyArrayListComparer and lists "None" first. It then puts back the text that was shown before
    ''' the list was cleared.
    ''' </summary>
    Private Sub GetComPorts()

        Dim ComPorts() As String
        ComPorts = SerialPort.GetPortNames()

        Dim tmpComPorts As New ArrayList
        Dim ComPort As String
        For Each ComPort In ComPorts
            If tmpComPorts.Contains(ComPort.Replace("COM", String.Empty)) = False Then tmpComPorts.Add(ComPort.Replace("COM", String.Empty))
        Next

        tmpComPorts.Sort(New MyArrayListComparer)

        Dim ComboBox12text As String
        Dim Item As String

        ComboBox12text = ComboBox12.Text

        ComboBox12.Items.Clear()
        ComboBox12.Items.Add("None")

        For Each Item In tmpComPorts
            ComboBox12.Items.Add(Item)
        Next
        ComboBox12.Text = ComboBox12text

    End Sub

    ''' <summary>
    ''' Returns the command string for the selected model, with commands ending in carriage returns
    ''' except for the HyperScan sequence. A model with no matching case gets an empty string.
    ''' </summary>
    Private Function Polls() As String

        Dim Result As String
        Dim sPolls As String
        sPolls = String.Empty

        Select Case Main._RadioType

            Case Main.RadioType.BC250D, Main.RadioType.BC296D
                ' CDN - Custom Directory Number
                sPolls = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & "DMF" & vbCr & _
                    "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "TB" & vbCr & "AW" & vbCr & _
                    "CDN" & vbCr & "LCD" & vbCr

            Case Main.RadioType.BC780XLT
                ' CDN - Custom Directory Number
                sPolls = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & _
                    "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "TB" & vbCr & _
                    "CDN" & vbCr & "LCD" & vbCr

            Case Main.RadioType.BC785D, Main.RadioType.BC796D
                ' CDN - Custom Directory Number
                sPolls = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & "DMF" & vbCr & _
                    "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "AR" & vbCr & "TB" & vbCr & "AW" & vbCr & _
                    "CDN" & vbCr & "LCD" & vbCr

            Case Main.RadioType.BCT15, Main.RadioType.BCT15X, Main.RadioType.BR330T, Main.RadioType.BC346XT, _
                Main.RadioType.BC346XTC, Main.RadioType.BCD396T, Main.RadioType.BCD396XT, Main.RadioType.BCD996T, Main.RadioType.BCD996XT

                ' STS - Status
                ' GLG - GPS Lat Long
                sPolls = "STS" & vbCr & "GLG" & vbCr

            Case Main.RadioType.PRO18, Main.RadioType.PRO106, Main.RadioType.PRO107, Main.RadioType.PRO197, Main.RadioType.PSR310, Main.RadioType.PSR410, Main.RadioType.PSR500, Main.RadioType.PSR600
                ' HyperScan polling
                sPolls = Chr(2) & "L" & Chr(3) & "O"

            ' The checksum is appended to the command text, then a carriage return ends the poll.
            Case Main.RadioType.HomePatrol
                ' enable HomePatrol polling
                sPolls = GetCheckSum("RMT" & vbTab & "STATUS" & vbTab) & vbCr

            Case Main.RadioType.BCD436HP, Main.RadioType.BCD536HP

                ' STS - Status
                ' GLG - GPS Lat Long
                sPolls = "STS" & vbCr & "GLG" & vbCr

            Case Main.RadioType.BCT8, Main.RadioType.BC898T, Main.RadioType.PRO2052

                sPolls = "IDN" & vbCr & "QUF" & vbCr & "WI" & vbCr & "MD" & vbCr & "SQ" & vbCr & "TB" & vbCr

        End Select

        Result = sPolls

        Return Result

    End Function

    ''' <summary>
    ''' Adds up the character codes of the command, keeps the sum to 16 bits, and appends the sum as
    ''' decimal text: "AB" gives 65 + 66 = 131, so "AB131".
    ''' </summary>
    Private Function GetCheckSum(ByVal Command As String) As String

        Dim iCheckSum As Integer
        Dim i As Integer

        ' calculate the checksum
        For i = 0 To (Command.Length - 1)
            iCheckSum += Asc(Command.Chars(i))
            ' Masking after each addition wraps the sum, so 65530 + 10 = 65540 becomes 4.
            iCheckSum = iCheckSum And 65535
        Next

        Dim Result As String
        Result = Command & iCheckSum

        Return Result

    End Function

#End Region

End Class
