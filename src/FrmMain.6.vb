Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Threading

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Runs on a worker thread; each lookup has its own Try, so a failed public lookup still
    ''' returns the local address and mask. On failure a slot keeps String.Empty, and e.Result
    ''' always holds three strings in the order local address, subnet mask, public address.
    ''' </summary>
    Private Sub GetIPBackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles GetIPBackgroundWorker.DoWork

        ' The worker thread does not inherit the UI thread's culture, so it is set to invariant
        ' here to keep any text parsing or formatting in the helpers independent of regional
        ' settings.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture

        Dim PrivateIPAddress As String = String.Empty
        Dim SubnetMask As String = String.Empty
        Dim PublicIPAddress As String = String.Empty

        Try
            'Private IP
            Dim IPArray() As String = Common_PS_RF.GetLocalIP()
            ' GetLocalIP is expected to return at least two entries; a shorter array throws into
            ' the empty Catch and leaves both values empty.
            PrivateIPAddress = IPArray(0)
            SubnetMask = IPArray(1)
        Catch ex As Exception

        End Try

        Try
            ' The whole response text from the public service is taken as the public address,
            ' without parsing or validation.
            PublicIPAddress = Common_PS_RF.HTTPDownloadString(GetMyIPAddress, Nothing, Nothing)

        Catch ex As Exception

        End Try

        e.Result = {PrivateIPAddress, SubnetMask, PublicIPAddress}

    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. It unpacks the three-string array built in DoWork, in the same
    ''' fixed order.
    ''' </summary>
    Private Sub GetIPBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GetIPBackgroundWorker.RunWorkerCompleted

        Dim Array() As String = DirectCast(e.Result, String())
        Dim PrivateIPAddress As String = Array(0)
        Dim SubnetMask As String = Array(1)
        Dim PublicIPAddress As String = Array(2)

        If PublicIPAddress = String.Empty Then PublicIPAddress = "0.0.0.0"

        MyTextBox3DBorder2.Text = PrivateIPAddress
        MyTextBox3DBorder3.Text = PublicIPAddress
        MyTextBox3DBorder7.Text = SubnetMask.Replace("%", "    %")

        Cursor = Cursors.Arrow

        ' Clearing the field lets other code test it for Nothing to see that no lookup is running
        ' and start a new worker.
        GetIPBackgroundWorker = Nothing

    End Sub

    Private Sub TrackBar10_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar10.ValueChanged
        If Math.Max(0, CInt(TrackBar13.Value / 50) - 1) = TrackBar10.Value Then Exit Sub
        ' Maps the coarse slider's position v to v+1 steps of 50 Hz, so position 0 gives 50 Hz and
        ' position 19 gives 1000 Hz.
        TestToneFrequency = (TrackBar10.Value + 1) * 50 '50Hz to 10,000 Hz
        TrackBar10.Value = CInt(TestToneFrequency / 50) - 1 'Center Frequency
        ' Writing the fine slider keeps both sliders on the same frequency. Its handler then
        ' computes the same coarse position, so the coarse slider stays put.
        TrackBar13.Value = TestToneFrequency
        Label99.Text = CStr(TestToneFrequency)
        Label122.Text = CStr(TestToneFrequency)
    End Sub

    Private Sub TrackBar13_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar13.ValueChanged
        TestToneFrequency = TrackBar13.Value
        ' CInt rounds halves to even. For 1225 Hz, 1225/50 = 24.5 rounds to 24, so the coarse
        ' position is 23. If that moves TrackBar10, its handler sees the fine slider already
        ' matches that position and leaves TestToneFrequency and TrackBar13 as they are. Below 26 Hz the position
        ' would be -1, which the slider rejects, so it stays at 0.
        TrackBar10.Value = Math.Max(0, CInt(TestToneFrequency / 50) - 1) 'Center Frequency
        Label99.Text = CStr(TestToneFrequency)
        Label122.Text = CStr(TestToneFrequency)
    End Sub

    Private Sub TrackBar509_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar509.ValueChanged
        TestAmplifyLevel = TrackBar509.Value '0 to 50 dB
        Label526.Text = CStr(TestAmplifyLevel) & " dB"
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        ' The lockout file is created first, so Process.Start normally finds it. Process.Start on
        ' a file path opens it in the program the shell associates with .txt files.
        CreateBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", "SOURCE CLIENT")
        Try
            Process.Start(ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt")
        Catch ex As Exception
            ' Any failure to open the file, not only a missing one, ends up in this message, which
            ' shows the full path.
            Common_PS_RF.Message(Me, "Unable To Find The File" & ControlChars.Cr & ControlChars.Cr & ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", False)
        End Try
    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Same create-then-open pattern as the source client lockout file, with the web server
        ' file name and label.
        CreateBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", "WEB SERVER")
        Try
            Process.Start(ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt")
        Catch ex As Exception
            Common_PS_RF.Message(Me, "Unable To Find The File" & ControlChars.Cr & ControlChars.Cr & ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", False)
        End Try
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' IsNumericStr guards the CInt. Label58 shows the entered number plus one, for example
        ' 8000 gives 8001. Non-numeric or empty text clears the label.
        If Common_PS_RF.IsNumericStr(TextBox2.Text) Then
            Label58.Text = CStr(CInt(TextBox2.Text) + 1)
        Else
            Label58.Text = String.Empty
        End If
    End Sub

    Private Sub ComboBox12_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.DropDown
        ' The port list is rebuilt each time the list opens, so ports plugged in after startup
        ' show up.
        Common_PS_RF.GetComPorts(ComboBox12)
    End Sub

    Private Sub ComboBox12_13_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox13.DropDownClosed, ComboBox12.DropDownClosed
        ' The guard keeps the port from opening while the saved settings are loaded into these
        ' combo boxes at startup. After that, closing either list reopens the serial port with the
        ' new choice.
        If ProgramFinishedLoading Then
            SerialPortOpen(True)
        End If
    End Sub

    Private Sub CheckBox16_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox16.CheckedChanged
        AudioLoopback = CheckBox16.Checked
        AudioControl3.Loopback = AudioLoopback
        ' Turning loopback off also stops the playback processing path that was feeding it.
        If AudioLoopback = False Then StopPlaybackProcessing(1) 'SourceClient / WebServer / WaveIn / AudioPlayback / URLAudio
    End Sub

    Private Sub ComboBox17_18_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox17.SelectedIndexChanged, ComboBox18.SelectedIndexChanged
        ' Both combo boxes share this handler and are forced to the same text, so whichever one
        ' the user changed sets AudioTestService for both.
        Dim sndr As ComboBox = DirectCast(sender, ComboBox)
        AudioTestService = sndr.Text
        ComboBox17.Text = AudioTestService
        ComboBox18.Text = AudioTestService


        ' Option Compare Text does not apply to Select Case, so these cases must match the item
        ' text exactly, including case. Any other text copies no slider or meter values.
        Select Case AudioTestService

            Case "Source Client"
                TrackBar5.Value = TrackBar1.Value
                TrackBar6.Value = TrackBar2.Value
                AudioMeter5.Value = AudioMeter1.Value
                AudioMeter6.Value = AudioMeter2.Value

            Case "Web Server"
                TrackBar5.Value = TrackBar3.Value
                TrackBar6.Value = TrackBar4.Value
                AudioMeter5.Value = AudioMeter3.Value
                AudioMeter6.Value = AudioMeter4.Value

        End Select

        CommonSelectTestAudioControl()

        ' The current playback processor is disposed so the next audio update starts a new one for
        ' the newly chosen service.
        If PlaybackProcesser1 IsNot Nothing Then
            PlaybackProcesser1.Dispose()
            PlaybackProcesser1 = Nothing 'Initiated in PlaybackProcessor1_UpdateGUI
        End If

        ' These labels show the meter value less 90 as the dB reading. The input meters and their
        ' labels are reset so they do not show levels from the previous service.
        Label131.Text = CStr(AudioMeter5.Value - 90) & " dB"
        Label102.Text = CStr(AudioMeter6.Value - 90) & " dB"
        AudioMeter7.Value = -90 'LeftInAudioMeter
        AudioMeter8.Value = -90 'RightIn AudioMeter
        Label89.Text = "0 dB" 'LeftInAudioMeter
        Label88.Text = "0 dB" 'RightIn AudioMeter
        AudioScope3.ClearScope()
        AudioScope4.ClearScope()

        SetLeftSideLable(TrackBar5.Value, Label138)
        SetLeftSideLable(TrackBar6.Value, Label133)

        CheckWaveInError()

    End Sub

    Private Sub CheckBox17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged
        Dim sender1 As CheckBox = DirectCast(sender, CheckBox)
        ' The state is read from the sender and written back. Checking capture tone unchecks the
        ' playback tone box, whose handler then clears PlaybackTestToneOn, so the two tones are
        ' never both selected.
        CaptureTestToneOn = sender1.Checked
        CheckBox17.Checked = CaptureTestToneOn

        If CheckBox17.Checked Then
            CheckBox18.Checked = False
        End If
    End Sub

    Private Sub CheckBox18_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox18.CheckedChanged
        PlaybackTestToneOn = CheckBox18.Checked
        If PlaybackTestToneOn Then
            ' Each check starts a new thread running TestTonePlayback. Unchecking starts nothing
            ' and only clears PlaybackTestToneOn.
            Dim Thread1 As New Thread(AddressOf TestTonePlayback)
            Thread1.Start()
        End If


    End Sub

    Private Sub TrackBar9_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar9.ValueChanged
        ' Slider position 0 maps to -90 dB and position 90 to 0 dB. The write-back stores the same
        ' value again.
        TestToneLevel = TrackBar9.Value - 90 'Level -90 dB to 0 dB
        TrackBar9.Value = TestToneLevel + 90
        Label97.Text = CStr(TestToneLevel) & " dB"

    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        ' Both speaker outputs are reset to the same value, and their sliders are put back in
        ' center mode with matching labels.
        LeftSpeakerOut = 30
        TrackBar7.Value = LeftSpeakerOut
        TrackBar7.Center = True
        SetRightSideLable(LeftSpeakerOut, Label101)

        RightSpeakerOut = 30
        TrackBar8.Value = RightSpeakerOut
        TrackBar8.Center = True
        SetRightSideLable(RightSpeakerOut, Label92)

    End Sub

    Private Sub TextBox2_8_10_23_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox8.KeyPress, TextBox10.KeyPress, TextBox23.KeyPress
        ' One handler filters keystrokes for all four numeric boxes. Setting e.Handled to True
        ' drops the key.
        e.Handled = Common_PS_RF.TextBoxNumbersOnly(e)
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        MilitaryTime = CheckBox8.Checked
    End Sub

    ''' <summary>
    ''' Custom sort for DataGridView10. The grid columns are looked up by index: cell 1 is the
    ''' fallback address text and cell 2 is the port.
    ''' </summary>
    Private Sub DataGridView10_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DataGridView10.SortCompare
        Dim IPA As String 'Source Client/ WebServer / WaveInClient
        Dim IPB As String
        Dim IPANumeric As String
        Dim IPBNumeric As String
        Dim CSplited() As String = e.CellValue1.ToString.Split(CChar("."))
        If CSplited.Length = 4 Then
            IPA = CSplited(0).PadLeft(3, "0"c) & CSplited(1).PadLeft(3, "0"c) & CSplited(2).PadLeft(3, "0"c) & CSplited(3).PadLeft(3, "0"c)
        Else
            IPA = CStr(DataGridView10.Rows(e.RowIndex1).Cells(1).Value)
        End If
        CSplited = e.CellValue2.ToString.Split(CChar("."))
        If CSplited.Length = 4 Then
            IPB = CSplited(0).PadLeft(3, "0"c) & CSplited(1).PadLeft(3, "0"c) & CSplited(2).PadLeft(3, "0"c) & CSplited(3).PadLeft(3, "0"c)
        Else
            IPB = CStr(DataGridView10.Rows(e.RowIndex2).Cells(1).Value)
        End If
        ' Ports are padded to five digits so string order matches number order: 80 becomes 00080,
        ' which sorts before 8000 (08000). A non-numeric port counts as 00000.
        If IsNumeric(DataGridView10.Rows(e.RowIndex1).Cells(2).Value) Then
            IPANumeric = CStr(DataGridView10.Rows(e.RowIndex1).Cells(2).Value).PadLeft(5, "0"c)
        Else
            IPANumeric = "00000"
        End If
        If IsNumeric(DataGridView10.Rows(e.RowIndex2).Cells(2).Value) Then
            IPBNumeric = CStr(DataGridView10.Rows(e.RowIndex2).Cells(2).Value).PadLeft(5, "0"c)
        Else
            IPBNumeric = "00000"
        End If
        ' The IP sort breaks ties by port. The Port sort breaks ties by address. User-Agent and
        ' TimeConnected compare the cell text and fall back to address plus port. Any other column
        ' leaves SortResult at zero, yet still sets Handled.
        Select Case e.Column.Name
            Case "IP"
                e.SortResult = String.Compare(IPA & IPANumeric, IPB & IPBNumeric)
            Case "Port"
                e.SortResult = String.Compare(IPANumeric, IPBNumeric)
                If e.SortResult = 0 Then
                    e.SortResult = String.Compare(IPA, IPB)
                End If
            Case "User-Agent", "TimeConnected"
                e.SortResult = String.Compare(e.CellValue1.ToString(), e.CellValue2.ToString())
                If e.SortResult = 0 Then
                    e.SortResult = String.Compare(IPA & IPANumeric, IPB & IPBNumeric)
                End If
        End Select
        e.Handled = True
    End Sub

    Private Sub ComboBox20_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox20.SelectedIndexChanged
        ' One color is applied to all four scopes, so they always draw lines in the same color.
        AudioScopeColor = Color.FromName(ComboBox20.Text)
        AudioScope1.LineColor = AudioScopeColor 'AudioScopeColor
        AudioScope2.LineColor = AudioScopeColor 'AudioScopeColor
        AudioScope3.LineColor = AudioScopeColor 'AudioScopeColor
        AudioScope4.LineColor = AudioScopeColor 'AudioScopeColor
    End Sub

    Private Sub RadioButton15_16_17_18_19_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton19.CheckedChanged, RadioButton18.CheckedChanged, RadioButton17.CheckedChanged, RadioButton16.CheckedChanged, RadioButton15.CheckedChanged
        ' This handler runs for both the button that was unchecked and the one that was checked.
        ' The If chain reads whichever is checked now, so the final ScopeMode is right whatever
        ' order the events fire in. Only AudioScope4 is cleared for the new mode.
        If RadioButton15.Checked Then
            ScopeMode = 0
        ElseIf RadioButton16.Checked Then
            ScopeMode = 1
        ElseIf RadioButton17.Checked Then
            ScopeMode = 2
        ElseIf RadioButton18.Checked Then
            ScopeMode = 3
        ElseIf RadioButton19.Checked Then
            ScopeMode = 4
        End If
        AudioScope4.ClearScope()
    End Sub

    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        ' Same create-then-open pattern as the lockout files, for the UID lookup file.
        CreateUIDLookupFile()
        Try
            Process.Start(ProgramDataFilesPath & "UID Lookup.txt")
        Catch ex As Exception
            Common_PS_RF.Message(Me, "Unable To Find The File" & ControlChars.Cr & ControlChars.Cr & ProgramDataFilesPath & "UID Lookup.txt", False)
        End Try
    End Sub

    Private Sub TextBox22_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox22.LostFocus
        ' A blank or whitespace-only entry is replaced with the default "stream" when the box
        ' loses focus, so the value is never left empty.
        If TextBox22.Text.Trim = String.Empty Then TextBox22.Text = "stream"
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        ' One check box sets brush blending on all four scopes together.
        AudioScope1.BrushBlend = CheckBox4.Checked
        AudioScope2.BrushBlend = CheckBox4.Checked
        AudioScope3.BrushBlend = CheckBox4.Checked
        AudioScope4.BrushBlend = CheckBox4.Checked
    End Sub

    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click

        Dim FrmFilters1 As New FrmFilters

        ' Only numeric entries from FiltersList are shown in the dialog.
        For Each FilterPort As String In FiltersList
            If Common_PS_RF.IsNumericStr(FilterPort) Then
                FrmFilters1.ListBox1.Items.Add(FilterPort)
            End If
        Next

        FrmFilters1.ShowDialog(Me)
        ' The list is rebuilt from the dialog's list box after the dialog closes, whatever button
        ' closed it, and non-numeric items are dropped again. The dialog is disposed only after
        ' its items have been read.
        FiltersList.Clear()
        For Each FilterPort As String In FrmFilters1.ListBox1.Items
            If Common_PS_RF.IsNumericStr(FilterPort) Then
                FiltersList.Add(FilterPort)
            End If
        Next
        FrmFilters1.Dispose()

    End Sub

    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button20.Click
        CreateChannelLookupFile()
        Try
            Process.Start(ProgramDataFilesPath & "Channel Lookup.txt")
        Catch ex As Exception
            Common_PS_RF.Message(Me, "Unable To Find The File" & ControlChars.Cr & ControlChars.Cr & ProgramDataFilesPath & "Channel Lookup.txt", False)
        End Try
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click

        ' The field check stops a second check window from opening. ShowDialog blocks, so the
        ' field is Nothing again once the window closes.
        If FrmCheckNewestVersion1 Is Nothing Then
            FrmCheckNewestVersion1 = New FrmCheckNewestVersion(False)
            FrmCheckNewestVersion1.ShowDialog(Me)
            FrmCheckNewestVersion1.Dispose()
            FrmCheckNewestVersion1 = Nothing
        End If

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            ' The feed page is opened only when Label22 holds a numeric feed ID. Otherwise the
            ' user is told how to set it.
            If Common_PS_RF.IsNumericStr(Label22.Text) Then
                Process.Start("https://www.broadcastify.com/listen/feed/" & Label22.Text)
            Else
                Common_PS_RF.Message(Me, "Broadcastify Feed ID not set." & ControlChars.Cr & ControlChars.Cr & "Set Feed ID with the Broadcastify Auto Configure button", False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        Dim openFileDialog1 As New OpenFileDialog

        ' The dialog starts in the data folder when no icon is chosen yet, and in the folder of
        ' the current icon otherwise.
        If SelectedIcon.Trim = String.Empty Then
            openFileDialog1.InitialDirectory = ProgramDataFilesPath
        Else
            openFileDialog1.InitialDirectory = Path.GetDirectoryName(SelectedIcon)
        End If
        openFileDialog1.Title = "Select Program Icon"
        openFileDialog1.FileName = Path.GetFileName(SelectedIcon)
        openFileDialog1.RestoreDirectory = True
        openFileDialog1.Filter = "Icon Files (*.ico)|*.ico"
        If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            SelectedIcon = openFileDialog1.FileName
            ' The combo box is set to the selected-icon entry before ChangeIcon runs, so
            ' ChangeIcon sees the new choice as well as the new SelectedIcon path.
            ComboBox21.Text = "Selected Icon"
            ComboBox21.Refresh()
            ChangeIcon()
        End If

    End Sub

    Private Sub ComboBox21_22_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox21.SelectedIndexChanged, ComboBox22.SelectedIndexChanged
        ' Any change of icon choice, from either combo box or CheckBox26, goes through ChangeIcon
        ' so the icon is rebuilt from current settings.
        ChangeIcon()
    End Sub

    Private Sub CheckBox26_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox26.CheckedChanged
        ChangeIcon()
    End Sub

    Private Sub RadioButton5_6_7_8_9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton6.CheckedChanged, RadioButton5.CheckedChanged, RadioButton7.CheckedChanged, RadioButton9.CheckedChanged, RadioButton8.CheckedChanged
        ' As with the scope mode buttons, the If chain picks the currently checked button, so
        ' LevelMeters ends up correct whichever button raised the event.
        If RadioButton5.Checked Then
            LevelMeters = 0
        ElseIf RadioButton6.Checked Then
            LevelMeters = 1
        ElseIf RadioButton7.Checked Then
            LevelMeters = 2
        ElseIf RadioButton8.Checked Then
            LevelMeters = 3
        ElseIf RadioButton9.Checked Then
            LevelMeters = 4
        End If
    End Sub

    Private Sub RadioButton10_11_12_13_14_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton11.CheckedChanged, RadioButton10.CheckedChanged, RadioButton12.CheckedChanged, RadioButton14.CheckedChanged, RadioButton13.CheckedChanged
        ' The same pattern maps the second radio group to LevelIndicators values 0 to 4.
        If RadioButton10.Checked Then
            LevelIndicators = 0
        ElseIf RadioButton11.Checked Then
            LevelIndicators = 1
        ElseIf RadioButton12.Checked Then
            LevelIndicators = 2
        ElseIf RadioButton13.Checked Then
            LevelIndicators = 3
        ElseIf RadioButton14.Checked Then
            LevelIndicators = 4
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        ' Amplitude scaling is switched on or off for all four scopes together.
        AudioScope1.ScaleAmplitude = CheckBox3.Checked
        AudioScope2.ScaleAmplitude = CheckBox3.Checked
        AudioScope3.ScaleAmplitude = CheckBox3.Checked
        AudioScope4.ScaleAmplitude = CheckBox3.Checked
    End Sub

    Private Sub TrackBar14_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar14.ValueChanged
        ' The frequency marker only exists on AudioScope4, the scope cleared when the scope mode
        ' changes.
        AudioScope4.FrequencyMarker = TrackBar14.Value
    End Sub

    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click

        Dim FrmCommRF1 As New FrmCommRF
        FrmCommRF1.ShowDialog(Me)
        FrmCommRF1.Dispose()
        FrmCommRF1 = Nothing

    End Sub

    Private Sub ComboBox12_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox12.SelectedIndexChanged

        ' Option Compare Text makes this comparison case-insensitive. Any choice other than URL is
        ' treated as a serial port, so the second combo box is shown. URL shows the setup button
        ' instead.
        If ComboBox12.Text <> "URL" Then
            Label45.Visible = True
            ComboBox13.Visible = True
            Button26.Visible = False
        Else
            Label45.Visible = False
            ComboBox13.Visible = False
            Button26.Visible = True
        End If

    End Sub

    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click

        ' Each of these setup buttons opens a new modal dialog and disposes it when it closes. No
        ' instance is kept between clicks.
        Dim FrmURLDataSetup1 As New FrmURLDataSetup
        FrmURLDataSetup1.ShowDialog(Me)
        FrmURLDataSetup1.Dispose()
        FrmURLDataSetup1 = Nothing

    End Sub

    Private Sub Button28_29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button28.Click, Button29.Click

        Dim FrmURLAudioSetup1 As New FrmURLAudioSetup
        FrmURLAudioSetup1.ShowDialog(Me)
        FrmURLAudioSetup1.Dispose()
        FrmURLAudioSetup1 = Nothing

    End Sub

    Private Sub Test_CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Test_CheckBox2.CheckedChanged
        ' The check box's state is ignored while the program is still loading.
        If Not ProgramFinishedLoading Then Exit Sub

        If Test_CheckBox2.Checked = False Then
            ' The graphs window is opened without a modal loop, so the field tracks it. Unchecking
            ' closes it and clears the field, and checking opens one only if none is open.
            If FrmGraphs1 IsNot Nothing Then
                FrmGraphs1.Close()
                FrmGraphs1 = Nothing
            End If
        Else
            If FrmGraphs1 Is Nothing Then
                FrmGraphs1 = New FrmGraphs
                FrmGraphs1.Show()
            End If
        End If
    End Sub

    Private Sub CheckBox102_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox102.CheckedChanged
        ' These two check boxes mirror each other. A CheckBox raises CheckedChanged only when its
        ' state actually changes, so the copying stops after one round.
        URLAudioGain = CheckBox102.Checked
        CheckBox12.Checked = URLAudioGain
    End Sub

    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        URLAudioGain = CheckBox12.Checked
        CheckBox102.Checked = URLAudioGain
    End Sub

    Private Sub GetProgramsBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles GetProgramsBackgroundWorker.DoWork
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture

        ' The window handle is passed in as the argument, so the worker needs no access to form
        ' properties from its own thread. GetProcesses fills _ProgramList, which the completion
        ' handler reads on the UI thread.
        Dim ParentWindowHandle As IntPtr = CType(e.Argument, IntPtr)
        Common_PS_RF.GetProcesses(ParentWindowHandle, _ProgramList)

        e.Result = Nothing

    End Sub

    Private Sub GetProgramsBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GetProgramsBackgroundWorker.RunWorkerCompleted

        Try

            Dim Order As SortOrder

            ' The current sort order is saved before rows are added, so the grid can be sorted the
            ' same way again afterwards.
            If DataGridView3.SortedColumn IsNot Nothing Then
                Order = DataGridView3.SortOrder
            End If

            For Each ProgramData1 As ProgramData In _ProgramList
                DataGridView3.Rows.Add(ProgramData1.Icon, "  " & ProgramData1.ProcessName, ProgramData1.WindowTitle, ProgramData1.Filename, ProgramData1.Handle)
            Next

            ' With no sorted column the grid falls back to ascending on column 1, the process
            ' name. Otherwise it re-sorts the same column in the saved direction.
            If DataGridView3.SortedColumn Is Nothing OrElse Order = CType(-1, SortOrder) Then
                DataGridView3.Sort(DataGridView3.Columns(1), System.ComponentModel.ListSortDirection.Ascending)
            Else
                If Order = SortOrder.Ascending Then
                    DataGridView3.Sort(DataGridView3.Columns(DataGridView3.SortedColumn.Index), System.ComponentModel.ListSortDirection.Ascending)
                Else
                    DataGridView3.Sort(DataGridView3.Columns(DataGridView3.SortedColumn.Index), System.ComponentModel.ListSortDirection.Descending)
                End If
            End If

            DataGridView3.ClearSelection()

            For Each Row As DataGridViewRow In DataGridView3.Rows
                ' Rows whose cell 4 is numeric and whose cell 3 matches
                ' MetaDataOtherProgramLocation are selected again. Option Compare Text makes the
                ' path match case-insensitive.
                If Common_PS_RF.IsNumericStr(CStr(Row.Cells(4).Value)) AndAlso MetaDataOtherProgramLocation = CStr(Row.Cells(3).Value) Then
                    Row.Selected = True
                End If
            Next

        Catch ex As Exception

        End Try

        ' As with the address lookup, clearing the field lets a later refresh create a new worker.
        GetProgramsBackgroundWorker = Nothing

    End Sub

    Private Sub Button46_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button46.Click

        ' The question reuses the button's own caption, and the label is cleared only if the user
        ' confirms with OK.
        Dim Result As DialogResult = MyMessageBox.Show(Me, Button46.Text & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
        If Result = Windows.Forms.DialogResult.OK Then
            Label112.Text = String.Empty
        End If

    End Sub

    Private Sub CheckBox32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox32.CheckedChanged

        ShowPasswords = CheckBox32.Checked

        If Not ShowPasswords Then
            ' An asterisk masks the four password boxes. NullChar turns masking off so the text
            ' shows in plain form.
            TextBox4.PasswordChar = "*"c
            TextBox14.PasswordChar = "*"c
            TextBox21.PasswordChar = "*"c
            TextBox20.PasswordChar = "*"c
        Else
            TextBox4.PasswordChar = ControlChars.NullChar
            TextBox14.PasswordChar = ControlChars.NullChar
            TextBox21.PasswordChar = ControlChars.NullChar
            TextBox20.PasswordChar = ControlChars.NullChar
        End If

    End Sub

    Private Sub Button51_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button51.Click
        ' As with the links, a failure to start the file manager is swallowed.
        Try
            Process.Start("explorer.exe", ProgramPath)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button52_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button52.Click
        Try
            Process.Start("explorer.exe", ProgramDataFilesPath)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ComboBox25_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox25.DropDownClosed
        MonthDayYearFormat = ComboBox25.Text
    End Sub

    'Create a self-signed certificate.
    Private Sub Button69_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button69.Click
        Certificates.CreateSelfSigningCert(Certificates.Type.RSA_4096)
    End Sub

    Private Sub Button67_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button67.Click
        ' Refreshes the certificate details shown for the current settings.
        Certificates.GetCertDetails()
    End Sub

    Private Sub RadioButton21_22_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton21.CheckedChanged, RadioButton22.CheckedChanged
        ' CheckBox15 can only be used while RadioButton22 is selected.
        CheckBox15.Enabled = RadioButton22.Checked
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            System.Diagnostics.Process.Start("https://letsencrypt.org/")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button65_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button65.Click
        Certificates.NewOrRenewLetsEncryptCertificate()
    End Sub

    Private Sub RadioButton23_24_25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton25.Click, RadioButton23.Click, RadioButton24.Click

        ' Exactly one of the three certificate panels is shown, matching the checked button.
        If RadioButton23.Checked Then
            Panel2.Visible = False
            Panel4.Visible = False
            Panel1.Visible = True
        ElseIf RadioButton24.Checked Then
            Panel1.Visible = False
            Panel4.Visible = False
            Panel2.Visible = True
        ElseIf RadioButton25.Checked Then
            Panel1.Visible = False
            Panel2.Visible = False
            Panel4.Visible = True
        End If
        ' DoEvents lets the panel switch repaint before GetCertDetails runs, which may take a
        ' while.
        Application.DoEvents()
        Certificates.GetCertDetails()
    End Sub

    Private Sub Button70_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button70.Click

        Dim openFileDialog1 As New OpenFileDialog

        If MyTextBox3DBorder4.Text.Trim = String.Empty Then
            openFileDialog1.InitialDirectory = ProgramDataFilesPath
        Else
            openFileDialog1.InitialDirectory = Path.GetDirectoryName(MyTextBox3DBorder4.Text)
        End If
        ' A doubled ampersand in the button caption shows a literal ampersand. The dialog title
        ' has no mnemonics, so it is turned back into a single one.
        openFileDialog1.Title = Button70.Text.Replace("&&", "&")
        openFileDialog1.FileName = String.Empty
        ' These keys are queued before ShowDialog, which blocks until the dialog closes. They are
        ' handled by whichever window is active when they are processed, which is meant to be the
        ' dialog's file name box.
        System.Windows.Forms.SendKeys.Send("{HOME}")
        System.Windows.Forms.SendKeys.Send("^a")
        openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            MyTextBox3DBorder4.Text = openFileDialog1.FileName
            ' The path box is updated first, so GetCertDetails reads the newly chosen file.
            Certificates.GetCertDetails()
        End If

        openFileDialog1.Dispose()
        openFileDialog1 = Nothing

    End Sub

    Private Sub Button68_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button68.Click

        Dim openFileDialog1 As New OpenFileDialog

        If MyTextBox3DBorder5.Text.Trim = String.Empty Then
            openFileDialog1.InitialDirectory = ProgramDataFilesPath
        Else
            openFileDialog1.InitialDirectory = Path.GetDirectoryName(MyTextBox3DBorder5.Text)
        End If
        openFileDialog1.Title = Button68.Text.Replace("&&", "&")
        ' Unlike the other certificate picker, this one fills in the current file name. The rest
        ' of the steps are the same.
        openFileDialog1.FileName = Path.GetFileName(MyTextBox3DBorder5.Text)
        System.Windows.Forms.SendKeys.Send("{HOME}")
        System.Windows.Forms.SendKeys.Send("^a")
        openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            MyTextBox3DBorder5.Text = openFileDialog1.FileName
            Certificates.GetCertDetails()
        End If

        openFileDialog1.Dispose()
        openFileDialog1 = Nothing

    End Sub

    Private ReadOnly UIThread As Threading.Thread = Threading.Thread.CurrentThread

    ''' <summary>
    ''' Runs on whatever thread raises one of these components' events. Codes under 100 wait for
    ''' UpdateGUI1 on the UI thread and return its result. Codes of 100 or more use BeginInvoke,
    ''' which returns at once without the UI result. On the UI thread the call goes straight to
    ''' UpdateGUI1. The thread is compared with the one that made the form, because Mono's
    ''' InvokeRequired (and so Invoke) treats every thread as the UI thread until Load has ended.
    ''' </summary>
    Public Function UpdateGUI(ByVal Code As Integer, ByVal Data As Object) As Object Handles SourceClient1.UpdateGUI, WebServer1.UpdateGUI, WaveInSC.UpdateGUI, WaveInWS.UpdateGUI, PlaybackProcesser1.UpdateGUI, URLAudioClient1.UpdateGUI

        ' Once closing starts, nothing is marshalled into the form, and callers get Nothing.
        If ProgramClosing Then Return Nothing

        Try
            If Threading.Thread.CurrentThread IsNot UIThread Then
                If Code < 100 Then
                    Return Me.EndInvoke(Me.BeginInvoke(New UpdateUIDelegate(AddressOf UpdateGUI1), New Object() {Code, Data}))
                Else
                    Return Me.BeginInvoke(New UpdateUIDelegate(AddressOf UpdateGUI1), New Object() {Code, Data})
                End If
            Else
                Return UpdateGUI1(Code, Data)
            End If
        Catch ex As Exception
            'Sometimes the main form disposes before the call returns.
        End Try
        ' Reached when the form was disposed during the call. The caller gets Nothing, just as
        ' while closing.
        Return Nothing
    End Function

End Class
