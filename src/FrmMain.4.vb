Option Compare Text

Imports System.IO
Imports System.Text

Partial Public Class FrmMain
    Inherits BaseForm

#Region " Common Routines "
#Region " Get Current Version "

    ''' <summary>
    ''' Checks online for a newer version. The counter ThreadRunning_GetCurrentVersion is above zero
    ''' for the whole check and is set back to 0 at the end, not decremented, so after a finished
    ''' run it is always 0 however many triggers overlapped.
    ''' </summary>
    Private Sub GetCurrentVersion()

        ThreadRunning_GetCurrentVersion += 1 ' bugfix for multiple possible triggers

        ' Sets this thread's culture to invariant, so culture-sensitive parsing and formatting
        ' later on this thread use fixed rules, such as a period as the decimal separator,
        ' whatever the user's locale. The change stays on the thread after the method returns.
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture

        Dim A() As String
        ' The downloaded reply is split on commas, and each field becomes one array element. The
        ' code only uses the third field, A(2).
        A = HTTPDownloadString(PSS.a17("ppnirvnru/r.asr.w/:pth.osetercgoncopww/sth"), Nothing, Nothing).Split(CChar(","))

        ' Needs at least three fields. A reply of "x,y" gives A.Length = 2 and nothing happens.
        ' Only when NewerVersion returns True for VersionNumber and A(2) does UpdateGUI get code 34
        ' with that version text.
        If A IsNot Nothing AndAlso A.Length > 2 AndAlso NewerVersion(VersionNumber, A(2)) Then UpdateGUI(34, A(2))

        ThreadRunning_GetCurrentVersion = 0

    End Sub

#End Region
#Region " Form Closing " ' if you dispose a object that is referenced by a COM interface the process disappears!

    ''' <summary>
    ''' Runs the whole shutdown. It can ask for confirmation and cancel, and otherwise saves the
    ''' settings, then stops, disposes and detaches everything the form created.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call Test.d("Program Closing 1")

        ' From here on, any statement that fails is skipped and the next one runs, so one failed
        ' Close or Dispose cannot stop the rest of the teardown or the saving of settings.
        On Error Resume Next

        ' Asks for confirmation only when CheckBox11 is checked and a playback flag is set. The
        ' message lists each service whose object still exists, one per line.
        If CheckBox11.Checked Then
            If Test_SourceClientPlayback Or Test_WebServerPlayback Then
                Dim s As String = String.Empty
                If SourceClient1 IsNot Nothing Then s = s & "Source Client Running" & ControlChars.Cr
                If WebServer1 IsNot Nothing Then s = s & "Web Server Running" & ControlChars.Cr
                ' Cancel sets e.Cancel and leaves before any teardown, so the form stays open with
                ' every object still alive.
                If MyMessageBox.Show(Me, s & ControlChars.Cr & "Close " & ProgramName & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", ProgramName,
                                              MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then e.Cancel = True : Exit Sub
            End If
        End If

        Cursor = Cursors.WaitCursor

        ' Set before any object is torn down.
        ProgramClosing = True

        ' Hiding the tray icon first keeps it from staying in the notification area after the
        ' process exits.
        NotifyIcon1.Visible = False

        ' The serial poll timer is stopped before the port is closed, so the poll handler does not
        ' fire against a closed port.
        TimerPollSerial.Stop()

        ' Settings are written while every control and object is still alive.
        WriteConfig()

        If SerialPort1 IsNot Nothing Then SerialPort1.Close()

        ' When DelaySCThread is Nothing, the null-conditional gives Nothing, which If treats as
        ' False, so Abort is never called on a missing thread.
        If DelaySCThread?.IsAlive Then DelaySCThread.Abort()

        ' Each object below is closed or disposed and then set to Nothing, so code that checks for
        ' Nothing afterwards sees it as gone.
        If FrmGraphs1 IsNot Nothing Then FrmGraphs1.Close() : FrmGraphs1 = Nothing

        If URLAudioClient1 IsNot Nothing Then URLAudioClient1.Dispose() : URLAudioClient1 = Nothing

        If WaveInSC IsNot Nothing Then WaveInSC.Dispose() : WaveInSC = Nothing
        If WaveInWS IsNot Nothing Then WaveInWS.Dispose() : WaveInWS = Nothing

        If PlaybackProcesser1 IsNot Nothing Then PlaybackProcesser1.Dispose() : PlaybackProcesser1 = Nothing

        If SourceClient1 IsNot Nothing Then SourceClient1.Dispose() : SourceClient1 = Nothing

        ' The web server is stopped before it is disposed.
        If WebServer1 IsNot Nothing Then WebServer1.StopServer() : WebServer1.Dispose() : WebServer1 = Nothing

        Type_1_Pen.Dispose()
        Type_3_Pen.Dispose()
        Type_4_Pen.Dispose()
        Type_1_SB.Dispose()
        Type_2_SB.Dispose()

        ' Detaching the timer handlers means an Elapsed event queued during shutdown no longer
        ' reaches this form.
        RemoveHandler TimerGeneral.Elapsed, AddressOf TimerGeneralEvent
        RemoveHandler TimerGeneral1.Elapsed, AddressOf TimerGeneralEvent1
        RemoveHandler TimerPollSerial.Elapsed, AddressOf TimerPollSerialEvent

        ' Each file watcher's handlers are removed only when that watcher was created.
        If fwatcherBroadcastLockoutSC IsNot Nothing Then
            RemoveHandler fwatcherBroadcastLockoutSC.Changed, AddressOf BroadcastLockoutFileChangedSC
            RemoveHandler fwatcherBroadcastLockoutSC.Deleted, AddressOf BroadcastLockoutFileChangedSC
        End If

        If fwatcherBroadcastLockoutWS IsNot Nothing Then
            RemoveHandler fwatcherBroadcastLockoutWS.Changed, AddressOf BroadcastLockoutFileChangedWS
            RemoveHandler fwatcherBroadcastLockoutWS.Deleted, AddressOf BroadcastLockoutFileChangedWS
        End If

        If fwatcherUIDLookup IsNot Nothing Then
            RemoveHandler fwatcherUIDLookup.Changed, AddressOf UIDLookupFileChanged
            RemoveHandler fwatcherUIDLookup.Deleted, AddressOf UIDLookupFileChanged
        End If

        If fwatcherChannelLookup IsNot Nothing Then
            RemoveHandler fwatcherChannelLookup.Changed, AddressOf ChannelLookupFileChanged
            RemoveHandler fwatcherChannelLookup.Deleted, AddressOf ChannelLookupFileChanged
        End If

        DestroyIcons() ' now destroy the icons that were created with GetIconFromBitmap

        Call Test.d("Program Closing 2")

    End Sub

#End Region

#Region " Broadcast Lockout "
#Region " Create / Read "

    '# BROADCAST LOCKOUT FILE
    '#
    '# Add Frequencies, Talk Group ID's and Channel Names not to broadcast
    '# Optional SYSTEM= see below for 2 lines
    '# BCT8 - Use system name for conventional systems and system_site name for trunking systems
    '#
    '# Wildcards * and ? are accepted in the System and Channel name(s)
    '# Text after # is a comment
    '#
    '# 484.2875
    '# 4208
    '# 0-01-002
    '# 11Fh
    '# Ontario PD
    '# 484.2875 System=LAPD
    '# 4208  System=West Valley
    '# Channel * SYSTEM=*Valley

    Private Sub ConvertBroadcastLockoutFiles()

        ' Moves an old single lockout file into two per-service files. File.Copy without overwrite
        ' throws if a target already exists. The empty Catch swallows that, so an existing
        ' per-service file is kept unchanged, and the old file is still deleted.
        If File.Exists(ProgramDataFilesPath & "Broadcast Lockout.txt") Then
            Try : File.Copy(ProgramDataFilesPath & "Broadcast Lockout.txt", ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt") : Catch ex As Exception : End Try
            Try : File.Copy(ProgramDataFilesPath & "Broadcast Lockout.txt", ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt") : Catch ex As Exception : End Try
            Try : File.Delete(ProgramDataFilesPath & "Broadcast Lockout.txt") : Catch ex As Exception : End Try
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the lockout file at PathFile with a fresh header tagged with Text. User entries
    ''' below the old header are kept. Any exception is swallowed, so a failure before the write
    ''' leaves the file as it was.
    ''' </summary>
    Private Sub CreateBroadcastLockoutFile(ByVal PathFile As String, ByVal Text As String)

        Try

            Dim SB As New StringBuilder
            SB.Append("# BROADCAST LOCKOUT FILE - " & Text & NL)
            SB.Append(NL)
            SB.Append("# Add Frequencies, Talk Group IDs, and Channel Names not to broadcast" & NL)
            SB.Append(NL)
            SB.Append("# Optional ""SYSTEM=[see directly below 2 lines]""" & NL)
            SB.Append("# DMA SCANNERS - Use System Name for conventional systems and Site Name for trunking systems" & NL)
            SB.Append("# HP & SDS SCANNERS  - Use System Name for conventional systems and trunking systems" & NL)
            SB.Append(NL)
            SB.Append("# Wildcards * and ? are accepted in the System, Site, and Channel Names" & NL)
            SB.Append("# Text after # (Pound) characters are ignored" & NL)
            SB.Append(NL)
            SB.Append("# EXAMPLES:" & NL)
            SB.Append("# 484.2875" & NL)
            SB.Append("# 4208" & NL)
            SB.Append("# 0-01-002" & NL)
            SB.Append("# 11Fh" & NL)
            SB.Append("# Ontario PD" & NL)
            SB.Append("# 484.2875 SYSTEM=LAPD" & NL)
            SB.Append("# 4208 SYSTEM=West Valley" & NL)
            SB.Append("# Channel * SYSTEM=*Valley" & NL)

            ' The header length is counted from the header itself. Within that many old lines, only
            ' the leading blank and comment lines are dropped below, so a shorter old header loses no
            ' entries.
            Dim LineCount As Integer = CountChar(SB.ToString, NL)

            Dim CurrentFileString As String = String.Empty
            Dim Lines() As String
            Dim ValuesWereFound As Boolean
            If File.Exists(PathFile) Then
                CurrentFileString = File.ReadAllText(PathFile)
                ' Existing lines from index LineCount on are treated as user entries. Before that,
                ' the leading blank and comment lines are taken as the old header and replaced.
                Lines = CurrentFileString.Split(New String() {ControlChars.CrLf, ControlChars.Lf, ControlChars.Cr}, StringSplitOptions.None)
                'make sure all SYS= and SITE= become SYSTEM=
                Dim InHeader As Boolean = True
                For j = 0 To Lines.Length - 1
                    InHeader = InHeader AndAlso j < LineCount AndAlso (Lines(j).Trim = String.Empty OrElse Lines(j).Trim.StartsWith("#"))
                    If InHeader Then Continue For
                    ' Older SYS= and SITE= keys are rewritten to SYSTEM=, so "4208 SITE=West
                    ' Valley" becomes "4208 SYSTEM=West Valley". String.Replace is case-sensitive
                    ' here, so lowercase "site=" is left as it is.
                    Lines(j) = Lines(j).Replace("SYS=", "SYSTEM=").Replace("SITE=", "SYSTEM=").Trim
                    SB.Append(Lines(j) & NL)
                    ValuesWereFound = True
                Next
                ' Removes the two characters just added after the last user line, so each rewrite
                ' does not add another line ending at the end of the file.
                If ValuesWereFound Then SB.Length -= 2
            End If
            ' Under Option Compare Text this comparison ignores case, so a file that differs only
            ' in letter case is treated as unchanged and is not rewritten.
            If CurrentFileString = SB.ToString Then Exit Sub

            File.WriteAllText(PathFile, SB.ToString)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills List with the active entries from PathFile. The list is always cleared first, so a
    ''' missing file leaves it empty.
    ''' </summary>
    Private Sub ReadBroadcastLockoutFile(ByVal PathFile As String, ByVal List As List(Of String))

        Try

            List.Clear()

            If File.Exists(PathFile) Then
                Dim Lines() As String = File.ReadAllLines(PathFile)
                Dim i As Integer
                ' Blank lines are skipped, and text from the first # onward is cut off. For
                ' example, "4208 SYSTEM=West Valley # fire" gives "4208 SYSTEM=West Valley", and a
                ' line starting with # becomes empty and is not added.
                For Each s As String In Lines
                    s = s.Trim
                    If s <> String.Empty Then
                        'xxxx xxxx #xxxx comments
                        i = s.IndexOf("#")
                        If i > -1 Then s = s.Substring(0, i).Trim
                        If s <> String.Empty Then List.Add(s)
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A deleted file clears the Source Client lockout list. Other change types fall through and
    ''' are ignored.
    ''' </summary>
    Private Sub BroadcastLockoutFileChangedSC(ByVal sender As Object, ByVal e As FileSystemEventArgs)

        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                BroadcastLockoutListSC.Clear()
            Case WatcherChangeTypes.Changed
                ' Events are switched off during the reread so the burst of Changed events from
                ' one save does not start several reads. The 100 ms pause gives the writing
                ' program time to finish.
                fwatcherBroadcastLockoutSC.EnableRaisingEvents = False
                Threading.Thread.Sleep(100)
                ReadBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Source Client.txt", BroadcastLockoutListSC)
                ' ReadBroadcastLockoutFile swallows its own exceptions, so this line is always
                ' reached and the watcher never stays disabled.
                fwatcherBroadcastLockoutSC.EnableRaisingEvents = True
        End Select

    End Sub

    ''' <summary>
    ''' Same flow as the Source Client handler, for the Web Server list and file.
    ''' </summary>
    Private Sub BroadcastLockoutFileChangedWS(ByVal sender As Object, ByVal e As FileSystemEventArgs)

        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                BroadcastLockoutListWS.Clear()
            Case WatcherChangeTypes.Changed
                fwatcherBroadcastLockoutWS.EnableRaisingEvents = False
                Threading.Thread.Sleep(100)
                ReadBroadcastLockoutFile(ProgramDataFilesPath & "Broadcast Lockout - Web Server.txt", BroadcastLockoutListWS)
                fwatcherBroadcastLockoutWS.EnableRaisingEvents = True
        End Select

    End Sub

#End Region
#End Region
#Region " Radio Reference - User ID Lookup "

    ''' <summary>
    ''' Same delete-clears and pause-then-reread pattern, for the user ID lookup list.
    ''' </summary>
    Private Sub UIDLookupFileChanged(ByVal sender As Object, ByVal e As FileSystemEventArgs)

        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                UIDLookupList.Clear()
            Case WatcherChangeTypes.Changed
                fwatcherUIDLookup.EnableRaisingEvents = False
                Threading.Thread.Sleep(100)
                ReadUIDLookupFile()
                fwatcherUIDLookup.EnableRaisingEvents = True
        End Select

    End Sub

#End Region
#Region " Channel Lookup Text File "

    ''' <summary>
    ''' Same pattern, for the channel lookup list.
    ''' </summary>
    Private Sub ChannelLookupFileChanged(ByVal sender As Object, ByVal e As FileSystemEventArgs)

        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                ChannelLookupList.Clear()
            Case WatcherChangeTypes.Changed
                fwatcherChannelLookup.EnableRaisingEvents = False
                Threading.Thread.Sleep(100)
                ReadChannelLookupFile()
                fwatcherChannelLookup.EnableRaisingEvents = True
        End Select

    End Sub

    Private Sub CreateChannelLookupFile()

        Try

            Dim SB As New StringBuilder
            SB.Append("# CHANNEL LOOKUP FILE (BCT8, BC898T, & PRO-2052 SCANNERS)" & NL)
            SB.Append(NL)
            SB.Append("# Add Frequencies or Talk Group ID's followed by a space and Text Tag for lookup." & NL)
            SB.Append("# Optional - Add BANK=1(to 10) after the Text Tag for a specific bank lookup." & NL)
            SB.Append("# Text after # pound character are comments." & NL)
            SB.Append(NL)
            SB.Append("# EXAMPLES:" & NL)
            SB.Append("# 484.5875 Your Text Tag" & NL)
            SB.Append("# 4208 Your Text Tag" & NL)
            SB.Append("# 4304 Your Text Tag BANK=1" & NL)

            If File.Exists(ProgramDataFilesPath & "Channel Lookup.txt") Then
                Dim Lines() As String = File.ReadAllLines(ProgramDataFilesPath & "Channel Lookup.txt")
                For i = 10 To Lines.Length - 1 'Lines.Length starts at 1 & line 10 starts at 0
                    Lines(i) = Lines(i).Trim
                    SB.Append(Lines(i) & NL)
                Next
            End If

            File.WriteAllText(ProgramDataFilesPath & "Channel Lookup.txt", SB.ToString)

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Fills ChannelLookupList from the channel lookup file, with the same trim and # cut as the
    ''' lockout reader. A trailing BANK= setting stays in the stored entry text.
    ''' </summary>
    Private Sub ReadChannelLookupFile()

        Try

            If File.Exists(ProgramDataFilesPath & "Channel Lookup.txt") Then

                Dim Lines() As String
                Dim s As String
                Dim i As Integer

                Lines = File.ReadAllLines(ProgramDataFilesPath & "Channel Lookup.txt")
                ChannelLookupList.Clear()
                For Each s In Lines
                    s = s.Trim
                    If s <> String.Empty Then
                        'xxxx xxxx #xxxx comments
                        i = s.IndexOf("#")
                        If i > -1 Then s = s.Substring(0, i).Trim
                        If s <> String.Empty Then ChannelLookupList.Add(s)
                    End If
                Next

            Else
                ChannelLookupList.Clear()
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region
#Region " Notify Icon "

    ''' <summary>
    ''' Restores the window only when it is minimized. Show runs before WindowState is set back to
    ''' Normal, and the tray icon is hidden again.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick

        If WindowState = FormWindowState.Minimized Then
            NotifyIcon1.Visible = False
            Show()
            WindowState = FormWindowState.Normal
        End If

    End Sub

#End Region
#End Region

#Region " CheckBox 9 "

    Private Sub CheckBox9_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBox9.CheckedChanged

        ' TopMost follows the checkbox state.
        TopMost = CheckBox9.Checked

        Me.TopMost = Me.TopMost ' doesn't work without

    End Sub

#End Region
#Region " Button 1 " 'Auto Configure

    ''' <summary>
    ''' Opens the auto-configure dialog modally. The dialog gives its result back through Tag as a
    ''' string array of at least five elements, and Tag left as Nothing means nothing is filled in.
    ''' The form is disposed by hand because a form shown with ShowDialog is not disposed when it
    ''' closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Form As New FrmRRAutoConfig
        Form.ShowDialog(Me)
        If Form.Tag IsNot Nothing Then
            Dim A() As String = CType(Form.Tag, String())
            TextBox1.Text = A(0)
            TextBox2.Text = A(1)
            TextBox3.Text = A(2)
            TextBox4.Text = A(3)
            Label22.Text = A(4)
        End If
        Form.Dispose()

    End Sub

#End Region

#Region " Sliders and Meters "
    ''' <summary>
    ''' Stores the Source Client left level and updates its label. When the test panel is showing
    ''' the Source Client, it mirrors the value into TrackBar5. That raises TrackBar5's handler,
    ''' which writes the same value back, and the loop stops because setting an equal Value raises
    ''' no event. TrackBar5's range must hold every value of this slider, or setting Value throws.
    ''' </summary>
    Private Sub TrackBar1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar1.ValueChanged

        LeftLineInLevelSC = TrackBar1.Value
        SetLeftSideLable(LeftLineInLevelSC, Label10)

        ' Under Option Compare Text this Select Case ignores case. Any other service value mirrors
        ' nothing.
        Select Case AudioTestService
            Case "Source Client"
                TrackBar5.Value = LeftLineInLevelSC
                Label138.Text = Label10.Text
        End Select

    End Sub

    ''' <summary>
    ''' Right-channel counterpart of TrackBar1, mirrored into TrackBar6.
    ''' </summary>
    Private Sub TrackBar2_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar2.ValueChanged

        RightLineInLevelSC = TrackBar2.Value
        SetLeftSideLable(RightLineInLevelSC, Label11)

        Select Case AudioTestService
            Case "Source Client"
                TrackBar6.Value = RightLineInLevelSC
                Label133.Text = Label11.Text
        End Select

    End Sub

    ''' <summary>
    ''' Web Server left level, mirrored into TrackBar5 when the test panel shows the Web Server.
    ''' </summary>
    Private Sub TrackBar3_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar3.ValueChanged

        LeftLineInLevelWS = TrackBar3.Value
        SetLeftSideLable(LeftLineInLevelWS, Label76)

        Select Case AudioTestService
            Case "Web Server"
                TrackBar5.Value = LeftLineInLevelWS
                Label138.Text = Label76.Text
        End Select

    End Sub

    Private Sub TrackBar4_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar4.ValueChanged

        RightLineInLevelWS = TrackBar4.Value
        SetLeftSideLable(RightLineInLevelWS, Label59)

        Select Case AudioTestService
            Case "Web Server"
                TrackBar6.Value = RightLineInLevelWS
                Label133.Text = Label59.Text
        End Select

    End Sub

    ''' <summary>
    ''' The test-panel left slider writes through to whichever service is being tested, so moving it
    ''' changes that service's real level and label.
    ''' </summary>
    Private Sub TrackBar5_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar5.ValueChanged

        SetLeftSideLable(TrackBar5.Value, Label138)

        Select Case AudioTestService
            Case "Source Client"
                TrackBar1.Value = TrackBar5.Value
                LeftLineInLevelSC = TrackBar1.Value
                Label10.Text = Label138.Text
            Case "Web Server"
                TrackBar3.Value = TrackBar5.Value
                LeftLineInLevelWS = TrackBar3.Value
                Label76.Text = Label138.Text
        End Select

    End Sub

    Private Sub TrackBar6_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar6.ValueChanged

        SetLeftSideLable(TrackBar6.Value, Label133)

        Select Case AudioTestService
            Case "Source Client"
                TrackBar2.Value = TrackBar6.Value
                RightLineInLevelSC = TrackBar2.Value
                Label11.Text = Label133.Text
            Case "Web Server"
                TrackBar4.Value = TrackBar6.Value
                RightLineInLevelWS = TrackBar4.Value
                Label59.Text = Label133.Text
        End Select

    End Sub

    ''' <summary>
    ''' Sets the left speaker output. When CheckBox19 links the two speakers, TrackBar8 is moved
    ''' too. Its handler then sets TrackBar7 to the value it already has, so no further event
    ''' follows.
    ''' </summary>
    Private Sub TrackBar7_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar7.ValueChanged

        LeftSpeakerOut = TrackBar7.Value
        SetRightSideLable(LeftSpeakerOut, Label101)

        If CheckBox19.Checked Then
            RightSpeakerOut = LeftSpeakerOut
            TrackBar8.Value = LeftSpeakerOut
            SetRightSideLable(RightSpeakerOut, Label92)
        End If

        CheckSlidersCenter()

    End Sub

    Private Sub TrackBar8_ValueChanged(sender As System.Object, e As System.EventArgs) Handles TrackBar8.ValueChanged

        RightSpeakerOut = TrackBar8.Value
        SetRightSideLable(RightSpeakerOut, Label92)

        If CheckBox19.Checked Then
            LeftSpeakerOut = RightSpeakerOut
            TrackBar7.Value = RightSpeakerOut
            SetRightSideLable(LeftSpeakerOut, Label101)
        End If

        CheckSlidersCenter()

    End Sub

#End Region
#Region " Sound Card Device - V0.9 "

    ''' <summary>
    ''' Calls the SelectedIndexChanged handler directly, so the layout is redone even when the same
    ''' item is picked again and no index change fires. That handler ignores sender and e, so
    ''' passing Nothing is fine.
    ''' </summary>
    Private Sub ComboBox3_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.DropDownClosed

        ComboBox3_SelectedIndexChanged(Nothing, Nothing)

        WaveInIDSC = ComboBox3.Text
        SetControlsSC()

    End Sub

    ''' <summary>
    ''' "URL" input forces mono. It hides the right-channel controls and moves the left slider,
    ''' meter and labels down by 34 pixels (216 to 250, 251 to 285, 205 to 239, 248 to 282) so they
    ''' sit alone. The Else branch puts back exactly those positions. Under Option Compare Text,
    ''' "url" also matches.
    ''' </summary>
    Private Sub ComboBox3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox3.SelectedIndexChanged

        If ComboBox3.Text = "URL" Then
            Label13.Enabled = False
            ComboBox4.Enabled = False
            ChannelsSC = "Mono"
            ComboBox4.Text = ChannelsSC
            TrackBar2.Visible = False
            AudioMeter2.Visible = False
            TrackBar1.Top = 250
            AudioMeter1.Top = 285
            Label11.Visible = False
            Label70.Visible = False
            Label10.Top = 239
            Label75.Top = 282
            Label84.Visible = False
            Label85.Visible = False
            Button28.Visible = True
            CheckBox102.Visible = True 'Test Audio
            AudioControl1.Channels = "MonoBoth"
        Else
            Label13.Enabled = True
            ComboBox4.Enabled = True
            ChannelsSC = ComboBox4.Text
            TrackBar2.Visible = True
            AudioMeter2.Visible = True
            TrackBar1.Top = 216
            AudioMeter1.Top = 251
            Label11.Visible = True
            Label70.Visible = True
            Label10.Top = 205
            Label75.Top = 248
            Label84.Visible = True
            Label85.Visible = True
            Button28.Visible = False
            CheckBox102.Visible = False 'Test Audio
            AudioControl1.Channels = ChannelsSC
        End If

        ' Redraw so the new Channels value is shown.
        AudioControl1.Invalidate()

        ' The test panel is updated after the main panel so both agree on the channel layout.
        CommonSelectTestAudioControl()

        Application.DoEvents() 'Visual graphs

    End Sub

    ''' <summary>
    ''' Always resets the test panel to its two-slider layout first, and only then switches it to
    ''' mono when the service being tested uses URL input. Without the reset, moving away from URL
    ''' would leave the mono layout in place. When AudioTestService matches neither case, the layout
    ''' stays two-slider and AudioControl3.Channels is not changed.
    ''' </summary>
    Private Sub CommonSelectTestAudioControl()

        TrackBar5.Top = 40
        AudioMeter5.Top = 75
        TrackBar6.Visible = True
        AudioMeter6.Visible = True
        Label104.Visible = True
        Label103.Visible = True
        Label133.Visible = True
        Label102.Visible = True
        Label138.Top = 29
        Label131.Top = 72

        Select Case AudioTestService
            Case "Source Client"
                If ComboBox3.Text <> "URL" Then
                    AudioControl3.Channels = ChannelsSC
                Else
                    SelectTestAudioControlMono()
                End If
            Case "Web Server"
                If ComboBox7.Text <> "URL" Then
                    AudioControl3.Channels = ChannelsWS
                Else
                    SelectTestAudioControlMono()
                End If
        End Select

    End Sub

    ''' <summary>
    ''' The single-slider layout moves the remaining test slider, meter and labels down by 35 pixels
    ''' (40 to 75, 75 to 110, 29 to 64, 72 to 107) and hides the right-channel parts.
    ''' </summary>
    Private Sub SelectTestAudioControlMono()

        AudioControl3.Channels = "MonoBoth"
        TrackBar5.Top = 75
        AudioMeter5.Top = 110
        TrackBar6.Visible = False
        AudioMeter6.Visible = False
        Label104.Visible = False
        Label103.Visible = False
        Label133.Visible = False
        Label102.Visible = False
        Label138.Top = 64
        Label131.Top = 107

    End Sub

    ''' <summary>
    ''' The chosen channel mode is copied to the display control and the test panel before the
    ''' Source Client controls are set.
    ''' </summary>
    Private Sub ComboBox4_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.DropDownClosed

        ChannelsSC = ComboBox4.Text
        AudioControl1.Channels = ChannelsSC 'WavePlayer uses this for display !!!!!!!

        CommonSelectTestAudioControl()

        SetControlsSC()

    End Sub

    Private Sub ComboBox5_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.DropDownClosed

        ' IsNumericStr guards the CInt call. Text such as "44100" sets 44100, while non-numeric
        ' text keeps the previous rate. SetControlsSC runs in either case.
        If IsNumericStr(ComboBox5.Text) Then SampleRateSC = CInt(ComboBox5.Text)
        SetControlsSC()

    End Sub

    Private Sub ComboBox6_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.DropDownClosed

        ' Same guard for the Source Client MP3 bit rate.
        If IsNumericStr(ComboBox6.Text) Then mp3BitRateSC = CInt(ComboBox6.Text)
        SetControlsSC()

    End Sub

    ''' <summary>
    ''' Web Server counterpart of ComboBox3: forces the layout update, then stores the device.
    ''' </summary>
    Private Sub ComboBox7_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.DropDownClosed

        ComboBox7_SelectedIndexChanged(Nothing, Nothing)

        WaveInIDWS = ComboBox7.Text
        SetControlsWS()

    End Sub

    Private Sub ComboBox7_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox7.SelectedIndexChanged

        ' Same "URL" layout as the Source Client panel, with the same 34-pixel offsets, applied to
        ' the Web Server controls.
        If ComboBox7.Text = "URL" Then
            Label34.Enabled = False
            ComboBox8.Enabled = False
            ChannelsWS = "Mono"
            ComboBox8.Text = ChannelsWS
            TrackBar4.Visible = False
            AudioMeter4.Visible = False
            TrackBar3.Top = 250
            AudioMeter3.Top = 285
            Label59.Visible = False
            Label31.Visible = False
            Label76.Top = 239
            Label32.Top = 282
            Label86.Visible = False
            Label87.Visible = False
            Button29.Visible = True
            CheckBox12.Visible = True 'Test Audio
            AudioControl2.Channels = "MonoBoth"
        Else
            Label34.Enabled = True
            ComboBox8.Enabled = True
            ChannelsWS = ComboBox8.Text
            TrackBar4.Visible = True
            AudioMeter4.Visible = True
            TrackBar3.Top = 216
            AudioMeter3.Top = 251
            Label59.Visible = True
            Label31.Visible = True
            Label76.Top = 205
            Label32.Top = 248
            Label86.Visible = True
            Label87.Visible = True
            Button29.Visible = False
            CheckBox12.Visible = False 'Test Audio
            AudioControl2.Channels = ChannelsWS
        End If

        AudioControl2.Invalidate()

        CommonSelectTestAudioControl()

        Application.DoEvents() 'Visual graphs

    End Sub

    ''' <summary>
    ''' The Web Server channel mode is copied to its display control and the test panel.
    ''' </summary>
    Private Sub ComboBox8_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.DropDownClosed

        ChannelsWS = ComboBox8.Text
        AudioControl2.Channels = ChannelsWS 'WavePlayer uses this for display !!!!!!!

        CommonSelectTestAudioControl()

        SetControlsWS()

    End Sub

    Private Sub ComboBox9_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.DropDownClosed

        ' Non-numeric text leaves SampleRateWS unchanged.
        If IsNumericStr(ComboBox9.Text) Then SampleRateWS = CInt(ComboBox9.Text)
        SetControlsWS()

    End Sub

    Private Sub ComboBox10_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.DropDownClosed

        ' Non-numeric text leaves mp3BitRateWS unchanged.
        If IsNumericStr(ComboBox10.Text) Then mp3BitRateWS = CInt(ComboBox10.Text)
        SetControlsWS()

    End Sub

    ''' <summary>
    ''' Shows the fields that fit the chosen server type. Index -1 changes no visibility, but
    ''' SetControlsSC still runs.
    ''' </summary>
    Private Sub ComboBox1_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed

        Select Case ComboBox1.SelectedIndex
            Case 0
                Button1.Visible = True
                Label95.Visible = False
                Label58.Visible = False
                Label4.Text = "Mount"
                TextBox3.Visible = True
                ' The mount is trimmed and forced to start with "/". For example, " live " gives
                ' "/live", and an empty box gives "/", which becomes "/stream". StartsWith is not
                ' affected by Option Compare Text.
                TextBox3.Text = TextBox3.Text.Trim
                If Not TextBox3.Text.StartsWith("/") Then TextBox3.Text = "/" & TextBox3.Text
                If TextBox3.Text = "/" Then TextBox3.Text = "/stream"
                TextBox23.Visible = False
                Label21.Visible = True
                Label22.Visible = True
                ' Only type 0 shows the auto-configure button and Label21 and Label22, where
                ' Label22 receives A(4) from the dialog. It also hides the extra stream fields.
                Button10.Visible = True
                Label6.Visible = True
                TextBox5.Visible = True
                Label7.Visible = False
                TextBox6.Visible = False
                Label8.Visible = False
                ComboBox2.Visible = False
                Label9.Visible = False
                TextBox7.Visible = False
            Case 1
                Button1.Visible = False
                Label95.Visible = False
                Label58.Visible = False
                Label4.Text = "Mount"
                TextBox3.Visible = True
                TextBox3.Text = TextBox3.Text.Trim
                If Not TextBox3.Text.StartsWith("/") Then TextBox3.Text = "/" & TextBox3.Text
                If TextBox3.Text = "/" Then TextBox3.Text = "/stream"
                TextBox23.Visible = False
                Label21.Visible = False
                Label22.Visible = False
                Button10.Visible = False
                Label6.Text = "Stream Name (Optional)"
                Label6.Visible = True
                TextBox5.Visible = True
                Label7.Visible = True
                TextBox6.Visible = True
                Label8.Visible = True
                ComboBox2.Visible = True
                Label9.Visible = True
                TextBox7.Visible = True
            ' Type 2 swaps the mount box for TextBox23 and hides all auto-configure controls. Its
            ' Stream Name label has no "(Optional)".
            Case 2
                Button1.Visible = False
                Label95.Visible = True
                Label58.Visible = True
                Label4.Text = "Stream ID (Optional) (For v2 Servers)"
                TextBox3.Visible = False
                TextBox23.Visible = True
                TextBox23.Text = TextBox23.Text.Trim
                Label21.Visible = False
                Label22.Visible = False
                Button10.Visible = False
                Label6.Text = "Stream Name"
                Label6.Visible = True
                TextBox5.Visible = True
                Label7.Visible = True
                TextBox6.Visible = True
                Label8.Visible = True
                ComboBox2.Visible = True
                Label9.Visible = True
                TextBox7.Visible = True
        End Select

        SetControlsSC()

    End Sub

#End Region
#Region " Get Index or Cache Button Click "

#Region " Button 4 "
    ''' <summary>
    ''' Clears the grid only after confirmation, using the button's own text as the question. An
    ''' empty grid returns at once without asking.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        If DataGridView5.Rows.Count = 0 Then Exit Sub

        If MyMessageBox.Show(Me, Button4.Text & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", ProgramName,
                                  MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        DataGridView5.Rows.Clear()

    End Sub


    ''' <summary>
    ''' Same confirm-then-clear flow, for DataGridView7.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        If DataGridView7.Rows.Count = 0 Then Exit Sub

        If MyMessageBox.Show(Me, Button8.Text & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", ProgramName,
                                  MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then Exit Sub

        DataGridView7.Rows.Clear()


    End Sub
#End Region
#End Region
End Class
