' Event handlers and helpers for the main form. Most of them copy control values into form-level
' settings fields, mirror values between paired controls that show the same setting on different
' tabs, or launch folders, files and helper programs. Errors from launching those are caught and
' ignored. The local and external IP lookup runs on a BackgroundWorker, and that worker field also
' serves as a busy flag. UpdateGUI routes updates from other threads onto the UI thread.
' FormatWSGrid must run before any DataGridView4 sort, because the sort handler relies on its
' column names and on column positions 1 and 2. Option Compare Text makes the = and Select Case
' string matches below case-insensitive; .NET methods such as Replace and Contains still compare
' case-sensitively.
Option Compare Text

#Region "Imports"

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Runtime
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Web.Services.Protocols
Imports Microsoft.Win32
Imports Microsoft.Win32.SystemEvents

#End Region

Partial Public Class FrmMain

    Private Sub RadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.CheckedChanged

        ' CheckedChanged also fires when the button is unchecked, so the settings are applied only
        ' when it becomes the selected source.
        If RadioButton4.Checked Then

            MetaDataSource = 4

            Enabled1(False)

            Enabled3(False)

            ' The port is closed only if it is open, which avoids calling Close on a port that is
            ' already closed.
            If SerialPort1.IsOpen Then SerialPort1.Close()

        End If

    End Sub

    Private Sub TextBox15_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox15.TextChanged

        MetadataCustomFormat = TextBox15.Text

    End Sub

    Private Sub TextBox16_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox16.TextChanged

        MetaDataScanningTag = TextBox16.Text

    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox7.CheckedChanged

        MetaDataShowScanningTag = CheckBox7.Checked

        ' The scanning tag can only be edited while it is set to be shown.
        TextBox16.Enabled = CheckBox7.Checked

    End Sub

    Private Sub DataGridView3_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView3.CellClick

        ' A RowIndex of -1 is a header click and has no row to read. The value in cell 4 is stored
        ' only when it is numeric, so other values leave the previous process id unchanged.
        If e.RowIndex > -1 Then

            If IsNumericStr(DataGridView3.Rows(e.RowIndex).Cells(4).Value) Then

                MetaDataProcessId = DataGridView3.Rows(e.RowIndex).Cells(4).Value

            End If

        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click

        ' When the peak is already zero there is nothing to reset, so the confirmation is skipped.
        ' The two carriage returns put a blank line between the button caption and the question.
        If PeakListenersSC = 0 Then Exit Sub

        If MessageBoxEx.Show(Me, Button3.Text & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

            PeakListenersSC = 0

            Label20.Text = "0"

        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click

        ' Same reset flow as Button3, applied to the second peak counter and its label.
        If PeakListenersWS = 0 Then Exit Sub

        If MessageBoxEx.Show(Me, Button7.Text & ControlChars.Cr & ControlChars.Cr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then

            PeakListenersWS = 0

            Label41.Text = "0"

        End If

    End Sub

    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus

        ' Normalises the mount path on leaving the box. "live" becomes "/live". An empty box
        ' becomes "/" and then "/stream". A box of spaces becomes "/  ", which trims to "/" and so
        ' also becomes "/stream".
        If TextBox3.Text.StartsWith("/") = False Then TextBox3.Text = "/" & TextBox3.Text

        If TextBox3.Text.Trim = "/" Then TextBox3.Text = "/stream"

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim DialogResult As Windows.Forms.DialogResult

        Dim Dlg As New FolderBrowserDialog()

        Dlg.Description = "Select The Folder To Serve Folders && Files"

        Dlg.SelectedPath = Label151.Text

        DialogResult = Dlg.ShowDialog()

        If DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The chosen path is stored with a trailing backslash, which lets other code append file
        ' names directly. A cancelled dialog leaves the label unchanged.
        Label151.Text = Dlg.SelectedPath & "\"

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim Dlg As New OpenFileDialog

        ' The dialog opens in the folder of the current metadata file, or in the application
        ' folder when none is set.
        If MetaDataFile.Trim = String.Empty Then Dlg.InitialDirectory = AppPath() Else Dlg.InitialDirectory = Path.GetDirectoryName(MetaDataFile)

        Dlg.Title = "Select File"

        Dlg.FileName = Path.GetFileName(MetaDataFile)

        Dlg.RestoreDirectory = True

        If Dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        MetaDataFile = Dlg.FileName

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

        DisplayCustomCaption()

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try

            ' Opens the default mail handler with the address taken from the link data and a fixed
            ' subject. A failure, such as having no handler, is swallowed.
            Process.Start("mailto:" & e.Link.LinkData.ToString & "?subject=RadioFeed")

        Catch ex As Exception

        End Try

    End Sub

    Private Sub LinkLabe_2_3_4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked, LinkLabel4.LinkClicked

        Try

            ' LinkData is passed straight to the shell, which opens it with the associated
            ' program.
            Process.Start(e.Link.LinkData.ToString)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button_12_13_15_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.Click, Button13.Click, Button15.Click

        Try

            ' Major versions below 6 get the legacy volume program. Newer systems get the Sound
            ' control panel applet, with an argument that picks the tab to show.
            If System.Environment.OSVersion.Version.Major < 6 Then

                Process.Start("sndvol32")

            Else

                Process.Start("control.exe", "mmsys.cpl ,1")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBox14_19_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox14.SelectedIndexChanged, ComboBox19.SelectedIndexChanged

        ' Both combos share this handler. The sender's text becomes the setting and is written to
        ' both boxes, so they always show the same tone type.
        Dim CB As ComboBox = sender

        TestToneType = CB.Text

        ComboBox14.Text = TestToneType

        ComboBox19.Text = TestToneType

    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click

        ' A non-Nothing worker means a lookup is still running, so further clicks are ignored
        ' until RunWorkerCompleted clears the field.
        If GetIPBackgroundWorker IsNot Nothing Then Exit Sub

        ' DoEvents lets the wait cursor paint before the worker starts.
        Cursor = Cursors.WaitCursor : System.Windows.Forms.Application.DoEvents()

        ' Assigning the field hooks up the DoWork and RunWorkerCompleted handlers, because those
        ' handlers are attached with Handles.
        GetIPBackgroundWorker = New BackgroundWorker : GetIPBackgroundWorker.RunWorkerAsync()

    End Sub

    Private Sub GetIPBackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles GetIPBackgroundWorker.DoWork

        ' Parsing and formatting on the worker thread use the invariant culture.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture

        Dim IP As String = String.Empty
        Dim ExternalIP As String = String.Empty
        Dim Entry As IPHostEntry
        Dim Addr As IPAddress

        Try

            Entry = Dns.GetHostEntry(Dns.GetHostName())

            ' Takes the first IPv4 address of the local host. If there is none, IP stays empty.
            For Each Addr In Entry.AddressList

                If Addr.AddressFamily = AddressFamily.InterNetwork Then

                    IP = Addr.ToString()

                    Exit For

                End If

            Next

            ' The external address is downloaded as plain text. An exception here or in the DNS
            ' lookup leaves whichever values were already set.
            ExternalIP = General.HttpDownloadString(RalsaNor.Helper.a11, Nothing)

        Catch ex As Exception

        End Try

        ' The result is set after the Try block, so even after a failure the completion handler
        ' receives two strings, possibly empty, at indexes 0 and 1.
        e.Result = New String() {IP, ExternalIP}

    End Sub

    Private Sub GetIPBackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles GetIPBackgroundWorker.RunWorkerCompleted

        ' This runs on the thread that started the worker, so the text boxes can be set directly.
        Dim strArray() As String = e.Result

        Dim IP As String = strArray(0)
        Dim ExternalIP As String = strArray(1)

        TextBox18.Text = IP

        TextBox19.Text = ExternalIP

        Cursor = Cursors.Arrow

        ' Clearing the field re-enables Button14 for another lookup.
        GetIPBackgroundWorker = Nothing

    End Sub

    Private Sub TrackBar10_12_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar10.ValueChanged, TrackBar12.ValueChanged

        Dim TrackBarAudioHortizontal As MyTrackBarAudioHortizontal = sender

        ' The coarse bars step in 50 Hz units: bar value v gives (v + 1) * 50. For example, value
        ' 19 gives 1000 Hz. Both coarse bars, the fine bar and all three labels are then set to
        ' match.
        TestToneFrequency = (TrackBarAudioHortizontal.Value + 1) * 50

        TrackBar10.Value = CInt(TestToneFrequency / 50) - 1

        TrackBar12.Value = CInt(TestToneFrequency / 50) - 1

        TrackBar13.Value = TestToneFrequency

        Label99.Text = TestToneFrequency

        Label117.Text = TestToneFrequency

        Label122.Text = TestToneFrequency

    End Sub

    Private Sub TrackBar13_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar13.ValueChanged

        TestToneFrequency = TrackBar13.Value

        ' The fine bar's exact frequency is mapped to the nearest coarse step. CInt rounds half to
        ' even, so 1030 / 50 = 20.6 becomes 21 and then 20, while 1025 / 50 = 20.5 becomes 20 and
        ' then 19.
        TrackBar10.Value = CInt(TestToneFrequency / 50) - 1

        TrackBar12.Value = CInt(TestToneFrequency / 50) - 1

        Label99.Text = TestToneFrequency

        Label117.Text = TestToneFrequency

        Label122.Text = TestToneFrequency

    End Sub

    Private Sub Button16_17_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button16.Click, Button17.Click

        Try

            ' Creates the file, then opens it with its associated program. The virtual store copy
            ' is tried first and the application folder second.
            CreateBroadcastLockoutFile()


            If File.Exists(AppPathVirtualStore() & "Broadcast Lockout.txt") Then

                Process.Start(AppPathVirtualStore() & "Broadcast Lockout.txt")

            ElseIf File.Exists(AppPath() & "Broadcast Lockout.txt") Then

                Process.Start(AppPath() & "Broadcast Lockout.txt")

            Else

                General.Message("Broadcast Lockout.txt" & ControlChars.Cr & ControlChars.Cr & "File Not Found.")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged

        ' Shows the entered number plus one, for example "8000" shows "8001". The numeric check
        ' keeps CInt from throwing on text, and non-numeric text clears the label.
        If General.IsNumericStr(TextBox2.Text) Then Label58.Text = CInt(TextBox2.Text) + 1 Else Label58.Text = String.Empty

    End Sub

    Private Sub ComboBox12_DropDown(sender As Object, e As EventArgs) Handles ComboBox12.DropDown

        ' The port list is rebuilt on each drop-down, so devices plugged in since the last look
        ' appear.
        GetComPorts()

    End Sub

    Private Sub ComboBox12_13_DropDownClosed(sender As Object, e As EventArgs) Handles ComboBox13.DropDownClosed, ComboBox12.DropDownClosed

        ' Closing either combo reconnects using whatever port and setting are selected at that
        ' moment.
        SerialPortConnect()

    End Sub

    Private Sub CheckBox16_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox16.CheckedChanged

        AudioLoopback = CheckBox16.Checked

        AudioDiagram3.Loopback = AudioLoopback

        ' Only turning loopback off acts here: it stops playback processing 1. Turning it on just
        ' sets the flags.
        If AudioLoopback = False Then StopPlaybackProcessing(1)

    End Sub

    Private Sub ComboBox17_18_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox17.SelectedIndexChanged, ComboBox18.SelectedIndexChanged

        ' Both combos share the value and stay in sync like the tone type combos. The scopes are
        ' cleared so no trace from the previous service remains.
        Dim CB As ComboBox = sender

        AudioTestService = CB.Text

        ComboBox17.Text = AudioTestService

        ComboBox18.Text = AudioTestService

        AudioScope3.ClearScope()

        AudioScope4.ClearScope()

        ' The test bars and meters copy the levels of the chosen service. Text that matches
        ' neither case leaves them as they were.
        Select Case AudioTestService

            Case "Source Client"

                AudioDiagram3.Channels = ChannelsSC

                TrackBar5.Value = TrackBar1.Value

                TrackBar6.Value = TrackBar2.Value

                AudioMeter5.Value = AudioMeter1.Value

                AudioMeter6.Value = AudioMeter2.Value

            Case "Web Server"

                AudioDiagram3.Channels = ChannelsWS

                TrackBar5.Value = TrackBar3.Value

                TrackBar6.Value = TrackBar4.Value

                AudioMeter5.Value = AudioMeter3.Value

                AudioMeter6.Value = AudioMeter4.Value

        End Select

        ' -96 resets the loopback meters to their floor value.
        AudioMeter7.Value = -96

        AudioMeter8.Value = -96

        ' Any existing playback processing object is disposed and cleared when the service
        ' changes.
        If PlaybackProcessing1 IsNot Nothing Then PlaybackProcessing1.Dispose() : PlaybackProcessing1 = Nothing

        SetLeftSideLable(TrackBar5.Value, Label138)

        SetLeftSideLable(TrackBar6.Value, Label133)

        CheckWaveInError()

    End Sub

    Private Sub CheckBox17_6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox17.CheckedChanged, CheckBox6.CheckedChanged

        Dim CheckBox As CheckBox = sender

        ' One flag drives both check boxes. Turning the capture tone on unchecks the playback
        ' tone, so the two are not on together from this side.
        CaptureTestToneOn = CheckBox.Checked

        CheckBox17.Checked = CaptureTestToneOn

        CheckBox6.Checked = CaptureTestToneOn

        If CheckBox17.Checked Then CheckBox18.Checked = False

    End Sub

    Private Sub CheckBox18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox18.CheckedChanged

        PlaybackTestToneOn = CheckBox18.Checked

        If PlaybackTestToneOn = True Then

            ' A new thread is started each time the box becomes checked. Unchecking only clears
            ' the flag here.
            Dim PlaybackThread As New Thread(AddressOf TestTonePlayback)

            PlaybackThread.Start()

        End If

    End Sub

    Private Sub TrackBar11_ValueChanged(sender As Object, e As EventArgs) Handles TrackBar9.ValueChanged, TrackBar11.ValueChanged

        Dim TrackBarAudioHortizontal As MyTrackBarAudioHortizontal = sender

        ' Bar values are offset by 97. Value 97 gives level 0 and value 0 gives -97. Both bars and
        ' both labels are then set to the same level.
        TestToneLevel = TrackBarAudioHortizontal.Value - 97

        TrackBar9.Value = TestToneLevel + 97

        TrackBar11.Value = TestToneLevel + 97

        Label97.Text = TestToneLevel

        Label118.Text = TestToneLevel

    End Sub

    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        ' Resets both speaker outputs to 30 and recentres their bars, updating the right-side
        ' labels.
        LeftSpeakerOut = 30 : TrackBar7.Value = LeftSpeakerOut : TrackBar7.Center = True : SetRightSideLable(LeftSpeakerOut, Label101)

        RightSpeakerOut = 30 : TrackBar8.Value = RightSpeakerOut : TrackBar8.Center = True : SetRightSideLable(RightSpeakerOut, Label92)

    End Sub

    Private Sub TextBox2_8_10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress, TextBox8.KeyPress, TextBox10.KeyPress

        ' TextBoxNumbersOnly decides whether the key is swallowed, which keeps these three boxes
        ' numeric while typing.
        e.Handled = TextBoxNumbersOnly(e)

    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged

        MilitaryTime = CheckBox8.Checked

    End Sub

    Private Sub DataGridView4_SortCompare(ByVal sender As Object, ByVal e As DataGridViewSortCompareEventArgs) Handles DataGridView4.SortCompare

        Dim c1 As String
        Dim c2 As String
        Dim Split() As String

        'Order IP address
        Split = e.CellValue1.ToString.Split(".")
        If Split.Length = 4 Then c1 = Split(0).PadLeft(3, "0") _
        & Split(1).PadLeft(3, "0") & Split(2).PadLeft(3, "0") & Split(3).PadLeft(3, "0") _
        Else c1 = DataGridView4.Rows(e.RowIndex1).Cells(1).Value

        Split = e.CellValue2.ToString.Split(".")
        If Split.Length = 4 Then c2 = Split(0).PadLeft(3, "0") _
        & Split(1).PadLeft(3, "0") & Split(2).PadLeft(3, "0") & Split(3).PadLeft(3, "0") _
        Else c2 = DataGridView4.Rows(e.RowIndex2).Cells(1).Value

        'Add Port numbers
        Dim p1 As String = If(IsNumeric(DataGridView4.Rows(e.RowIndex1).Cells(2).Value), CStr(DataGridView4.Rows(e.RowIndex1).Cells(2).Value).PadLeft(5, "0"), "00000")
        ' Ports are padded to five digits, so "80" becomes "00080" and sorts before "8000". A
        ' non-numeric port counts as "00000".
        Dim p2 As String = If(IsNumeric(DataGridView4.Rows(e.RowIndex2).Cells(2).Value), CStr(DataGridView4.Rows(e.RowIndex2).Cells(2).Value).PadLeft(5, "0"), "00000")

        ' IP sorts by address and then port. Port sorts by port, then by address. The text columns
        ' sort by their own text, with address and port breaking ties. Handled is set for every
        ' column, so any other column, such as the hidden Instance column, compares as equal.
        Select Case e.Column.Name

            Case "IP"

                e.SortResult = String.Compare(c1 & p1, c2 & p2)

            Case "Port"

                e.SortResult = String.Compare(p1, p2)

                If e.SortResult = 0 Then e.SortResult = String.Compare(c1, c2)

            Case "User-Agent", "TimeConnected"

                e.SortResult = String.Compare(e.CellValue1.ToString, e.CellValue2.ToString)

                If e.SortResult = 0 Then e.SortResult = String.Compare(c1 & p1, c2 & p2)

        End Select

        e.Handled = True

    End Sub

    Private Sub ComboBox20_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ComboBox20.SelectedIndexChanged

        ' All four scopes share the colour named in the combo.
        AudioScopeColor = Color.FromName(ComboBox20.Text)

        AudioScope1.LineColor = AudioScopeColor

        AudioScope2.LineColor = AudioScopeColor

        AudioScope3.LineColor = AudioScopeColor

        AudioScope4.LineColor = AudioScopeColor

    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click

        Try

            CreateUIDLookupFile()


            If File.Exists(AppPathVirtualStore() & "UID Lookup.txt") Then

                Process.Start(AppPathVirtualStore() & "UID Lookup.txt")

            ElseIf File.Exists(AppPath() & "UID Lookup.txt") Then

                Process.Start(AppPath() & "UID Lookup.txt")

            Else

                General.Message("UID Lookup.txt" & ControlChars.Cr & ControlChars.Cr & "File Not Found.")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub ComboBox15_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox15.SelectedIndexChanged

        Dim Seconds As Double

        If ComboBox15.Text.Contains("Second") Then

            ' "Seconds" is removed before "Second", so "5 Seconds" leaves "5" rather than "5s".
            ' The result converts to 5000 ms. Text without "Second" leaves Seconds at 0.
            Seconds = CDbl(ComboBox15.Text.Replace("Seconds", String.Empty).Replace("Second", String.Empty).Trim)

        End If

        ' The web server may not exist yet; the new interval is applied only when it does.
        If WebServer1 IsNot Nothing Then WebServer1.UpdateInterval = Seconds * 1000

    End Sub

    Private Sub TextBox22_LostFocus(sender As Object, e As EventArgs) Handles TextBox22.LostFocus

        ' A blank name becomes "stream". Unlike TextBox3, no leading slash is added.
        If TextBox22.Text.Trim = String.Empty Then TextBox22.Text = "stream"

    End Sub

    Private Sub RadioButton_20_21_22_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton22.CheckedChanged, RadioButton20.CheckedChanged

        ' Both buttons are handled, so the box updates whichever button in the group changes
        ' state.
        TextBox24.Enabled = RadioButton22.Checked

    End Sub

    Private Sub RadioButton_23_24_25_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton25.CheckedChanged, RadioButton24.CheckedChanged, RadioButton23.CheckedChanged

        TextBox23.Enabled = RadioButton25.Checked

        ' The folder picker and its label are usable for either of the two folder-serving options.
        If RadioButton24.Checked OrElse RadioButton25.Checked Then Button5.Enabled = True : Label151.Enabled = True Else Button5.Enabled = False : Label151.Enabled = False


    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged

        AudioScope1.BrushBlend = CheckBox4.Checked

        AudioScope2.BrushBlend = CheckBox4.Checked

        AudioScope3.BrushBlend = CheckBox4.Checked

        AudioScope4.BrushBlend = CheckBox4.Checked

    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click

        Dim FrmFilters As New FrmFilters

        ' Only numeric entries are loaded into the dialog and kept from it. The list is replaced
        ' after the dialog closes, whatever the dialog result.
        For Each UID As String In FiltersList

            If General.IsNumericStr(UID) Then FrmFilters.ListBox1.Items.Add(UID)

        Next


        FrmFilters.ShowDialog(Me)


        FiltersList.Clear()

        For Each UID As String In FrmFilters.ListBox1.Items

            If General.IsNumericStr(UID) Then FiltersList.Add(UID)

        Next

        ' The dialog is disposed only after its list box has been read back.
        FrmFilters.Dispose()

    End Sub

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click

        Try

            CreateChannelLookupFile()


            If File.Exists(AppPathVirtualStore() & "Channel Lookup.txt") Then

                Process.Start(AppPathVirtualStore() & "Channel Lookup.txt")

            ElseIf File.Exists(AppPath() & "Channel Lookup.txt") Then

                Process.Start(AppPath() & "Channel Lookup.txt")

            Else

                General.Message("Channel Lookup.txt" & ControlChars.Cr & ControlChars.Cr & "File Not Found.")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        ' The dialog is kept in a field while it is shown, then disposed and cleared.
        FrmCheckNewestVersion1 = New FrmCheckNewestVersion

        Call FrmCheckNewestVersion1.ShowDialog(Me)

        FrmCheckNewestVersion1.Dispose() : FrmCheckNewestVersion1 = Nothing

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        Try

            If IsNumericStr(Label22.Text) Then

                ' The feed page address is built by appending the numeric ID held in Label22.
                Process.Start("http://www.broadcastify.com/listen/feed/" & Label22.Text)

            Else

                General.Message("Broadcastify Feed ID not set." & ControlChars.Cr & ControlChars.Cr & "Set Feed ID with the Broadcastify Auto Configure button")

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click

        Dim Dlg As New OpenFileDialog

        ' Same initial folder logic as the metadata file picker, limited here to .ico files.
        If SelectedIcon.Trim = String.Empty Then Dlg.InitialDirectory = AppPath() Else Dlg.InitialDirectory = Path.GetDirectoryName(SelectedIcon)

        Dlg.Title = "Select Program Icon"

        Dlg.FileName = Path.GetFileName(SelectedIcon)

        Dlg.RestoreDirectory = True

        Dlg.Filter = "Icon Files (*.ico)|*.ico"

        If Dlg.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        SelectedIcon = Dlg.FileName

        ' The combo shows the custom choice and is repainted before ChangeIcon runs. All three
        ' icon controls funnel into ChangeIcon.
        ComboBox21.Text = "Selected Icon"

        ComboBox21.Refresh()

        ChangeIcon()

    End Sub

    Private Sub ComboBox21_22_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox21.SelectedIndexChanged, ComboBox22.SelectedIndexChanged

        ChangeIcon()

    End Sub

    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged

        ChangeIcon()

    End Sub

    Private Function UpdateGUI(ByVal Code As Integer, ByVal Data As Object) As Object

        ' Once the program is closing, updates are dropped and Nothing is returned.
        If ProgramClosing Then Return Nothing

        If Me.InvokeRequired Then

            ' From another thread, codes below 100 use Invoke, which waits and returns
            ' UpdateGUI1's result. Codes of 100 and above use BeginInvoke, which returns at once
            ' with an IAsyncResult. For example, code 5 blocks the caller and code 150 does not.
            ' On the UI thread the call is made directly.
            If Code < 100 Then

                Return Invoke(New UpdateUIDelegate(AddressOf UpdateGUI1), New Object() {Code, Data})

            Else

                Return BeginInvoke(New UpdateUIDelegate(AddressOf UpdateGUI1), New Object() {Code, Data})

            End If

        Else

            Return UpdateGUI1(Code, Data)

        End If

    End Function

    Private Sub FormatStatusLogGrids()

        ' Each grid gets its own column objects because a DataGridViewColumn can belong to only
        ' one grid.
        Dim C1 As New DataGridViewTextBoxColumn
        Dim C2 As New DataGridViewTextBoxColumn

        C1.Name = "Time"
        C1.HeaderText = "Time"
        C1.Width = 120

        C2.Name = "Messages"
        C2.HeaderText = "Messages"
        C2.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        DataGridView1.Columns.Add(C1)
        DataGridView1.Columns.Add(C2)

        Dim C3 As New DataGridViewTextBoxColumn
        Dim C4 As New DataGridViewTextBoxColumn

        C3.Name = "Time"
        C3.HeaderText = "Time"
        C3.Width = 120

        C4.Name = "Messages"
        C4.HeaderText = "Messages"
        C4.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        DataGridView2.Columns.Add(C3)
        DataGridView2.Columns.Add(C4)

    End Sub

    Private Sub FormatWSGrid()

        ' Column order fixes IP at index 1 and Port at index 2, which the sort handler reads by
        ' index. The names "IP", "Port", "User-Agent" and "TimeConnected" are what it matches on.
        ' Instance is hidden at index 4.
        Dim C1 As New DataGridViewTextBoxColumn
        Dim C2 As New DataGridViewTextBoxColumn
        Dim C3 As New DataGridViewTextBoxColumn
        Dim C4 As New DataGridViewTextBoxColumn
        Dim C5 As New DataGridViewTextBoxColumn

        C1.Name = "TimeConnected"
        C1.HeaderText = "Time Connected"
        C1.Width = 150

        C2.Name = "IP"
        C2.HeaderText = "IP Address"
        C2.Width = 100

        C3.Name = "Port"
        C3.HeaderText = "Port"
        C3.Width = 55

        C4.Name = "User-Agent"
        C4.HeaderText = "User-Agent"
        C4.Tag = "1"
        C4.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        C5.Name = "Instance"
        C5.Visible = False

        DataGridView4.Columns.Add(C1)
        DataGridView4.Columns.Add(C2)
        DataGridView4.Columns.Add(C3)
        DataGridView4.Columns.Add(C4)
        DataGridView4.Columns.Add(C5)

    End Sub

End Class
