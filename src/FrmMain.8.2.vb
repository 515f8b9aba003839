Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.Net.Sockets
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO
Imports Microsoft.Win32

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub GetMetaData()
        ' ************************************************************************************************
        ' * This function is called about every second (timer 1) to retrieve 
        ' * the meta data for the web browser and Meta data DLL re-broadcast
        ' ************************************************************************************************
        Static sScannerTitle As String
        Static sLastMetaData As String
        ' Any error skips every step after it. The API text and stream fields then keep last
        ' second's values, and the delay queue gets no entry.
        Try

            ' Get the Meta data from the sourc selected
            ' ***********************************************************************************************
            Dim ReturnValue As String
            ReturnValue = String.Empty
            Select Case Main.MetaDataSource
                Case 1
                    ' Source radio
                    If Main.ScannerData1.Activity Then
                        ' For now this always shows the primary scanner
                        ReturnValue = Main.MetadataCustomFormat.Replace("%FT", GetFreqTGID).Replace("%TG", Main.ScannerData1.TalkGroup).Replace("%L2", Main.ScannerData1.SystemName).Replace("%L1", Main.ScannerData1.ChannelName).Replace("%S", Main.ScannerData1.SystemName).Replace("%G", Main.ScannerData1.GroupName).Replace("%C", Main.ScannerData1.ChannelName).Replace("%F", Main.ScannerData1.Frequency).Replace("%T", Main.ScannerData1.Tone).Replace("%U", Main.ScannerData1.UID)
                        ' Remembered only while there is activity, so the idle branch below can
                        ' keep showing the last channel.
                        sLastMetaData = ReturnValue
                    Else
                        If Main.MetaDataShowScanningTag Then
                            ReturnValue = Main.MetaDataScanningTag
                        Else
                            ReturnValue = sLastMetaData
                        End If
                    End If
                    ' Lockout overrides both the activity text and the scanning tag.
                    If Main.BroadcastLockout Then
                        ReturnValue = "Broadcast Lockout"
                    End If
                Case 2
                    ' Get Window Title
                    Dim ProcessHandle = New IntPtr(Main.MetaDataProcessId)
                    ReturnValue = GetWindowTitle(ProcessHandle)
                Case 3
                    ' File
                    If System.IO.File.Exists(Main.MetaDataFile) Then
                        ReturnValue = System.IO.File.ReadAllText(Main.MetaDataFile)
                    End If
                Case Else
                    ' Disabled
                    ReturnValue = String.Empty
            End Select
            ' GetWindowTitle, and sLastMetaData before the first activity, can give Nothing. The
            ' Replace call below would fail on Nothing.
            If ReturnValue Is Nothing Then
                ReturnValue = String.Empty
            End If
            ' Get rid of the Unneeded line feeds in the metadata and limit to 100 characters
            ReturnValue = Mid(ReturnValue.Replace(ControlChars.Lf, String.Empty), 1, 100)
            ' Save Meta Data for API Request
            Main.MetaData1 = ReturnValue

            ' Get the Meta data into the MP3 output into a more meta data friendly format
            ' ***********************************************************************************************
            Dim StreamTitle As String
            StreamTitle = "StreamTitle='" & ReturnValue & "';"
            Dim length As Integer
            ' Number of 16-byte blocks, with the count in the leading byte as in Shoutcast
            ' metadata. CInt rounds to the nearest whole number, and the +1 makes sure the padded
            ' block always holds the whole title. An empty title gives a 15-character string:
            ' 15/16 rounds to 1, plus 1 makes 2 blocks (32 bytes). A 100-character title gives 115
            ' characters: 7 + 1 makes 8 blocks (128 bytes).
            length = CInt(StreamTitle.Length / 16) + 1

            ' Delay the Meta data injected into the stream to sync with the audio delay
            ' *We now apply the audio delay here cause the encoder delay is more of a mess.
            Main.MetaDataAudioSC = MetaDataDelay(System.Text.Encoding.ASCII.GetBytes(Chr(length) & StreamTitle.PadRight(length * 16, ControlChars.NullChar)))

            ' We can turn this on to keep MP3 encoder meta data in line with streaming
            Main.MetaDataAudioWS = Main.MetaDataAudioSC

            ' Check to update the GUI
            If sScannerTitle <> ReturnValue Then
                ' make the change to the form with an invoke to the UI thread
                UpdateGUI(101, ReturnValue)
            End If
            ' Saved after the compare so the form is updated only when the text changes.
            sScannerTitle = ReturnValue

        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Holds titles in a queue ten deep so the text lags the audio. Each call adds one title, and
    ''' the oldest comes out only once ten are held. At one call a second, the title sent out is the
    ''' one read nine calls earlier. For the first nine calls this returns Nothing, so the stream
    ''' fields get Nothing until the queue fills.
    ''' </summary>
    Private Function MetaDataDelay(ByVal InBytes() As Byte) As Byte()
        ' ************************************************************************************************
        ' * Creates a queue for the meta data to hold the correct quantities of meta to syncronize to the
        ' * audio delay in the streaming process. Returns the oldest item or null if nothing in the queue
        ' ************************************************************************************************
        Static SCTitleQueue As New Queue
        SCTitleQueue.Enqueue(InBytes)
        ' Raising this number lengthens the delay by one second per step.
        If SCTitleQueue.Count < 10 Then
            Return Nothing
        Else
            Return CType(SCTitleQueue.Dequeue, Byte())
        End If

    End Function

    Private Sub SetupAudioControl()
        ' ************************************************************************************************
        ' * This sub is called by form load to get the audio setup correctly when the form is loaded 
        ' ************************************************************************************************
        On Error Resume Next

        ' Populate the WaveIn capture devices & Update sound card device slider in the form
        Dim WaveInDevices() As String = GetWaveInDevCaps()

        ' Limit the sliders to 30 db's as anything higher is too high
        TrackBar1.Maximum = 30
        ' Maximums are set before the saved levels are applied below, so levels up to 30 fit.
        TrackBar2.Maximum = 30
        TrackBar3.Maximum = 30
        TrackBar4.Maximum = 30
        TrackBar5.Maximum = 30
        TrackBar6.Maximum = 30

        ' Increase the db level of the source client in and out to 60 db's to clean up scanners that
        ' run the audio clipped.
        TrackBar7.Maximum = 60
        TrackBar8.Maximum = 60
        TrackBar1.Value = Main.LeftLineInLevelSC
        TrackBar2.Value = Main.RightLineInLevelSC
        SetLeftSideLable(Main.LeftLineInLevelSC, Label10)
        SetLeftSideLable(Main.RightLineInLevelSC, Label11)
        AudioDiagram1.Channels = Main.ChannelsSC
        ComboBox3.Items.AddRange(WaveInDevices)
        ComboBox3.Text = Main.WaveInIDSC

        ' Set the selected ID in case it is not found
        If ComboBox3.SelectedIndex = -1 Then
            ' If the saved name is not in the list, fall back to slot 0, the primary device.
            ComboBox3.SelectedIndex = 0
        End If

        ComboBox4.Text = Main.ChannelsSC
        TrackBar3.Value = Main.LeftLineInLevelWS
        TrackBar4.Value = Main.RightLineInLevelWS
        SetLeftSideLable(Main.LeftLineInLevelWS, Label76)
        SetLeftSideLable(Main.RightLineInLevelWS, Label59)
        AudioDiagram2.Channels = Main.ChannelsWS
        ComboBox7.Items.AddRange(WaveInDevices)
        ComboBox7.Text = Main.WaveInIDWS

        ' Set the selected ID in case it is not found
        If ComboBox7.SelectedIndex = -1 Then
            ComboBox7.SelectedIndex = 0
        End If

        ComboBox8.Text = Main.ChannelsWS

        ' Setup the start up up for the test audio button
        ComboBox17.Items.AddRange(New Object() {"Source Client", "Web Server"})
        ComboBox17.Text = Main.AudioTestService
        ComboBox18.Items.AddRange(New Object() {"Source Client", "Web Server"})
        ComboBox18.Text = Main.AudioTestService
        ' With Option Compare Text this match ignores case. Any other value leaves AudioDiagram3's
        ' channels unchanged.
        Select Case Main.AudioTestService
            Case "Source Client"
                AudioDiagram3.Channels = Main.ChannelsSC
            Case "Web Server"
                AudioDiagram3.Channels = Main.ChannelsWS
        End Select
        ' Offset of 97 puts negative tone levels onto the slider: level -97 gives position 0, and
        ' level 0 gives 97.
        TrackBar9.Value = Main.TestToneLevel + 97
        Label97.Text = Main.TestToneLevel
        TrackBar11.Value = Main.TestToneLevel + 97
        Label118.Text = Main.TestToneLevel
        ' One slider step per 50 Hz: 1000 Hz gives 19, and 50 Hz gives 0. CInt rounds halves to
        ' even, so 75 Hz gives 2 - 1 = 1.
        TrackBar10.Value = CInt(Main.TestToneFrequency / 50) - 1
        Label99.Text = Main.TestToneFrequency
        TrackBar12.Value = CInt(Main.TestToneFrequency / 50) - 1
        Label117.Text = Main.TestToneFrequency
        ' This slider takes the frequency in Hz, with no scaling.
        TrackBar13.Value = Main.TestToneFrequency
        Label122.Text = Main.TestToneFrequency

        TrackBar7.Value = Main.LeftSpeakerOut
        TrackBar8.Value = Main.RightSpeakerOut
        SetRightSideLable(Main.LeftSpeakerOut, Label101)
        SetRightSideLable(Main.RightSpeakerOut, Label92)

        ' Check to see if all the sliders are in the center and turn of the ability to move them
        ' to controll the left and right separately
        CheckSlidersCenter()
    End Sub

    Private Function GetWaveInDevCaps() As String()
        ' ************************************************************************************************
        ' * Goes through and retrieves the list of audio input devices for audio capture and enters them
        ' * into a parallel list for reverence when needed.
        ' ************************************************************************************************
        Dim ReturnValue(Wave.waveInGetNumDevs + 1) As String
        Dim WinCaps As New Wave.WAVEINCAPS
        Dim WinCapsSize As Int32 = Marshal.SizeOf(WinCaps)
        ReturnValue(0) = "Primary Sound Capture Device"
        ' Array has device count + 2 slots. Slot 0 is the primary device, slots 1 to N are the
        ' devices, and the last is "None". With two devices: 4 entries.
        For iA As Integer = 0 To Wave.waveInGetNumDevs() - 1
            Dim e As Integer = Wave.waveInGetDevCaps(iA, WinCaps, WinCapsSize)
            ReturnValue(iA + 1) = WinCaps.szPname.Trim
        Next iA
        ReturnValue(ReturnValue.Length - 1) = "None"
        Return ReturnValue
    End Function

    Private Function GetWaveInDeviceID(ByVal StringName As String) As Integer
        ' ************************************************************************************************
        ' * Translates the audio input Device Name to the Windows ID 
        ' ************************************************************************************************

        Dim WinCaps As New Wave.WAVEINCAPS
        Dim WinCapsSize As Int32 = Marshal.SizeOf(WinCaps)

        ' Select the primary sound capture device
        If StringName = "Primary Sound Capture Device" Then
            ' -1 selects the Windows wave mapper, which means the default capture device.
            Return -1
        End If

        ' Find the corrct audio device ID
        For iA As Integer = 0 To Wave.waveInGetNumDevs() - 1
            Dim e As Integer = Wave.waveInGetDevCaps(iA, WinCaps, WinCapsSize)
            ' Option Compare Text makes this match case-insensitive. If two devices share a name,
            ' the first index wins.
            If StringName = WinCaps.szPname.Trim Then
                Return iA
            End If
        Next
        ' Audio capture device not found
        Return 9999

    End Function

End Class
