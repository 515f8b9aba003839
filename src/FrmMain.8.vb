Option Compare Text

Imports System.Threading
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Management
Imports System.Web
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Sockets.Socket
Imports System.Net.Security
Imports System.Drawing.Drawing2D
Imports System.Timers

Partial Public Class FrmMain
    Inherits BaseForm

#Region "Timers"
    Private Sub TimerGeneralEvent(source As Object, e As ElapsedEventArgs)
        ' Bails out while the program is closing, so no control or shared object is touched during
        ' shutdown.
        If ProgramClosing = True Then Exit Sub

        ' Stays True until the first 10th tick has run the start-up block below. Graph sampling
        ' waits for it, so PerformanceDataInitial has recorded the baselines first.
        Static pDoTimerGeneral0 As Boolean = True

        ' Counts ticks for the life of the form, since Static locals keep their values between
        ' events. Every schedule below is a Mod of this count: metadata on every tick, graphs on
        ' every 2nd, status and alerts on every 10th, and version and certificate checks on every
        ' 864000th (86,400 × 10, which the once-a-day label ties to a 100 ms tick).
        Static pCount As Long
        pCount += 1

        'Get Meta Data
        GetMetaData()

        ' Samples only on even ticks, and only when the graphs form exists, is visible and the
        ' start-up block has already run.
        If pCount Mod 2 = 0 Then
            If Not FrmGraphs1 Is Nothing Then
                If FrmGraphs1.Visible = True Then
                    If pDoTimerGeneral0 = False Then
                        PerformanceData()
                    End If
                End If
            End If
        End If

        If pCount Mod (10) = 0 Then ' 10 Check

            ' Runs once, on the first 10th tick: it records the baselines, starts
            ' PSS.StartedServers on its own thread with an empty string argument, can start a
            ' version check and can open the graphs form.
            If pDoTimerGeneral0 = True Then
                pDoTimerGeneral0 = False
                PerformanceDataInitial()

                'Started ProScan Servers
                Dim pThread1 As New Thread(AddressOf PSS.StartedServers)
                pThread1.Start(String.Empty)

                'Get Current Version
                If CheckBox14.Checked = True Then
                    ' The guard stops a second version-check thread from starting while one is
                    ' still counted as running. The daily check below uses the same guard.
                    If ThreadRunning_GetCurrentVersion = 0 Then
                        Dim pThread As New Thread(AddressOf GetCurrentVersion)
                        pThread.Start()
                    End If
                End If

                'Performance Data
                If Test_CheckBox2.Checked = True Then
                    ' Once FrmGraphs1 is created and visible here, the even-tick branch above
                    ' starts sampling on its next pass.
                    Main.FrmGraphs1 = New FrmGraphs
                    Main.FrmGraphs1.Show()
                    Application.DoEvents()
                End If

            End If

            'Flash Screen
            Flash = Not Flash

            'Streaming AudID
            If WaveInIDSC = "URL" OrElse WaveInIDWS = "URL" Then
                ' The colours are first reset to normal and turn red only on ticks where Flash is
                ' True. While the TCP or UDP audio link is down, the buttons therefore alternate
                ' between red and normal every 10 ticks.
                If IsDarkMode = False Then
                    Button28.ForeColor = SystemColors.ControlText
                    Button29.ForeColor = SystemColors.ControlText
                Else
                    Button28.ForeColor = DMColors.Text
                    Button29.ForeColor = DMColors.Text
                End If
                If URLAudioTCPConnected = False OrElse URLAudioUDPConnected = False Then
                    If Flash = True Then
                        If IsDarkMode = False Then
                            Button28.ForeColor = Color.Red
                            Button29.ForeColor = Color.Red
                        Else
                            Button28.ForeColor = DMColors.RedBright
                            Button29.ForeColor = DMColors.RedBright
                        End If
                    End If
                End If

                'Check Audio Is Being Received
                If URLAudioSW Is Nothing Then
                    ' The stopwatch exists only while a source is set to URL and is discarded in
                    ' the Else branch below. Each return to URL therefore starts timing from zero.
                    URLAudioSW = New Stopwatch
                    URLAudioSW.Reset()
                    URLAudioSW.Start()
                End If
                If Not URLAudioSW Is Nothing Then
                    ' Elapsed time is treated as the length of the current audio gap, with
                    ' thresholds at 0.1, 1 and 30 seconds. pMsg captures the time the gap was
                    ' first seen past 100 ms and keeps it until the gap ends, so the restart
                    ' dialog can show when the loss began.
                    Static pMsg As String = String.Empty
                    If URLAudioSW.Elapsed.TotalSeconds >= 0.1 Then
                        Test.DebugPrint("Loss of LAN Audio > 100 ms    " & TimeSpan.FromSeconds(URLAudioSW.Elapsed.TotalSeconds).ToString("d\:hh\:mm\:ss\.f"))
                        If pMsg = String.Empty Then pMsg = GetCurrentDateTime(2)
                    Else
                        pMsg = String.Empty
                    End If

                    'LOS >= 1 sec.
                    Static pLOS_FLAG As Boolean

                    'LOS >= 1 sec.
                    If URLAudioSW.Elapsed.TotalSeconds >= 1 Then
                        'Alert
                        If pLOS_FLAG = False Then
                            ' pLOS_FLAG makes the clearing edge-triggered. Controls are cleared
                            ' once when the gap first reaches 1 s, and again only after the gap
                            ' has dropped below 1 s and come back.
                            pLOS_FLAG = True
                            ClearControlsSC()
                            ClearControlsWS()
                        End If

                        'Logging
                        If URLAudio1secFlag = False Then
                            ' URLAudio1secFlag is only ever set in this method, never cleared, so
                            ' this log entry is written once per reset of the flag.
                            Test.DebugPrint("LOS >= 1 sec.")
                            WriteStatusGrids_Logging_Common("EA", "LOA >= 1 sec.")
                        End If
                        URLAudio1secFlag = True
                    Else
                        pLOS_FLAG = False
                    End If

                    'LOS >= 30 sec.
                    If URLAudioSW.Elapsed.TotalSeconds >= 30 Then
                        'Logging
                        If URLAudio30secFlag = False Then
                            ' Uses the same one-shot logging as the 1 s case, here with
                            ' URLAudio30secFlag.
                            Test.DebugPrint("LOS >= 30 sec.")
                            WriteStatusGrids_Logging_Common("EA", "LOA >= 30 sec.")
                        End If
                        URLAudio30secFlag = True

                        'Alert
                        If URLAudioLossShowFrmRestartScanner = True Then
                            ' Formats as days:hours:minutes:seconds; for example, 95.4 s gives
                            ' 0:00:01:35.
                            Dim pStopWatch As String = TimeSpan.FromSeconds(URLAudioSW.Elapsed.TotalSeconds).ToString("d\:hh\:mm\:ss")
                            If FrmRestartScanner1 Is Nothing Then
                                ' The dialog is built once and centred on the main form. For
                                ' example, a main Left of 100 and Width of 800 with a dialog Width
                                ' of 300 give Left 100 + 400 − 150 = 350. Later ticks only refresh
                                ' the elapsed label.
                                FrmRestartScanner1 = New FrmRestartScanner
                                'Position FrmRestartScanner1
                                FrmRestartScanner1.Left = Me.Left + CInt(Me.Width / 2) - CInt(FrmRestartScanner1.Width / 2)
                                FrmRestartScanner1.Top = Me.Top + CInt(Me.Height / 2) - CInt(FrmRestartScanner1.Height / 2)
                                FrmRestartScanner1.Label3.Text = pMsg
                                FrmRestartScanner1.Label5.Text = pStopWatch
                                FrmRestartScanner1.Show(Me)
                            Else
                                'Update StopWatch
                                FrmRestartScanner1.Label5.Text = pStopWatch
                            End If
                        Else
                            'Hide FrmRestartScanner1
                            If Not FrmRestartScanner1 Is Nothing Then
                                ' Closing, disposing and clearing the reference together means the
                                ' next 30 s episode builds a new dialog rather than touching a
                                ' disposed one.
                                FrmRestartScanner1.Close()
                                FrmRestartScanner1.Dispose()
                                FrmRestartScanner1 = Nothing
                            End If
                        End If
                    Else
                        'Hide FrmRestartScanner1
                        If Not FrmRestartScanner1 Is Nothing Then
                            FrmRestartScanner1.Close()
                            FrmRestartScanner1.Dispose()
                            FrmRestartScanner1 = Nothing
                        End If
                    End If

                Else
                    'Hide FrmRestartScanner1
                    If Not FrmRestartScanner1 Is Nothing Then
                        FrmRestartScanner1.Close()
                        FrmRestartScanner1.Dispose()
                        FrmRestartScanner1 = Nothing
                    End If
                End If

            Else
                'Remove SW Object
                If Not URLAudioSW Is Nothing Then
                    ' Dropping the stopwatch when no source uses URL means switching back to URL
                    ' begins a fresh timing.
                    URLAudioSW = Nothing
                End If

                'Hide FrmRestartScanner1
                If Not FrmRestartScanner1 Is Nothing Then
                    FrmRestartScanner1.Close()
                    FrmRestartScanner1.Dispose()
                    FrmRestartScanner1 = Nothing
                End If
            End If

            'Streaming Data
            If RadioButton1.Checked = True Then
                ' Applies the same blink scheme to Button26 when data streams over URL and the UDP
                ' data link is down.
                If ComboBox12.Text = "URL" Then
                    If IsDarkMode = False Then
                        Button26.ForeColor = SystemColors.ControlText
                    Else
                        Button26.ForeColor = DMColors.Text
                    End If
                    If URLDataUDPConnected = False Then
                        If Flash = True Then
                            If IsDarkMode = False Then
                                Button26.ForeColor = Color.Red
                            Else
                                Button26.ForeColor = DMColors.RedBright
                            End If
                        End If
                    End If
                End If
            End If

            '#### Source Client Status ####
            If Not SourceClient1 Is Nothing Then 'Bytes TX/RX And Duration
                ' Shown only while the matching client or server object exists. The byte counts
                ' get thousands separators, so 1234567 shows as 1,234,567.
                Label61.Text = BytesTXSC.ToString("#,##0")
                Label63.Text = BytesRXSC.ToString("#,##0")
                Label65.Text = FormatDuration(StartTimeSC)
            End If

            If Not WebServer1 Is Nothing Then
                Label83.Text = BytesTXWS.ToString("#,##0")
                Label81.Text = BytesRXWS.ToString("#,##0")
                Label78.Text = FormatDuration(StartTimeWS)
            End If

            'Counters
            '========
            WatchDog1()
            WatchDog3()

        End If

        'Once A Day
        If pCount Mod (864000) = 0 Then
            'What Version?
            If CheckBox14.Checked = True Then
                ' The daily version check, with the same running-thread guard as at start-up.
                If ThreadRunning_GetCurrentVersion = 0 Then
                    Dim pThread As New Thread(AddressOf GetCurrentVersion)
                    pThread.Start()
                End If
            End If

            'SSL Cert Details
            Certificates.GetCertDetails()

            'Certificate AutoReNewal Check
            If DmCheckBox1.Checked = True Then
                ' Certificate details are refreshed every day whatever the setting, but renewal
                ' runs only while DmCheckBox1 is ticked.
                Certificates.AutoRenewal(False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Second timer handler, whose only job is to save settings through WriteConfig; it is skipped
    ''' while closing.
    ''' </summary>
    Private Sub TimerGeneralEvent1(source As Object, e As ElapsedEventArgs)
        If ProgramClosing = True Then Exit Sub

        WriteConfig()
    End Sub

#Region "Performance Code"
    Private Sub PerformanceDataInitial()
        ' On Error Resume Next lets each reading fail on its own. A failed reading leaves its
        ' baseline at 0, which PerformanceData then fills from its first sample.
        On Error Resume Next
        Dim pP As Process = Process.GetCurrentProcess

        Start_GC_GetTotalMemory = GC.GetTotalMemory(False)
        Start_VirtualMemorySize64 = pP.VirtualMemorySize64
        Start_WorkingSet64 = pP.WorkingSet64
        Start_PrivateMemorySize64 = pP.PrivateMemorySize64
        Start_HandleCount = pP.HandleCount
        ' GetGuiResources with flag 0 counts the process's GDI objects; with flag 1 it counts USER
        ' objects.
        Start_GDI_Objects = Native.GetGuiResources(pP.Handle, 0)
        Start_User_Objects = Native.GetGuiResources(pP.Handle, 1)
        Start_Threads = pP.Threads.Count
    End Sub

    ''' <summary>
    ''' Takes the process's memory, handle, GDI, USER, thread and CPU figures and pushes them to the
    ''' nine graphs on FrmGraphs1. Each graph shows the baseline in Text2, a current or averaged
    ''' figure in Text3, and a Value offset so that the baseline reads 0.
    ''' </summary>
    Private Sub PerformanceData()
        On Error Resume Next

        ' Static, so the rolling window survives between calls. Each entry holds GC memory,
        ' virtual, working set, private and CPU, in that order.
        Static pPerformanceDataTimer As New List(Of Long())

        Dim pP As Process = Process.GetCurrentProcess
        Dim pC As Long = GC.GetTotalMemory(False) 'False To Prevent A Collection From Occuring
        Dim pV As Long = pP.VirtualMemorySize64
        Dim pW As Long = pP.WorkingSet64
        Dim pP1 As Long = pP.PrivateMemorySize64
        Dim pH As Long = pP.HandleCount
        Dim pG As Long = Native.GetGuiResources(pP.Handle, 0)
        Dim pU As Long = Native.GetGuiResources(pP.Handle, 1)
        Dim pT As Long = pP.Threads.Count
        Dim pCPU As Long = GetCpuPercentage(pP)

        ' A Long compared with Nothing is compared with 0, so any baseline still at 0 is taken
        ' from this sample.
        If Start_GC_GetTotalMemory = Nothing Then Start_GC_GetTotalMemory = pC
        If Start_VirtualMemorySize64 = Nothing Then Start_VirtualMemorySize64 = pV
        If Start_WorkingSet64 = Nothing Then Start_WorkingSet64 = pW
        If Start_PrivateMemorySize64 = Nothing Then Start_PrivateMemorySize64 = pP1
        If Start_HandleCount = Nothing Then Start_HandleCount = pH
        If Start_GDI_Objects = Nothing Then Start_GDI_Objects = pG
        If Start_User_Objects = Nothing Then Start_User_Objects = pU
        If Start_Threads = Nothing Then Start_Threads = pT

        'Average Values
        pPerformanceDataTimer.Add({pC, pV, pW, pP1, pCPU})

        'Last 10 Values Only
        If pPerformanceDataTimer.Count > 10 Then pPerformanceDataTimer.RemoveAt(0)

        ' Only the five figures in the window are averaged, over at most the last 10 samples.
        ' Handle, GDI, USER and thread counts are shown as the current reading. A sample was just
        ' added, so Count is at least 1 when dividing.
        Dim pSumC As Long = Nothing
        Dim pSumV As Long = Nothing
        Dim pSumW As Long = Nothing
        Dim pSumP As Long = Nothing
        Dim pSumCPU As Long = Nothing
        For Each pValue As Long() In pPerformanceDataTimer
            pSumC += pValue(0)
            pSumV += pValue(1)
            pSumW += pValue(2)
            pSumP += pValue(3)
            pSumCPU += pValue(4)
        Next

        ' "/" yields a Double that is rounded back into the Long using banker's rounding. For
        ' example, a sum of 1,000,005 over 2 samples gives 500,002.5, stored as 500,002.
        pSumC = pSumC / pPerformanceDataTimer.Count
        pSumV = pSumV / pPerformanceDataTimer.Count
        pSumW = pSumW / pPerformanceDataTimer.Count
        pSumP = pSumP / pPerformanceDataTimer.Count
        pSumCPU = pSumCPU / pPerformanceDataTimer.Count

        FrmGraphs1.Graph1.Text2 = Start_GC_GetTotalMemory.ToString("#,###,###,###")
        FrmGraphs1.Graph1.Text3 = pSumC.ToString("#,###,###,###")

        ' Each Value is current ÷ baseline × scale − scale. With a scale of 1 here, the GC graph
        ' moves only in whole steps: a ratio of 1.4 reads 0 and a ratio of 1.6 reads 1.
        If Start_GC_GetTotalMemory > 0 Then FrmGraphs1.Graph1.Value = CInt(pC / Start_GC_GetTotalMemory * 1.0) - 1

        FrmGraphs1.Graph2.Text2 = Start_VirtualMemorySize64.ToString("#,###,###,###")
        FrmGraphs1.Graph2.Text3 = pSumV.ToString("#,###,###,###")

        ' Scale of 50: virtual memory 10% above baseline gives 1.1 × 50 − 50 = 5.
        If Start_VirtualMemorySize64 > 0 Then FrmGraphs1.Graph2.Value = CInt(pV / Start_VirtualMemorySize64 * 50.0) - 50

        FrmGraphs1.Graph3.Text2 = Start_WorkingSet64.ToString("#,###,###,###")
        FrmGraphs1.Graph3.Text3 = pSumW.ToString("#,###,###,###")

        ' Scale of 20: a working set at 1.5 times baseline gives 30 − 20 = 10.
        If Start_WorkingSet64 > 0 Then FrmGraphs1.Graph3.Value = CInt(pW / Start_WorkingSet64 * 20.0) - 20

        FrmGraphs1.Graph4.Text2 = Start_PrivateMemorySize64.ToString("#,###,###,###")
        FrmGraphs1.Graph4.Text3 = pSumP.ToString("#,###,###,###")

        If Start_PrivateMemorySize64 > 0 Then FrmGraphs1.Graph4.Value = CInt(pP1 / Start_PrivateMemorySize64 * 20.0) - 20

        FrmGraphs1.Graph5.Text2 = Start_HandleCount.ToString
        FrmGraphs1.Graph5.Text3 = pH.ToString

        ' The count graphs use a scale of 40: 500 handles against a baseline of 400 gives 1.25 ×
        ' 40 − 40 = 10.
        If Start_HandleCount > 0 Then FrmGraphs1.Graph5.Value = CInt(pH / Start_HandleCount * 40.0) - 40

        FrmGraphs1.Graph6.Text2 = Start_GDI_Objects.ToString
        FrmGraphs1.Graph6.Text3 = pG.ToString

        If Start_GDI_Objects > 0 Then FrmGraphs1.Graph6.Value = CInt(pG / Start_GDI_Objects * 40.0) - 40

        FrmGraphs1.Graph7.Text2 = Start_User_Objects.ToString
        FrmGraphs1.Graph7.Text3 = pU.ToString

        If Start_User_Objects > 0 Then FrmGraphs1.Graph7.Value = CInt(pU / Start_User_Objects * 40.0) - 40

        FrmGraphs1.Graph8.Text2 = Start_Threads.ToString
        FrmGraphs1.Graph8.Text3 = pT.ToString

        If Start_Threads > 0 Then FrmGraphs1.Graph8.Value = CInt(pT / Start_Threads * 40.0) - 40

        ' The CPU graph has no baseline. Text3 shows the window average with two digits (7 shows
        ' as 07%), while Value takes the latest reading.
        FrmGraphs1.Graph9.Text3 = pSumCPU.ToString("00") & "%"
        FrmGraphs1.Graph9.Value = pCPU

        pP.Dispose()
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Restarts StopWatch1 and starts the serial poll timer. The poll handler calls this again at
    ''' its end, so each poll schedules the next one.
    ''' </summary>
    Public Sub TimerPollStart()
        StopWatch1.Reset()
        StopWatch1.Start()
        TimerPollSerial.Start()
    End Sub

    ''' <summary>
    ''' Polls the scanner only when metadata comes from source 1 over an open serial port. The early
    ''' exits return without calling TimerPollStart, while the not-finished-loading path still falls
    ''' through and calls it.
    ''' </summary>
    Private Sub TimerPollSerialEvent(source As Object, e As ElapsedEventArgs)
        If ProgramClosing = True Then Exit Sub

        'Only For Scanners On Serial Ports
        If Not MetaDataSource = 1 Then Exit Sub

        'Ensure SerialPort1 Exists And Is Open
        If SerialPort1 Is Nothing Then Exit Sub
        If Not SerialPort1.IsOpen = True Then Exit Sub

        'Don't Poll If Stream Switching
        If ProgramFinishedLoading = True Then
            'Receive Data Returned From Poll Commands
            Dim pReceiveData As String = SerialPortSendReceive.SerialPortSendReceivePoll(Polls())
            ' An empty reply is not passed on, so UpdateGUI only receives returned data.
            If Not pReceiveData = String.Empty Then UpdateGUI(1, pReceiveData)
        End If

        TimerPollStart()
    End Sub

#Region "Form Buttons CL Sys Tray"
    ''' <summary>
    ''' Button2's caption holds the state. Connect validates the form and creates the SourceClient,
    ''' Cancel abandons a connection in progress, and Disconnect tears one down. Option Compare Text
    ''' makes these caption tests case-insensitive.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Button2.Text = "Connect" Then

            Dim pID As String = String.Empty
            ' For Broadcastify, the sample rate is fixed at 22050 and the bitrate list is cut to
            ' one entry: 32 for stereo, 16 for mono. This runs before validation, so those values
            ' change even if validation then fails. Broadcastify keeps an empty ID; other types
            ' get TextBox6 followed by the version after "RF" in brackets.
            If ComboBox1.Text = "Broadcastify" Then
                SampleRateSC = 22050
                ComboBox6.Items.Clear()
                If ChannelsSC = "Stereo" Then
                    ComboBox6.Items.AddRange(New String() {"32"})
                    mp3BitRateSC = 32
                Else
                    ComboBox6.Items.AddRange(New String() {"16"})
                    mp3BitRateSC = 16
                End If

                ComboBox5.Text = SampleRateSC
                ComboBox6.Text = mp3BitRateSC
            Else
                pID = TextBox6.Text & " (RF " & VersionNumber & ")"
            End If

            If WaveInSC Is Nothing Then
                Message(Me, "Source Client" & vbCr & vbCr & "Set The Input Sound Device To A Valid Input", 0)
                Exit Sub
            End If

            If ComboBox1.Text = String.Empty Then
                Message(Me, "Source Client" & vbCr & vbCr & "Server Type Must Be Selected", 0)
                ComboBox1.Focus()
                Exit Sub
            ElseIf TextBox1.Text.Trim = String.Empty Then
                Message(Me, "Source Client" & vbCr & vbCr & "Server IP Address or Name Must Contain A Value", 0)
                TextBox1.Focus()
                Exit Sub
            ElseIf Not IsNumericStr(TextBox2.Text) OrElse (IsNumericStr(TextBox2.Text) AndAlso (CInt(TextBox2.Text) <= 0 OrElse CInt(TextBox2.Text) >= 65536)) Then
                Message(Me, "Source Client" & vbCr & vbCr & "Server Port Must Be A Number Between 1 And 65535", 0)
                TextBox2.Focus()
                Exit Sub
            ElseIf TextBox4.Text.Trim = String.Empty Then
                Message(Me, "Source Client" & vbCr & vbCr & "Password Must Contain A Value", 0)
                TextBox4.Focus()
                Exit Sub
            Else

                'Mount
                Dim pMount As String = String.Empty
                ' For index 0 or 1, the mount is trimmed and given a leading slash: "live" becomes
                ' "/live", and an empty box becomes "/" and then "/stream". Index 2 uses the
                ' optional numeric stream ID as the mount, and any other index leaves the mount
                ' empty. This Select keys off the index, while the Broadcastify settings above key
                ' off the text.
                Select Case ComboBox1.SelectedIndex
                    Case 0, 1
                        TextBox3.Text = TextBox3.Text.Trim
                        If TextBox3.Text.StartsWith("/") = False Then TextBox3.Text = "/" & TextBox3.Text
                        If TextBox3.Text = "/" Then TextBox3.Text = "/stream"
                        pMount = TextBox3.Text
                    Case 2 'Broadcastify
                        TextBox23.Text = TextBox23.Text.Trim 'Stream ID
                        If TextBox23.Text <> String.Empty AndAlso IsNumericStr(TextBox23.Text) = False Then
                            Message(Me, "Source Client" & vbCr & vbCr & "If Using Stream ID Then Must Contain A Numeric Value", 0)
                            TextBox23.Focus()
                            Exit Sub
                        End If
                        If TextBox5.Text.Trim = String.Empty Then
                            Message(Me, "Source Client" & vbCr & vbCr & "Stream Name Must Contain A Value", 0)
                            TextBox5.Focus()
                            Exit Sub
                        End If
                        pMount = TextBox23.Text
                End Select

                ' Controls are locked and the caption becomes Cancel before the client is built.
                ' DoEvents lets the wait cursor and the new caption paint first.
                EnableDisableSourceClientControls(0)

                Me.Cursor = Cursors.WaitCursor
                Button2.Text = "Cancel"
                Button2.Focus()
                Application.DoEvents()

                ' A non-Nothing SourceClient1 is what the status caption and the byte counters on
                ' the timer test for.
                SourceClient1 = New SourceClient(ComboBox1.Text, TextBox1.Text, TextBox5.Text, pID, ComboBox2.Text, TextBox7.Text, TextBox2.Text, TextBox4.Text, pMount, Label22.Text, MetadataInband, mp3BitRateSC, ChannelsSC, SampleRateSC, CombineBytesSC)
            End If
        ElseIf Button2.Text = "Cancel" Then
            UpdateGUI(51, {"SC", "Source Client Canceled"})
            SourceClientDisconnect()
        ElseIf Button2.Text = "Disconnect" Then
            ' A Nothing sender marks a call from code, as GetAutoStart makes, and skips the
            ' confirmation even when CheckBox11 asks for it.
            If Not sender Is Nothing AndAlso CheckBox11.Checked = True Then
                If MyMessageBox.Show(Me, "Disconnect Source Client" & vbCr & vbCr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            End If

            SourceClientDisconnect()
        End If
    End Sub

    ''' <summary>
    ''' Moves the button to its connected state, refreshes the caption and restores the cursor.
    ''' </summary>
    Private Sub SourceClientConnect()
        Button2.Text = "Disconnect"
        Button2.Focus()
        GetServerClientStatus()
        Me.Cursor = Cursors.Arrow
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Restores the form and counters first, then disposes the client and clears SourceClient1.
    ''' </summary>
    Private Sub SourceClientDisconnect()
        Button2.Text = "Connect"

        EnableDisableSourceClientControls(1)

        GetServerClientStatus()
        Label18.Text = "0" 'Listeners
        Me.Cursor = Cursors.Arrow
        Application.DoEvents()

        If Not SourceClient1 Is Nothing Then
            SourceClient1.Dispose()
            SourceClient1 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Callers pass 0 or 1, which convert to False or True. On enable, the ComboBox4 pair stays off
    ''' while ComboBox3 is URL. The sample-rate and bitrate pairs stay off for Broadcastify because
    ''' Button2_Click fixes those values.
    ''' </summary>
    Private Sub EnableDisableSourceClientControls(Enabled As Boolean)
        Button1.Enabled = Enabled
        Label1.Enabled = Enabled
        ComboBox1.Enabled = Enabled
        Label2.Enabled = Enabled
        TextBox1.Enabled = Enabled
        Label3.Enabled = Enabled
        TextBox2.Enabled = Enabled
        Label95.Enabled = Enabled
        Label58.Enabled = Enabled
        Label4.Enabled = Enabled
        TextBox3.Enabled = Enabled
        TextBox23.Enabled = Enabled
        Label5.Enabled = Enabled
        TextBox4.Enabled = Enabled
        Label6.Enabled = Enabled
        TextBox5.Enabled = Enabled
        Label7.Enabled = Enabled
        TextBox6.Enabled = Enabled
        Label8.Enabled = Enabled
        ComboBox2.Enabled = Enabled
        Label9.Enabled = Enabled
        TextBox7.Enabled = Enabled
        Label12.Enabled = Enabled
        ComboBox3.Enabled = Enabled
        If Enabled = 0 Then
            'Disable
            Label13.Enabled = 0
            ComboBox4.Enabled = 0
            Label14.Enabled = 0
            ComboBox5.Enabled = 0
            Label15.Enabled = 0
            ComboBox6.Enabled = 0
        Else
            'Enable
            If ComboBox3.Text = "URL" Then
                'Disable
                Label13.Enabled = 0
                ComboBox4.Enabled = 0
            Else
                Label13.Enabled = 1
                ComboBox4.Enabled = 1
            End If
            If ComboBox1.Text = "Broadcastify" Then
                Label14.Enabled = 0
                ComboBox5.Enabled = 0
                Label15.Enabled = 0
                ComboBox6.Enabled = 0
            Else
                Label14.Enabled = 1
                ComboBox5.Enabled = 1
                Label15.Enabled = 1
                ComboBox6.Enabled = 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' With CheckBox35 and either auto-start box ticked, waits on a splash screen for an internet
    ''' connection for up to 300 one-second passes, about five minutes. It then starts the source
    ''' client and/or the web server through their button handlers with a Nothing sender. The wait
    ''' ends early on connection or cancel, and the starts happen either way.
    ''' </summary>
    Private Sub GetAutoStart()
        If CheckBox35.Checked = True Then
            If CheckBox13.Checked = True OrElse CheckBox5.Checked = True Then 'SC AutoStart Or WS AutoStart
                Dim pFrmSplash As New FrmSplash
                ' Label5 stays visible: the loop below shows the waiting text in it.
                pFrmSplash.Label4.Visible = False
                pFrmSplash.Button1.Visible = False
                pFrmSplash.Button2.Visible = False
                pFrmSplash.Button3.Visible = False
                pFrmSplash.StartPosition = FormStartPosition.CenterScreen
                pFrmSplash.ShowInTaskbar = True

                pFrmSplash.Show(Me)
                Application.DoEvents()

                'Wait For Internet Connection
                For I = 1 To (5 * 60) '5 Minutes
                    If IsInternetConnection() = True Then
                        Exit For
                    Else
                        If pFrmSplash.Button4.Visible = False Then
                            pFrmSplash.Button4.Visible = True
                        End If
                        If pFrmSplash.CancelCheckInternet = True Then
                            Exit For
                        Else
                            ' I Mod 4 cycles from 0 to 3 dots, so the label animates once per
                            ' pass.
                            Select Case I Mod 4
                                Case 0
                                    pFrmSplash.Label5.Text = "Waiting Internet Connection"
                                Case 1
                                    pFrmSplash.Label5.Text = "Waiting Internet Connection" & "  " & "."
                                Case 2
                                    pFrmSplash.Label5.Text = "Waiting Internet Connection" & "  " & "." & "  " & "."
                                Case 3
                                    pFrmSplash.Label5.Text = "Waiting Internet Connection" & "  " & "." & "  " & "." & "  " & "."
                            End Select
                        End If
                    End If
                    ' Sleep blocks the UI thread. DoEvents before it keeps the splash painted and
                    ' its cancel button clickable between passes.
                    Application.DoEvents()
                    Thread.Sleep(1000)
                Next I
                pFrmSplash.Dispose()
                pFrmSplash = Nothing
            End If
        End If

        'Start ScannerCommand Connection
        If CheckBox13.Checked = True Then
            Button2_Click(Nothing, Nothing)
        End If

        'Start Web-Server
        If CheckBox5.Checked = True Then
            Button6_Click(Nothing, Nothing)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds the state text from which objects exist. Both give "Source Client - WS Server", only
    ''' the web server gives "WS Server", and neither gives an empty string. Trim strips spaces and
    ''' dashes from both ends, which removes the trailing " - ".
    ''' </summary>
    Private Sub GetServerClientStatus()
        If ProgramClosing = True Then Exit Sub

        Dim pTemp As String = String.Empty
        If Not SourceClient1 Is Nothing Then pTemp &= "Source Client" & " - "
        If Not WebServer1 Is Nothing Then pTemp &= "WS Server" & " - "

        InfoSCState = pTemp.Trim(CType(" -", Char()))
        DisplayCustomCaption()
    End Sub

#Region "Web Server"
    ''' <summary>
    ''' Follows the same scheme as the source client: the ComboBox8 pair stays off while ComboBox7
    ''' is URL. It ends by refreshing the caption, so every toggle updates the status.
    ''' </summary>
    Private Sub EnableDisableWebServerControls(Enabled As Boolean)
        Label23.Enabled = Enabled
        TextBox8.Enabled = Enabled
        Label111.Enabled = Enabled
        TextBox10.Enabled = Enabled
        Label176.Enabled = Enabled
        TextBox9.Enabled = Enabled
        Label26.Enabled = Enabled
        TextBox11.Enabled = Enabled
        Label27.Enabled = Enabled : TextBox12.Enabled = Enabled
        Label28.Enabled = Enabled : TextBox13.Enabled = Enabled
        Label134.Enabled = Enabled : TextBox22.Enabled = Enabled
        Label125.Enabled = Enabled
        TextBox25.Enabled = Enabled
        Label29.Enabled = Enabled
        Label16.Enabled = Enabled : TextBox14.Enabled = Enabled
        CheckBox21.Enabled = Enabled
        Label117.Enabled = Enabled
        Label116.Enabled = Enabled : TextBox21.Enabled = Enabled
        Label42.Enabled = Enabled
        Label94.Enabled = Enabled : TextBox20.Enabled = Enabled
        Button5.Enabled = Enabled
        Label112.Enabled = Enabled
        Label33.Enabled = Enabled : ComboBox7.Enabled = Enabled
        Button46.Enabled = Enabled
        If Enabled = 0 Then
            'Disable
            Label34.Enabled = 0 : ComboBox8.Enabled = 0
        Else
            'Enable
            If ComboBox7.Text = "URL" Then
                'Disable
                Label34.Enabled = 0 : ComboBox8.Enabled = 0
            Else
                Label34.Enabled = 1 : ComboBox8.Enabled = 1
            End If
        End If
        Label35.Enabled = Enabled : ComboBox9.Enabled = Enabled
        Label36.Enabled = Enabled : ComboBox10.Enabled = Enabled
        GetServerClientStatus()
    End Sub
#End Region

    ''' <summary>
    ''' Fills ComboBox11 from the RadioType names, showing HomePatrol1 and HomePatrol2 with a
    ''' hyphen, sorted, with "None" moved to the top wherever it sorted. Remove matches only the
    ''' exact name "None".
    ''' </summary>
    Private Sub GetScannerTypes()
        Dim pSL As New List(Of String)
        For Each pName As String In [Enum].GetNames(GetType(Main.RadioType))
            pSL.Add(pName.Replace("HomePatrol1", "HomePatrol-1").Replace("HomePatrol2", "HomePatrol-2"))
        Next
        pSL.Sort()
        pSL.Remove("None") : pSL.Insert(0, "None")
        ComboBox11.Items.AddRange(pSL.ToArray)
    End Sub

End Class
