' Handles part of the main form: it loads two text lists, broadcast lockouts and channel lookups,
' into lists held by Main, and keeps the channel and UID lookup lists in step with their files
' through FileSystemWatcher callbacks. It also restores the window from the tray, copies the
' quick-connect dialog's result into the connection fields, and mirrors audio-level sliders
' between each service's own controls and the shared test sliders. It validates settings and then
' starts or stops the web server, guarded by the flag t. When a scanner model is picked, it
' rebuilds the baud-rate list and format help, creates and reads the model's lookup file before
' watching it, and reconnects the serial port once loading has finished. Option Compare Text makes
' the VB string comparisons here, such as Select Case on service names and Button6.Text, ignore
' case.
Option Compare Text

Imports System.IO
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports ProScan
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Scanner Broadcast Functions"

    ''' <summary>
    ''' Clears the list before anything else, so a missing file leaves it empty. An exception stops
    ''' the read silently and keeps whatever entries were added before it. Each kept entry is
    ''' stripped of comments, normalised if it is a decimal number, and lowercased, so consumers
    ''' must compare against lowercase text.
    ''' </summary>
    Private Sub ReadBroadcastLockoutFile()
        Dim i As Integer
        Dim newText As String
        Dim lines() As String
        Try
            Main.BroadcastLockoutList.Clear()
            If File.Exists(AppPath() & "Broadcast Lockout.txt") Then
                lines = File.ReadAllLines(AppPath() & "Broadcast Lockout.txt")
                For Each newText In lines
                    ' Blank lines are skipped before comment stripping. A line that holds only a
                    ' comment is dropped later, once stripping leaves it empty.
                    If newText <> String.Empty Then
                        'Remove Comments
                        i = InStr(newText, "#")
                        ' InStr is 1-based, so Mid(…, 1, i - 1) keeps only the text before the
                        ' first '#'. For example "154.43 # dispatch" becomes "154.43", and a line
                        ' starting with '#' becomes empty.
                        If i > 0 Then
                            newText = Mid(newText, 1, i - 1).Trim
                        End If
                        If newText <> String.Empty Then
                            ' Only numeric entries that contain a dot are reformatted to four
                            ' decimals. For example "154.43" becomes "154.4300", so it matches
                            ' however many decimals the file used, while an entry such as "4208"
                            ' is left exactly as typed.
                            If IsNumericStr(newText) AndAlso newText.Contains(".") Then
                                newText = Format(CDec(newText), "###0.0000")
                            End If
                            Main.BroadcastLockoutList.Add(newText.Trim.ToLower.Trim)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Watcher callback. A deletion empties the list and a content change rereads the whole file;
    ''' other change types are ignored.
    ''' </summary>
    Private Sub BroadcastLockoutFileChanged(sender As Object, e As FileSystemEventArgs)
        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                Main.BroadcastLockoutList.Clear()
            Case WatcherChangeTypes.Changed
                ReadBroadcastLockoutFile()
        End Select
    End Sub

    ''' <summary>
    ''' Runs on the watcher's worker thread, because the watchers created below set no
    ''' SynchronizingObject. The list is cleared or reloaded from that thread.
    ''' </summary>
    Private Sub UIDLookupFileChanged(sender As Object, e As FileSystemEventArgs)
        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                Main.UIDLookupList.Clear()
            Case WatcherChangeTypes.Changed
                ReadUIDLookupFile()
        End Select
    End Sub

    Private Sub ChannelLookupFileChanged(sender As Object, e As FileSystemEventArgs)
        Select Case e.ChangeType
            Case WatcherChangeTypes.Deleted
                Main.ChannelLookupList.Clear()
            Case WatcherChangeTypes.Changed
                ReadChannelLookupFile()
        End Select
    End Sub

    ''' <summary>
    ''' Writes the template only when the file is absent, so it never overwrites user entries. Every
    ''' template line starts with '#', so reading a fresh file gives an empty list.
    ''' </summary>
    Private Sub CreateChannelLookupFile()
        If Not File.Exists(AppPath() & "Channel Lookup.txt") Then
            Dim newText As String
            newText = "# CHANNEL LOOKUP FILE (BCT8, BC898T, & PRO-2052 SCANNERS)" & vbCrLf & vbCrLf
            newText = newText & "# Add Frequencies or Talk Group ID's followed by a space and Text Tag for lookup." & vbCrLf
            newText = newText & "# Optional - Add BANK=1(to 10) after the Text Tag for a specific bank lookup." & vbCrLf
            ' The reader cuts each line at its first '#', so a '#' inside a text tag would cut off
            ' the rest of that entry.
            newText = newText & "# Don't use # pound character.  Lines starting with the pound character are comment lines and are ignored." & vbCrLf & vbCrLf
            newText = newText & "# EXAMPLES:" & vbCrLf
            newText = newText & "# 484.5875 Your Text Tag" & vbCrLf
            newText = newText & "# 4208 Your Text Tag" & vbCrLf
            newText = newText & "# 4304 Your Text Tag BANK=1" & vbCrLf & vbCrLf
            File.WriteAllText(AppPath() & "Channel Lookup.txt", newText)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the broadcast reader, it clears the list only after ReadAllLines succeeds. A failed
    ''' read, for example of a file locked mid-save, therefore keeps the previous entries. Entries
    ''' keep their case and number format, and each is the whole remaining line, such as "4304 Your
    ''' Text Tag BANK=1"; splitting tag and bank is left to the list's consumers.
    ''' </summary>
    Private Sub ReadChannelLookupFile()
        Dim i As Integer
        Dim newText As String
        Dim lines() As String
        Try
            If File.Exists(AppPath() & "Channel Lookup.txt") Then
                lines = File.ReadAllLines(AppPath() & "Channel Lookup.txt")
                Main.ChannelLookupList.Clear()
                For Each newText In lines
                    If newText <> String.Empty Then
                        'Remove Comments
                        i = InStr(newText, "#")
                        If i > 0 Then
                            newText = Mid(newText, 1, i - 1).Trim
                        End If
                        If newText <> String.Empty Then
                            Main.ChannelLookupList.Add(newText.Trim)
                        End If
                    End If
                Next
            Else
                ' A missing file empties the list, matching what a Deleted event does.
                Main.ChannelLookupList.Clear()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Tray Icon "

    ''' <summary>
    ''' Acts only when minimised. It hides the tray icon, shows the form, then sets Normal state so
    ''' the window comes back at its previous size.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        If Me.WindowState = FormWindowState.Minimized Then
            Me.NotifyIcon1.Visible = False
            Me.Show()
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' Keeps the form above other windows while the checkbox is ticked.
    ''' </summary>
    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        Me.TopMost = CheckBox9.Checked
        Me.TopMost = Me.TopMost
    End Sub

#End Region

#Region " Quick Connect "

    ''' <summary>
    ''' The dialog returns its choice in Tag as a string array, and Tag left as Nothing means
    ''' nothing was chosen. The array must hold at least six items; item 4 goes to a label, not a
    ''' text box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim frmrradvconfig As New FrmRRAutoConfig
        frmrradvconfig.ShowDialog(Me)
        If frmrradvconfig.Tag IsNot Nothing Then
            Dim newserver() As String
            newserver = frmrradvconfig.Tag
            Me.TextBox1.Text = newserver(0)
            Me.TextBox2.Text = newserver(1)
            Me.TextBox3.Text = newserver(2)
            Me.TextBox4.Text = newserver(3)
            Me.Label22.Text = newserver(4)
            Me.TextBox6.Text = newserver(5)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' after Tag has been read.
        frmrradvconfig.Dispose()
    End Sub

#End Region

#Region " Audio Test "

    ''' <summary>
    ''' TrackBar1 and TrackBar2 hold the source-client input levels, TrackBar3 and TrackBar4 the
    ''' web-server levels. TrackBar5 and TrackBar6 mirror whichever service Main.AudioTestService
    ''' names. Setting TrackBar5 raises its own ValueChanged, which writes the same value back to
    ''' TrackBar1. That value is unchanged, so no further event fires and the loop ends after one
    ''' round.
    ''' </summary>
    Private Sub TrackBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.ValueChanged
        Main.LeftLineInLevelSC = TrackBar1.Value
        SetLeftSideLable(Main.LeftLineInLevelSC, Me.Label10)
        Select Case Main.AudioTestService
            Case "Source Client"
                TrackBar5.Value = Main.LeftLineInLevelSC
                Label138.Text = Label10.Text
        End Select
    End Sub

    Private Sub TrackBar2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.ValueChanged
        Main.RightLineInLevelSC = TrackBar2.Value
        SetLeftSideLable(Main.RightLineInLevelSC, Me.Label11)
        Select Case Main.AudioTestService
            Case "Source Client"
                TrackBar6.Value = Main.RightLineInLevelSC
                Label133.Text = Label11.Text
        End Select
    End Sub

    Private Sub TrackBar3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar3.ValueChanged
        Main.LeftLineInLevelWS = TrackBar3.Value
        SetLeftSideLable(Main.LeftLineInLevelWS, Me.Label76)
        Select Case Main.AudioTestService
            Case "Web Server"
                TrackBar5.Value = Main.LeftLineInLevelWS
                Label138.Text = Label76.Text
        End Select
    End Sub

    Private Sub TrackBar4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar4.ValueChanged
        Main.RightLineInLevelWS = TrackBar4.Value
        SetLeftSideLable(Main.RightLineInLevelWS, Me.Label59)
        Select Case Main.AudioTestService
            Case "Web Server"
                TrackBar6.Value = Main.RightLineInLevelWS
                Label133.Text = Label59.Text
        End Select
    End Sub

    ''' <summary>
    ''' Copies the test slider back to the slider of the selected service and to Main. If the
    ''' service name matches neither case, only the test label changes.
    ''' </summary>
    Private Sub TrackBar5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar5.ValueChanged
        SetLeftSideLable(TrackBar5.Value, Me.Label138)
        Select Case Main.AudioTestService
            Case "Source Client"
                TrackBar1.Value = TrackBar5.Value
                Main.LeftLineInLevelSC = TrackBar1.Value
                Label10.Text = Label138.Text
            Case "Web Server"
                TrackBar3.Value = TrackBar5.Value
                Main.LeftLineInLevelWS = TrackBar3.Value
                Label76.Text = Label138.Text
        End Select
    End Sub

    Private Sub TrackBar6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar6.ValueChanged
        SetLeftSideLable(TrackBar6.Value, Me.Label133)
        Select Case Main.AudioTestService
            Case "Source Client"
                TrackBar2.Value = TrackBar6.Value
                Main.RightLineInLevelSC = TrackBar2.Value
                Label11.Text = Label133.Text
            Case "Web Server"
                TrackBar4.Value = TrackBar6.Value
                Main.RightLineInLevelWS = TrackBar4.Value
                Label59.Text = Label133.Text
        End Select
    End Sub

    ''' <summary>
    ''' When CheckBox19 links the channels, setting TrackBar8 fires its handler, which sets
    ''' TrackBar7 to the value it already has, so the echo stops. In that case CheckSlidersCenter
    ''' runs twice, once in each handler.
    ''' </summary>
    Private Sub TrackBar7_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar7.ValueChanged
        Main.LeftSpeakerOut = TrackBar7.Value
        SetRightSideLable(Main.LeftSpeakerOut, Me.Label101)
        If CheckBox19.Checked = True Then
            Main.RightSpeakerOut = Main.LeftSpeakerOut
            TrackBar8.Value = Main.LeftSpeakerOut
            SetRightSideLable(Main.RightSpeakerOut, Label92)
        End If
        CheckSlidersCenter()
    End Sub

    Private Sub TrackBar8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar8.ValueChanged
        Main.RightSpeakerOut = TrackBar8.Value
        SetRightSideLable(Main.RightSpeakerOut, Me.Label92)
        If CheckBox19.Checked = True Then
            Main.LeftSpeakerOut = Main.RightSpeakerOut
            TrackBar7.Value = Main.RightSpeakerOut
            SetRightSideLable(Main.LeftSpeakerOut, Me.Label101)
        End If
        CheckSlidersCenter()
    End Sub

    ''' <summary>
    ''' Stores the source-client input device name and restarts capture so the new device takes
    ''' effect.
    ''' </summary>
    Private Sub ComboBox3_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox3.DropDownClosed
        Main.WaveInIDSC = ComboBox3.Text
        StartWaveInSC()
    End Sub

    Private Sub ComboBox4_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox4.DropDownClosed
        ' The channel count feeds both the service's diagram and the shared test diagram, but the
        ' test diagram only when the source client is the service under test.
        Main.ChannelsSC = ComboBox4.Text
        AudioDiagram1.Channels = Main.ChannelsSC
        Select Case Main.AudioTestService
            Case "Source Client"
                AudioDiagram3.Channels = Main.ChannelsSC
        End Select
        StartWaveInSC()
    End Sub

    ''' <summary>
    ''' Restarts source-client capture without storing anything in this handler.
    ''' </summary>
    Private Sub ComboBox5_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox5.DropDownClosed
        StartWaveInSC()
    End Sub

    Private Sub ComboBox6_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox6.DropDownClosed
        StartWaveInSC()
    End Sub

    Private Sub ComboBox7_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox7.DropDownClosed
        Main.WaveInIDWS = ComboBox7.Text
        StartWaveInWS()
    End Sub

    ''' <summary>
    ''' For all three web-server combos the rate list is refilled before capture is restarted, and
    ''' in that order.
    ''' </summary>
    Private Sub ComboBox8_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox8.DropDownClosed
        Main.ChannelsWS = ComboBox8.Text
        AudioDiagram2.Channels = Main.ChannelsWS
        Select Case Main.AudioTestService
            Case "Web Server"
                AudioDiagram3.Channels = Main.ChannelsWS
        End Select
        FillSamplesBitRateWS()
        StartWaveInWS()
    End Sub

    Private Sub ComboBox9_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox9.DropDownClosed
        FillSamplesBitRateWS()
        StartWaveInWS()
    End Sub

    Private Sub ComboBox10_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox10.DropDownClosed
        FillSamplesBitRateWS()
        StartWaveInWS()
    End Sub

    ''' <summary>
    ''' Index 0 auto-detects the stream name through the quick-connect button, so TextBox5 is
    ''' disabled. Index 1 takes a typed stream name, and index 2 takes a stream ID with a different
    ''' set of labels. Any other index, including -1, changes no controls, but capture is still
    ''' restarted.
    ''' </summary>
    Private Sub ComboBox1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.DropDownClosed
        Select Case ComboBox1.SelectedIndex
            Case 0 'Auto Detect Stream Name
                Button1.Visible = True
                Label95.Visible = False
                Label58.Visible = False
                Label4.Visible = True
                TextBox3.Visible = True
                Label21.Visible = True
                Label22.Visible = True
                Button10.Visible = True
                Label6.Enabled = False
                Label6.Text = "Stream Name"
                TextBox5.Enabled = False
            Case 1 'Stream Name
                Button1.Visible = False
                Label95.Visible = False
                Label58.Visible = False
                Label4.Visible = True
                TextBox3.Visible = True
                Label21.Visible = False
                Label22.Visible = False
                Button10.Visible = False
                Label6.Enabled = True
                Label6.Text = "Stream Name"
                TextBox5.Enabled = True
            Case 2 'Stream ID
                Button1.Visible = False
                Label95.Visible = True
                Label58.Visible = True
                Label4.Visible = False
                TextBox3.Visible = False
                Label21.Visible = False
                Label22.Visible = False
                Button10.Visible = False
                Label6.Enabled = True
                Label6.Text = "Stream ID"
                TextBox5.Enabled = True
        End Select
        StartWaveInSC()
    End Sub

#End Region

#Region " Status Tab "

    ''' <summary>
    ''' Clears the auto-connect flag first, then runs the shared connect handler with this sender.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Main.AutoConnectFlagSC = False
        Button2_1_Click(sender)
    End Sub

    ''' <summary>
    ''' Returns at once on an empty grid, so no confirmation is shown when there is nothing to
    ''' clear.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DataGridView1.Rows.Count = 0 Then Return
        If MessageBoxEx.Show(Me, Button4.Text & vbCr & vbCr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            DataGridView1.Rows.Clear()
        End If
    End Sub

    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        If DataGridView2.Rows.Count = 0 Then Return
        If MessageBoxEx.Show(Me, Button8.Text & vbCr & vbCr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            DataGridView2.Rows.Clear()
        End If
    End Sub

    ''' <summary>
    ''' t guards against re-entry: it is set on entry and reset before every exit. A second call
    ''' made while one is still running, for example while a message box is pumping messages,
    ''' returns at once. Any new early exit must also reset t, or the button stops responding.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        If t Then
            Exit Sub
        Else
            t = True
        End If
        Dim HtmlPageLength As Integer
        Dim AuthenticationType As Integer
        Dim ListeningDirectoryType As Integer
        Dim ListeningTimeOut As Integer
        If Button6.Text = "Start" Then
            If WaveInWS Is Nothing Then
                Message("Set The Input Sound Device To A Valid Input.")
                t = False
                Exit Sub
            End If
            ' An empty field is allowed and means no limit (-1 below); text that is not a number
            ' is rejected.
            If TextBox10.Text <> String.Empty AndAlso Not IsNumericStr(TextBox10.Text) Then
                Message("Maximum Connections Must Be A Number.")
                TextBox10.Focus()
                t = False
                Exit Sub
            End If
            ' OrElse short-circuits, so CInt never runs on non-numeric text. For example "0" and
            ' "70000" are rejected and "8080" passes.
            If Not IsNumericStr(TextBox8.Text) OrElse (IsNumericStr(TextBox8.Text) AndAlso (CInt(TextBox8.Text) <= 0 OrElse CInt(TextBox8.Text) >= 65536)) Then
                Message("Server Port Must Be A Number Between 1 And 65535.")
                TextBox8.Focus()
                t = False
                Exit Sub
            End If
            ' Each authentication choice checks a different password box: RadioButton22 needs
            ' TextBox24 and RadioButton25 needs TextBox23.
            If RadioButton22.Checked = True AndAlso TextBox24.Text.Trim = String.Empty Then
                Message("Password Must Contain A Value.")
                TextBox24.Focus()
                t = False
                Exit Sub
            End If
            If RadioButton25.Checked = True AndAlso TextBox23.Text.Trim = String.Empty Then
                Message("Password Must Contain A Value.")
                TextBox23.Focus()
                t = False
                Exit Sub
            End If
            ' Both directory modes need a serve folder that is named and also exists on disk; the
            ' two checks run in that order.
            If RadioButton24.Checked OrElse RadioButton25.Checked Then
                If Label151.Text.Trim = String.Empty Then
                    Message("Select The Folder To Serve Folders & Files.")
                    Button5.Focus()
                    t = False
                    Exit Sub
                End If
            End If
            If RadioButton24.Checked OrElse RadioButton25.Checked Then
                If Not Directory.Exists(Label151.Text.Trim) Then
                    Message("Serve Folder Not Found.")
                    Button5.Focus()
                    t = False
                    Exit Sub
                End If
            End If
            ' The caption changes only after every check has passed, so a failed check leaves the
            ' button offering Start.
            Button6.Text = "Stop"
            ' With Option Strict off, the trimmed text converts to Integer implicitly, so "25"
            ' becomes 25; an empty field becomes -1.
            If TextBox10.Text.Trim = String.Empty Then
                HtmlPageLength = -1
            Else
                HtmlPageLength = TextBox10.Text.Trim
            End If
            If TextBox22.Text.Trim = String.Empty Then
                TextBox22.Text = "stream"
            End If
            ' Adds a trailing backslash, so "C:\Audio" becomes "C:\Audio\" before it is passed to
            ' the server.
            If Label151.Text.Trim <> String.Empty AndAlso Not Label151.Text.EndsWith("\") Then
                Label151.Text = Label151.Text & "\"
            End If
            ' "30 Seconds" gives 30, later multiplied to 30000 ms. "Seconds" is removed before
            ' "Second" so that "1 Second" gives 1 and no stray 's' remains. String.Contains and
            ' Replace are case-sensitive whatever Option Compare says; if the text lacks "Second",
            ' the timeout stays 0.
            If ComboBox15.Text.Contains("Second") Then
                ListeningTimeOut = CInt(ComboBox15.Text.Replace("Seconds", String.Empty).Replace("Second", String.Empty).Trim)
            End If
            ' Maps the checked radio button to 1, 2 or 3. If none is checked the value stays 0,
            ' and the directory type below works the same way.
            If RadioButton20.Checked Then
                AuthenticationType = 1
            ElseIf RadioButton21.Checked Then
                AuthenticationType = 2
            ElseIf RadioButton22.Checked Then
                AuthenticationType = 3
            End If
            If RadioButton23.Checked Then
                ListeningDirectoryType = 1
            ElseIf RadioButton24.Checked Then
                ListeningDirectoryType = 2
            ElseIf RadioButton25.Checked Then
                ListeningDirectoryType = 3
            End If
            ' The port was validated above as 1 to 65535, and the timeout is converted from
            ' seconds to milliseconds here.
            WebServer1 = New WebServer(CInt(TextBox8.Text), TextBox23.Text.Trim, TextBox25.Text.Trim, Label151.Text.Trim, TextBox9.Text.Trim,
                                       TextBox11.Text.Trim, TextBox12.Text.Trim, TextBox13.Text.Trim, AuthenticationType, ListeningDirectoryType,
                                       TextBox24.Text.Trim, mp3BitRateWS, ChannelsWS, SampleRateWS, HtmlPageLength, ListeningTimeOut * 1000, TextBox22.Text)
            ' Settings controls are disabled while the server runs, so the values passed to the
            ' constructor cannot change underneath it.
            EnableDisableWebServerControls(False)
        Else
            ' A Nothing sender is a call from code and skips both confirmations. For a click, the
            ' stop confirmation appears only when CheckBox11 is ticked.
            If sender IsNot Nothing AndAlso CheckBox11.Checked AndAlso MessageBoxEx.Show(Me, "Stop Web Server" & vbCr & vbCr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                t = False
                Exit Sub
            End If
            ' A second YesNo prompt warns about listed clients unless CheckBox24 suppresses it.
            If sender IsNot Nothing AndAlso DataGridView4.Rows.Count > 0 AndAlso Not CheckBox24.Checked AndAlso MessageBoxEx.Show(Me, "Clients Connected" & vbCr & vbCr & "Are You Sure?", "RadioFeed", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                t = False
                Exit Sub
            End If
            DataGridView4.Rows.Clear()
            If WebServer1 IsNot Nothing Then
                Dim WebClient As String = String.Empty
                ' TryCast yields Nothing for a non-string sender such as the button, so only a
                ' string sender reaches StopServer as a client value.
                WebClient = TryCast(sender, String)
                WebServer1.StopServer(WebClient)
                WebServer1.Dispose()
                ' The server is disposed and released, so the next Start always builds a new
                ' instance from the current settings.
                WebServer1 = Nothing
            End If
            Button6.Text = "Start"
            EnableDisableWebServerControls(True)
            Label39.Text = "0"
        End If
        t = False
    End Sub

#End Region

#Region " Scanner Settings "

    Private Sub ComboBox11_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox11.SelectedIndexChanged
        Try
            ' Turns the combo text into an enum name by removing the hyphen after the "PRO-" and
            ' "PSR-" prefixes and mapping "NONE" to "None". Text that names no enum member falls
            ' back to None.
            _RadioType = [Enum].Parse(GetType(RadioType), ComboBox11.Text.Replace("PRO-", "PRO").Replace("PSR-", "PSR").Replace("NONE", "None"))
        Catch ex As Exception
            _RadioType = RadioType.None
        End Try
        ' The previous baud text is saved before the list is rebuilt and restored afterwards. If
        ' it is not in the new list, the first and fastest rate is selected; for example, 4800 on
        ' a model offering 57600 to 19200 becomes 57600. None or an unlisted model leaves the list
        ' empty.
        Dim newtext As String = ComboBox13.Text
        ComboBox13.Items.Clear()
        Select Case _RadioType
            Case RadioType.BC250D, RadioType.PRO2052, RadioType.BC780XLT, RadioType.BC785D
                ComboBox13.Items.AddRange(New String() {"19200", "9600", "4800", "2400"})
            Case RadioType.BC296D, RadioType.BC796D
                ComboBox13.Items.AddRange(New String() {"57600", "38400", "19200", "9600", "4800", "2400"})
            Case RadioType.BCT8
                ComboBox13.Items.AddRange(New String() {"57600", "38400", "19200", "9600"})
            Case RadioType.BC898T
                ComboBox13.Items.AddRange(New String() {"57600", "38400", "19200"})
            Case RadioType.BCT15, RadioType.BCT15X, RadioType.BR330T, RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD396T, RadioType.BCD396XT, RadioType.BCD996T, RadioType.BCD996XT
                ComboBox13.Items.AddRange(New String() {"115200", "57600", "38400", "19200", "9600", "4800"})
            Case RadioType.PRO18, RadioType.PRO106, RadioType.PRO107, RadioType.PRO197, RadioType.PSR310, RadioType.PSR600, RadioType.BCD436HP, RadioType.BCD536HP, RadioType.HomePatrol, RadioType.PSR410, RadioType.PSR500
                ComboBox13.Items.AddRange(New String() {"115200"})
        End Select
        If newtext <> String.Empty Then
            ComboBox13.Text = newtext
        End If
        If ComboBox13.SelectedIndex = -1 AndAlso ComboBox13.Items.Count > 0 Then
            ComboBox13.SelectedIndex = 0
        End If
        ' Fills the format help for the model. None and models not listed here keep the previous
        ' help text.
        Select Case _RadioType
            Case RadioType.BC250D, RadioType.BC780XLT, RadioType.BC785D, RadioType.BC296D, RadioType.BC796D
                Label48.Text = "Example:  %ST - %L1 - %L1"
                Label147.Text = "%L2 = Line 2" & vbCrLf & "%L1 = Line 1" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & "%T = Tone" & vbCrLf & "%TG = Talk Group ID"
            Case RadioType.PRO197, RadioType.PRO106, RadioType.PSR310, RadioType.PSR600, RadioType.PSR410, RadioType.PSR500
                Label48.Text = "Example:  %C"
                Label147.Text = "%C = Channel Name" & vbCrLf & _
                "%F = Frequency" & vbCrLf & "%U = Unit / Radio ID"
            Case RadioType.PRO18, RadioType.PRO107
                Label48.Text = "Example:  %C"
                Label147.Text = "%C = Channel Name" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & _
                "%TG = Talk Group ID" & vbCrLf & vbCrLf & _
                "Frequency or Talk Group ID Requires The Scanner Simple Display Disabled"
            Case RadioType.BCT15, RadioType.BR330T, RadioType.BCD396T, RadioType.BCD996T
                Label48.Text = "Example:  %S - %C"
                Label147.Text = "%S = System / Site Name" & vbCrLf & "%G = Group Name" & vbCrLf & _
                "%C = Channel Name" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & "%T = Tone" & vbCrLf & "%TG = Talk Group ID"
            Case RadioType.BC346XT, RadioType.BCT15X, RadioType.BC346XTC, RadioType.BCD396XT, RadioType.BCD996XT
                Label48.Text = "Example:  %S - %C"
                Label147.Text = "%S = System / Site Name" & vbCrLf & "%G = Group Name" & vbCrLf & _
                "%C = Channel Name" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & "%T = Tone" & vbCrLf & "%TG = Talk Group ID" & vbCrLf & _
                "%U = Unit / Radio ID"
            Case RadioType.BCD436HP, RadioType.BCD536HP, RadioType.HomePatrol
                Label48.Text = "Example:  %S - %C"
                Label147.Text = "%S = System Name" & vbCrLf & "%G = Department Name" & vbCrLf & _
                "%C = Channel Name" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & "%T = Tone" & vbCrLf & "%TG = Talk Group ID" & vbCrLf & _
                "%U = Unit / Radio ID"
            Case RadioType.BCT8, RadioType.PRO2052, RadioType.BC898T
                Label48.Text = "Example:  %C"
                Label147.Text = "%C = Channel Name" & vbCrLf & _
                "%FT = Freq / Talk Group ID" & vbCrLf & "%F = Frequency" & vbCrLf & "%TG = Talk Group ID"
        End Select
        Label50.Text = Label147.Text
        ' Builds the second example from the first, so "Example:  %C" becomes "Example:  Scanner#1
        ' - %ST - %C".
        Label146.Text = Label48.Text.Replace("Example:  ", "Example:  Scanner#1 - %ST - ")
        ' For these models the UID lookup file is created if absent, read, and then watched. Any
        ' old watcher is unhooked and disposed before a new one is made, so repeated selections
        ' never stack handlers and reload twice per change.
        Select Case _RadioType
            Case RadioType.BCT15X, RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD396XT, RadioType.BCD996XT, RadioType.BCD436HP,
                 RadioType.BCD536HP, RadioType.HomePatrol, RadioType.PRO18, RadioType.PRO106, RadioType.PRO107, RadioType.PRO197,
                 RadioType.PSR310, RadioType.PSR600, RadioType.PSR410, RadioType.PSR500
                CreateUIDLookupFile()
                ReadUIDLookupFile()
                ' Without watcher support the list is loaded once here and not refreshed when the
                ' file is edited.
                If FileSystemWatcherSupported Then
                    If fwatcher2 IsNot Nothing Then
                        RemoveHandler fwatcher2.Changed, AddressOf UIDLookupFileChanged
                        RemoveHandler fwatcher2.Deleted, AddressOf UIDLookupFileChanged
                        fwatcher2.Dispose()
                        fwatcher2 = Nothing
                    End If
                    fwatcher2 = New IO.FileSystemWatcher()
                    fwatcher2.Path = AppPath()
                    fwatcher2.Filter = "UID Lookup.txt"
                    AddHandler fwatcher2.Changed, AddressOf UIDLookupFileChanged
                    AddHandler fwatcher2.Deleted, AddressOf UIDLookupFileChanged
                    fwatcher2.EnableRaisingEvents = True
                End If
                Button27.Enabled = True
            ' Other models drop the watcher and disable the button. The UID list itself is not
            ' cleared in this branch.
            Case Else
                If fwatcher2 IsNot Nothing Then
                    RemoveHandler fwatcher2.Changed, AddressOf UIDLookupFileChanged
                    RemoveHandler fwatcher2.Deleted, AddressOf UIDLookupFileChanged
                    fwatcher2.Dispose()
                    fwatcher2 = Nothing
                End If
                Button27.Enabled = False
        End Select
        ' Same create, read, then watch sequence for the channel lookup file, which these three
        ' models use; the button that goes with it is shown or hidden to match.
        Select Case _RadioType
            Case RadioType.BCT8, RadioType.BC898T, RadioType.PRO2052
                CreateChannelLookupFile()
                ReadChannelLookupFile()
                If FileSystemWatcherSupported Then
                    If fwatcher3 IsNot Nothing Then
                        RemoveHandler fwatcher3.Changed, AddressOf ChannelLookupFileChanged
                        RemoveHandler fwatcher3.Deleted, AddressOf ChannelLookupFileChanged
                        fwatcher3.Dispose()
                        fwatcher3 = Nothing
                    End If
                    fwatcher3 = New IO.FileSystemWatcher()
                    fwatcher3.Path = AppPath()
                    fwatcher3.Filter = "Channel Lookup.txt"
                    AddHandler fwatcher3.Changed, AddressOf ChannelLookupFileChanged
                    AddHandler fwatcher3.Deleted, AddressOf ChannelLookupFileChanged
                    fwatcher3.EnableRaisingEvents = True
                End If
                Button20.Visible = True
            Case Else
                If fwatcher3 IsNot Nothing Then
                    RemoveHandler fwatcher3.Changed, AddressOf ChannelLookupFileChanged
                    RemoveHandler fwatcher3.Deleted, AddressOf ChannelLookupFileChanged
                    fwatcher3.Dispose()
                    fwatcher3 = Nothing
                End If
                Button20.Visible = False
        End Select
        ' Lets pending window messages run, so the new lists and labels repaint before the serial
        ' connect. Other queued handlers can also run at this point.
        Application.DoEvents()
        ' During startup loading a model selection does not open the port; the connect waits until
        ' loading has finished.
        If ProgramFinishedLoading Then
            SerialPortConnect()
        End If
    End Sub

    ''' <summary>
    ''' Programs are reloaded every time the tab is shown, not only the first time.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedTab Is TabPage3 Then
            GetPrograms()
        End If
    End Sub

    ''' <summary>
    ''' Metadata source 1 uses the serial port. The connect runs before MetaDataSource is set to 1,
    ''' so during SerialPortConnect the field still holds the previous source.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then
            Enabled1(True)
            Enabled3(False)
            If ProgramFinishedLoading Then
                SerialPortConnect()
            End If
            MetaDataSource = 1
        End If
    End Sub

    ''' <summary>
    ''' Sources 2 and 3 do not use the serial port, so an open port is closed. They differ only in
    ''' which control group Enabled3 turns on.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then
            MetaDataSource = 2
            Enabled1(False)
            Enabled3(False)
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then
            MetaDataSource = 3
            Enabled1(False)
            Enabled3(True)
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
        End If
    End Sub

#End Region

End Class
