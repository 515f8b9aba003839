Option Compare Text

Imports System.Security.Cryptography.X509Certificates
Imports Certes
Imports Certes.Acme
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Media
Imports System.Runtime.InteropServices

Partial Public Class FrmMain
    Inherits BaseForm

#Region "Button - 6 - Stop / Start Web Server"

    ''' <summary>
    ''' Runs one handler for both directions, choosing by Button6's caption. "Start" validates the
    ''' settings, builds WebServer1 and locks the settings controls. Any other caption asks for
    ''' confirmation, stops and disposes WebServer1, and unlocks the controls. Callers that pass
    ''' Nothing as sender skip both confirmation prompts. A String sender is passed on to StopServer
    ''' as the name of whoever stopped the server.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        ' Under Option Compare Text this comparison ignores case. The caption is the only thing
        ' this handler checks to decide whether the server is running.
        If Button6.Text = "Start" Then

            ' Trimmed values are written back into the boxes, so what is shown, what is checked
            ' below and what WebServer receives are the same text. For example, " 8080 " becomes
            ' "8080" before the port check.
            TextBox8.Text = TextBox8.Text.Trim
            TextBox9.Text = TextBox9.Text.Trim
            TextBox11.Text = TextBox11.Text.Trim
            TextBox12.Text = TextBox12.Text.Trim
            TextBox13.Text = TextBox13.Text.Trim
            TextBox14.Text = TextBox14.Text.Trim
            TextBox21.Text = TextBox21.Text.Trim
            TextBox10.Text = TextBox10.Text.Trim
            TextBox22.Text = TextBox22.Text.Trim
            TextBox25.Text = TextBox25.Text.Trim

            ' Without a capture device for the web server there is no audio to stream, so nothing
            ' else is checked until this is fixed.
            If WaveInWS Is Nothing Then
                Message(Me, "Web Server" & vbCr & vbCr & "Set The Input Sound Device To A Valid Input", False)
                Exit Sub
            End If

            ' An empty Maximum Connections box is allowed and becomes -1 further down; only a
            ' non-empty value has to pass IsNumericStr.
            If TextBox10.Text <> String.Empty Then

                If IsNumericStr(TextBox10.Text) = False Then
                    Message(Me, "Web Server" & vbCr & vbCr & "Maximum Connections Must Be A Number", False)
                    TextBox10.Focus()
                    Exit Sub
                End If

            End If

            ' OrElse and AndAlso short-circuit, so CInt only runs once IsNumericStr has passed.
            ' For example, "0" and "65536" are rejected, "8080" passes, and "abc" fails on the
            ' first test without reaching CInt.
            If IsNumericStr(TextBox8.Text) = False OrElse (IsNumericStr(TextBox8.Text) AndAlso (CInt(TextBox8.Text) <= 0 OrElse CInt(TextBox8.Text) >= 65536)) Then
                Message(Me, "Web Server" & vbCr & vbCr & "Server Port Must Be A Number Between 1 And 65535", False)
                TextBox8.Focus()
                Exit Sub
            End If

            ' With URL audio as the web server input, both the TCP and UDP audio links must be up.
            ' The prompt and early exit apply only when a Button raised the call; other senders
            ' start the server anyway. Because the password comparison is the ElseIf branch, it is
            ' skipped whenever the input is "URL".
            If WaveInIDWS = "URL" AndAlso (URLAudioTCPConnected = False OrElse URLAudioUDPConnected = False) Then

                If TypeOf sender Is Windows.Forms.Button Then
                    Message(Me, "Ethernet Audio Not Connected To Scanner" & vbCr & vbCr & "Must Resolve Before Starting Web Server", False)
                    Exit Sub
                End If

            ElseIf (TextBox14.Text <> String.Empty AndAlso TextBox21.Text <> String.Empty AndAlso TextBox14.Text = TextBox21.Text) OrElse
               (TextBox14.Text <> String.Empty AndAlso TextBox20.Text <> String.Empty AndAlso TextBox14.Text = TextBox20.Text) OrElse
                (TextBox21.Text <> String.Empty AndAlso TextBox20.Text <> String.Empty AndAlso TextBox21.Text = TextBox20.Text) Then
                ' Any two non-empty boxes among TextBox14, TextBox21 and TextBox20 that hold the
                ' same text block the start. For example, TextBox14 = "abc" and TextBox20 = "abc"
                ' is refused, while two empty boxes pass.
                Message(Me, "One Or More Passwords Are The Same" & vbCr & vbCr & "Must Resolve Before Starting The Web Server", False)
                Exit Sub
            End If

            ' The caption changes before WebServer1 is built, so the next click takes the stop
            ' branch even if construction reports something in Encoding.
            Button6.Text = "Stop"

            Dim TimeoutValue As Integer

            ' An empty box is passed to the constructor as -1; any other value is the whole number
            ' typed in.
            If TextBox10.Text = String.Empty Then
                TimeoutValue = -1
            Else
                TimeoutValue = CInt(TextBox10.Text)
            End If

            ' An empty stream name falls back to "stream", and that value is written back into the
            ' box.
            If TextBox22.Text = String.Empty Then
                TextBox22.Text = "stream"
            End If

            ' The folder path is made to end in a backslash, the same form Button5_Click stores.
            ' An empty path stays empty.
            If Label112.Text <> String.Empty AndAlso Not Label112.Text.EndsWith("\") Then
                Label112.Text = Label112.Text & "\"
            End If

            ' Encoding starts empty and is passed as the last constructor argument. It is tested
            ' again straight after construction.
            Dim Encoding As String = String.Empty

            ' The constructor arguments are positional. The two String.Empty values and Nothing
            ' fill slots the form has no control for, so any reordering must match WebServer's
            ' parameter list exactly.
            WebServer1 = New WebServer(CInt(TextBox8.Text),
                                       RadioButton22.Checked,
                                       CheckBox15.Checked,
                                       Label112.Text,
                                       TextBox9.Text,
                                       TextBox11.Text,
                                       TextBox12.Text,
                                       TextBox13.Text,
                                       TextBox14.Text,
                                       String.Empty,
                                       String.Empty,
                                       TextBox21.Text,
                                       TextBox20.Text,
                                       mp3BitRateWS,
                                       ChannelsWS,
                                       SampleRateWS,
                                       TimeoutValue,
                                       TextBox22.Text,
                                       CheckBox21.Checked,
                                       CombineBytesWS,
                                       TextBox25.Text,
                                       Nothing,
                                       Encoding)

            ' A non-empty Encoding is shown through UpdateGUI(39, ...) and the settings controls
            ' stay enabled. Only an empty Encoding locks them while the server runs.
            If Encoding <> String.Empty Then
                UpdateGUI(39, Encoding)
            Else
                EnableDisableWebServerControls(False)
            End If

        Else

            ' The first confirmation appears only for a non-Nothing sender with CheckBox11 ticked.
            ' Cancel leaves the server running and the caption unchanged.
            If Not sender Is Nothing AndAlso CheckBox11.Checked Then

                If MyMessageBox.Show(Me, "Stop Web Server" & vbCr & vbCr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

            End If

            ' A second, separate prompt appears when the client grid has rows and CheckBox24 is
            ' unticked. Both prompts can appear one after the other, and Cancel on either one
            ' aborts the stop.
            If Not sender Is Nothing AndAlso DataGridView10.Rows.Count > 0 AndAlso CheckBox24.Checked = False Then
                If MyMessageBox.Show(Me, "Clients Connected" & vbCr & vbCr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            ' The client rows are cleared before the server is stopped, and this happens even when
            ' WebServer1 is already Nothing.
            DataGridView10.Rows.Clear()

            If Not WebServer1 Is Nothing Then

                Dim SendersName As String = String.Empty

                ' TryCast gives Nothing for a Button or a Nothing sender, so StopServer only gets
                ' a name when the caller passed a String as sender. The empty initial value is
                ' always overwritten here.
                SendersName = TryCast(sender, String)

                WebServer1.StopServer(SendersName)
                ' The order is StopServer, then Dispose, then clearing the field. Setting
                ' WebServer1 to Nothing is what lets the Nothing test above skip this block on a
                ' repeated stop.
                WebServer1.Dispose()
                WebServer1 = Nothing
            End If

            Button6.Text = "Start"

            EnableDisableWebServerControls(True)

            ' The label is reset to "0" because the client grid has just been emptied.
            Label39.Text = "0"

        End If

    End Sub

#End Region

#Region "ComboBox - 11 - Radio Type"

    ''' <summary>
    ''' Turns ComboBox11's display text into a RadioType value and then reconfigures everything that
    ''' depends on it. That covers the URL audio fallback, the COM port and capture device lists,
    ''' the baud rates, the format token legend, ScannerClass, the lookup file watchers, and finally
    ''' reopening the serial port. The Replace calls map display spellings to enum names:
    ''' "HomePatrol-1" becomes "HomePatrol1" and "NONE" becomes "None". Text that still fails
    ''' Enum.Parse falls to RadioType.None. The method is Public, so code elsewhere can call it to
    ''' reapply the current selection.
    ''' </summary>
    Public Sub ComboBox11_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox11.SelectedIndexChanged

        Try
            _RadioType = CType([Enum].Parse(GetType(RadioType), ComboBox11.Text.Replace("NONE", "None").Replace("HomePatrol-1", "HomePatrol1").Replace("HomePatrol-2", "HomePatrol2")), RadioType)
        Catch ex As Exception
            _RadioType = RadioType.None
        End Try

        ' Only None and the models with a network link elsewhere in this form (BCD536HP, UBCD536PT,
        ' SDS100, SDS200, SDS200E) keep URL (network) audio and data. Every other model moves URL
        ' capture, for both the local and the web server side, back to the primary capture device.
        ' It also disposes URLAudioClient1 and turns a "URL" serial selection into "NONE" with the
        ' port closed.
        Select Case _RadioType

            Case RadioType.None, RadioType.BCD536HP, RadioType.UBCD536PT, RadioType.SDS100, RadioType.SDS200, RadioType.SDS200E

            Case Else

                If WaveInIDSC = "URL" Then
                    WaveInIDSC = "Primary Sound Capture Device"
                    Call StartWaveInSC(True)
                End If

                If WaveInIDWS = "URL" Then
                    WaveInIDWS = "Primary Sound Capture Device"
                    Call StartWaveInWS(True)
                End If

                If Not URLAudioClient1 Is Nothing Then
                    URLAudioClient1.Dispose()
                    URLAudioClient1 = Nothing
                End If

                If ComboBox12.Text = "URL" Then
                    ComboBox12.Text = "NONE"
                    SerialPortClose()
                End If

        End Select

        ' ----------------------------------

        XMLPresentSerialPort = False

        ' The port and capture-device lists are rebuilt after any URL entries may have been
        ' dropped above, so they match the new model.
        Call GetComPorts(ComboBox12)

        SetupWaveInComboIn()

        ' The current baud rate is saved before Items.Clear and then put back. If the old rate is
        ' not in the new list, SelectedIndex stays -1 and the first entry is chosen. For example,
        ' moving from 115200 to a BC898T gives 57600.
        Dim BaudRate As String = ComboBox13.Text
        ComboBox13.Items.Clear()

        Select Case _RadioType

            Case RadioType.BC250D, RadioType.BC780XLT, RadioType.BC785D, RadioType.PRO2052
                ComboBox13.Items.AddRange(New [String]() {"19200", "9600", "4800", "2400"})

            Case RadioType.BC296D, RadioType.BC796D
                ComboBox13.Items.AddRange(New [String]() {"57600", "38400", "19200", "9600", "4800", "2400"})

            Case RadioType.BCT8
                ComboBox13.Items.AddRange(New [String]() {"57600", "38400", "19200", "9600"})

            Case RadioType.BC898T
                ComboBox13.Items.AddRange(New [String]() {"57600", "38400", "19200"})

            Case RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD325P2, RadioType.BCD396T, RadioType.BCD396XT, RadioType.BCD436HP, RadioType.BCD536HP, RadioType.BCD996P2,
                 RadioType.BCD996T, RadioType.BCD996XT, RadioType.BCT15, RadioType.BCT15X, RadioType.BR330T, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E,
                 RadioType.UBCD3600XLT, RadioType.UBCD436PT, RadioType.UBCD536PT, RadioType.USDS100
                ComboBox13.Items.AddRange(New [String]() {"115200", "57600", "38400", "19200", "9600", "4800"})

            ' Models not listed above, None included, are offered 115200 only.
            Case Else
                ComboBox13.Items.AddRange(New [String]() {"115200"})
        End Select

        If BaudRate <> String.Empty Then
            ComboBox13.Text = BaudRate
        End If

        If ComboBox13.SelectedIndex = -1 AndAlso ComboBox13.Items.Count > 0 Then
            ComboBox13.SelectedIndex = 0
        End If
        ' ----------------------------------

        Select Case _RadioType

            ' For each model family, Label48 shows a sample custom format and Label132 lists the %
            ' tokens that family offers. The tokens available differ from family to family, so the
            ' legend is chosen here rather than fixed.
            Case RadioType.BC250D, RadioType.BC296D, RadioType.BC780XLT, RadioType.BC785D, RadioType.BC796D

                Label48.Text = "Example:  %L1 - %L1"
                Label132.Text = "%L1 = Line 1" & vbCrLf &
                                "%L2 = Line 2" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI"

            Case RadioType.PRO106, RadioType.PRO197, RadioType.PRO651, RadioType.PRO652, RadioType.PSR310, RadioType.PSR410, RadioType.PSR500, RadioType.PSR600, RadioType.WS1040, RadioType.WS1065

                Label48.Text = "Example:  %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%U1 = Unit ID Before Lookup" & vbCrLf &
                                "%U2 = Unit ID After Lookup"

            Case RadioType.PRO18, RadioType.PRO668, RadioType.PSR800, RadioType.WS1080

                Label48.Text = "Example:  %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%U1 = Unit ID Before Lookup" & vbCrLf &
                                "%U2 = Unit ID After Lookup" & vbCrLf &
                                "%CFT= Uses Channel Name if exist else Freq. or Talk Group ID" & vbCrLf & vbCrLf &
                                "Requires The Scanner Simple" & vbCrLf &
                                "Display Disabled"

            Case RadioType.PRO107

                Label48.Text = "Example:  %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%G = Site Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf & vbCrLf &
                                "Frequency or Talk Group ID" & vbCrLf &
                                "Requires The Scanner Simple" & vbCrLf &
                                "Display Disabled"

            Case RadioType.BCD396T, RadioType.BCD996T, RadioType.BCT15, RadioType.BR330T

                Label48.Text = "Example:  %S - %C"
                Label132.Text = "%S = System / Site Name" & vbCrLf &
                                "%G = Group Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI"

            Case RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD325P2, RadioType.BCD396XT, RadioType.BCD996P2, RadioType.BCD996XT, RadioType.BCT15X

                Label48.Text = "Example:  %S - %C"
                Label132.Text = "%S = System / Site Name" & vbCrLf &
                                "%G = Group Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%U1 = Unit ID Before Lookup" & vbCrLf &
                                "%U2 = Unit ID After Lookup" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI"

            Case RadioType.BC125AT, RadioType.UBC125XLT, RadioType.UBC126AT

                Label48.Text = "Example:  %S - %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI"

            Case RadioType.BCD160DN, RadioType.BCD260DN, RadioType.UBCD160DN, RadioType.UBCD260DN

                Label48.Text = "Example:  Scanner#1 - %S - %B - %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%B = Bank Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI" & vbCrLf &
                                "%TA = Tone-Out A" & vbCrLf &
                                "%TB = Tone-Out B"

            Case RadioType.HomePatrol1, RadioType.HomePatrol2

                Label48.Text = "Example:  %S - %C"
                Label132.Text = "%S = System Name" & vbCrLf &
                                "%G = Department Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%U1 = Unit ID Before Lookup" & vbCrLf &
                                "%U2 = Unit ID After Lookup"

            Case RadioType.BCD436HP, RadioType.BCD536HP, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E,
                 RadioType.UBCD3600XLT, RadioType.UBCD436PT, RadioType.UBCD536PT, RadioType.USDS100

                Label48.Text = "Example:  %S - %C"
                Label132.Text = "%FA = Favorite Name" & vbCrLf &
                                "%S = System Name" & vbCrLf &
                                "%SI = Site Name" & vbCrLf &
                                "%G = Department Name" & vbCrLf &
                                "%C = Channel Name" & vbCrLf &
                                "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%T = Tone" & vbCrLf &
                                "%TG = Talk Group ID" & vbCrLf &
                                "%U1 = Unit ID Before Lookup" & vbCrLf &
                                "%U2 = Unit ID After Lookup" & vbCrLf &
                                "%MD = Modulation" & vbCrLf &
                                "%R = RSSI"

            Case RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052

                Label48.Text = "Example:  %FT"
                Label132.Text = "%FT = Freq / Talk Group ID" & vbCrLf &
                                "%F = Frequency" & vbCrLf &
                                "%TG = Talk Group ID"

            ' With no matching family, both the sample and the token legend are blanked.
            Case Else
                ' No Radio Type
                Label48.Text = String.Empty
                Label132.Text = String.Empty

        End Select

        ' The formatter is refreshed after the legend is set. DoEvents then lets queued window
        ' messages, such as repaints of the changed labels, run before the file and port work
        ' below.
        Call CustomFormatterChange()

        Application.DoEvents()

        ' ----------------------------------

        ScannerClass = 0

        ' ScannerClass puts models into groups 1 to 5. Anything unlisted, None included, stays 0.
        Select Case _RadioType
            Case RadioType.BC250D, RadioType.BC296D, RadioType.BC780XLT, RadioType.BC785D, RadioType.BC796D
                ScannerClass = 1
            Case RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD325P2, RadioType.BCD396T, RadioType.BCD396XT, RadioType.BCD996P2, RadioType.BCD996T, RadioType.BCD996XT,
                 RadioType.BCT15, RadioType.BCT15X, RadioType.BR330T
                ScannerClass = 2
            Case RadioType.BCD536HP, RadioType.UBCD536PT
                ScannerClass = 3
            Case RadioType.BCD436HP, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E, RadioType.UBCD3600XLT, RadioType.UBCD436PT,
                 RadioType.USDS100
                ScannerClass = 4
            Case RadioType.BC125AT, RadioType.BCD160DN, RadioType.BCD260DN, RadioType.UBC125XLT, RadioType.UBC126AT, RadioType.UBCD160DN, RadioType.UBCD260DN
                ScannerClass = 5
        End Select

        ' The five Test_ controls are hidden only for class 0 and shown for every other class.
        If ScannerClass = 0 Then
            Test_Label1.Visible = False
            Test_ComboBox1.Visible = False
            Test_Button21.Visible = False
            Test_Label27.Visible = False
            Test_TextBox3.Visible = False
        Else
            Test_Label1.Visible = True
            Test_ComboBox1.Visible = True
            Test_Button21.Visible = True
            Test_Label27.Visible = True
            Test_TextBox3.Visible = True
        End If

        ' ----------------------------------

        Select Case _RadioType

            ' These models use the UID lookup file. It is created if needed, read, and then
            ' watched for edits.
            Case RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD325P2, RadioType.BCD396XT, RadioType.BCD436HP, RadioType.BCD536HP, RadioType.BCD996P2, RadioType.BCD996XT,
                 RadioType.BCT15X, RadioType.PRO106, RadioType.PRO107, RadioType.PRO18, RadioType.PRO197, RadioType.PRO651, RadioType.PRO652, RadioType.PRO668, RadioType.PSR310,
                 RadioType.PSR410, RadioType.PSR500, RadioType.PSR600, RadioType.PSR800, RadioType.WS1040, RadioType.WS1065, RadioType.WS1080,
                 RadioType.HomePatrol1, RadioType.HomePatrol2, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E, RadioType.UBCD3600XLT,
                 RadioType.UBCD436PT, RadioType.UBCD536PT, RadioType.USDS100

                Call CreateUIDLookupFile()

                Call ReadUIDLookupFile()

                ' The old watcher's handlers are detached before it is replaced, so one file
                ' change cannot reach UIDLookupFileChanged from two watchers.
                If Not fwatcherUIDLookup Is Nothing Then
                    RemoveHandler fwatcherUIDLookup.Changed, AddressOf UIDLookupFileChanged
                    RemoveHandler fwatcherUIDLookup.Deleted, AddressOf UIDLookupFileChanged
                    fwatcherUIDLookup.Dispose()
                    fwatcherUIDLookup = Nothing
                End If

                ' The watcher covers only "UID Lookup.txt" in ProgramDataFilesPath, and edits and
                ' deletions share one handler. EnableRaisingEvents is set last, after both
                ' handlers are attached.
                fwatcherUIDLookup = New IO.FileSystemWatcher
                fwatcherUIDLookup.Path = ProgramDataFilesPath.Replace("\", IO.Path.DirectorySeparatorChar) ' Mono watches nothing on a path written with backslashes
                fwatcherUIDLookup.Filter = "UID Lookup.txt"
                AddHandler fwatcherUIDLookup.Changed, AddressOf UIDLookupFileChanged
                AddHandler fwatcherUIDLookup.Deleted, AddressOf UIDLookupFileChanged
                fwatcherUIDLookup.EnableRaisingEvents = True

                Button27.Enabled = True

            ' For every other model the watcher is detached and dropped, and Button27 is disabled,
            ' so the lookup file is no longer followed.
            Case Else

                If Not fwatcherUIDLookup Is Nothing Then
                    RemoveHandler fwatcherUIDLookup.Changed, AddressOf UIDLookupFileChanged
                    RemoveHandler fwatcherUIDLookup.Deleted, AddressOf UIDLookupFileChanged
                    fwatcherUIDLookup.Dispose()
                    fwatcherUIDLookup = Nothing
                End If

                Button27.Enabled = False

        End Select

        ' ----------------------------------

        Select Case _RadioType

            ' The channel lookup file is set up the same way as the UID lookup, but only for
            ' BC898T, BCT8 and PRO2052, the same three models whose legend offers only frequency
            ' and talk group tokens.
            Case RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052

                Call CreateChannelLookupFile()

                Call ReadChannelLookupFile()

                If Not fwatcherChannelLookup Is Nothing Then
                    RemoveHandler fwatcherChannelLookup.Changed, AddressOf ChannelLookupFileChanged
                    RemoveHandler fwatcherChannelLookup.Deleted, AddressOf ChannelLookupFileChanged
                    fwatcherChannelLookup.Dispose()
                    fwatcherChannelLookup = Nothing
                End If

                fwatcherChannelLookup = New IO.FileSystemWatcher
                fwatcherChannelLookup.Path = ProgramDataFilesPath.Replace("\", IO.Path.DirectorySeparatorChar) ' Mono watches nothing on a path written with backslashes
                fwatcherChannelLookup.Filter = "Channel Lookup.txt"
                AddHandler fwatcherChannelLookup.Changed, AddressOf ChannelLookupFileChanged
                AddHandler fwatcherChannelLookup.Deleted, AddressOf ChannelLookupFileChanged
                fwatcherChannelLookup.EnableRaisingEvents = True

                Button20.Visible = True

            Case Else

                If Not fwatcherChannelLookup Is Nothing Then
                    RemoveHandler fwatcherChannelLookup.Changed, AddressOf ChannelLookupFileChanged
                    RemoveHandler fwatcherChannelLookup.Deleted, AddressOf ChannelLookupFileChanged
                    fwatcherChannelLookup.Dispose()
                    fwatcherChannelLookup = Nothing
                End If

                Button20.Visible = False

        End Select

        ' ----------------------------------

        If ProgramFinishedLoading Then
            ' The port is only reopened once the program has finished loading, so setting the
            ' model during startup does not open it early.
            SerialPortOpen(False)
        End If

        Application.DoEvents()

    End Sub

#End Region

#Region "TabControl1 - Selected Index Changed"

    ''' <summary>
    ''' The selected tab's name is saved whenever the selection changes. Switching to TabPage3
    ''' refreshes the program list first, and GetTabSelected runs for every tab.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged

        If Not TabControl1.SelectedTab Is Nothing Then
            TabControl1_SelectedTab_Name = TabControl1.SelectedTab.Name
        End If

        If TabControl1.SelectedTab Is TabPage3 Then

            Call GetPrograms()

        End If

        Call GetTabSelected()

    End Sub

#End Region

#Region "Radio Buttons 1,2,3,4 - Metadata Source"

    ''' <summary>
    ''' CheckedChanged fires on the button being unchecked as well as the one being checked. The
    ''' guard makes only the newly checked source act. Source 1 is the only one that opens the
    ''' serial port; sources 2, 3 and 4 close it.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton1.CheckedChanged

        If RadioButton1.Checked = False Then Exit Sub

        MetaDataSource = 1

        Enabled1(True)
        Enabled3(False)

        If ProgramFinishedLoading Then
            SerialPortOpen(True)
        End If

    End Sub

    ''' <summary>
    ''' Source 2 is also chosen by double-clicking a program row in DataGridView3, which checks this
    ''' button.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton2.CheckedChanged

        If RadioButton2.Checked = False Then Exit Sub

        MetaDataSource = 2

        Enabled1(False)
        Enabled3(False)

        SerialPortClose()

    End Sub

    ''' <summary>
    ''' Source 3 is the only source that turns on the controls handled by Enabled3.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton3.CheckedChanged

        If RadioButton3.Checked = False Then Exit Sub

        MetaDataSource = 3

        Enabled1(False)
        Enabled3(True)

        SerialPortClose()

    End Sub

    Private Sub RadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton4.CheckedChanged

        If RadioButton4.Checked = False Then Exit Sub

        MetaDataSource = 4

        Enabled1(False)
        Enabled3(False)

        SerialPortClose()

    End Sub

#End Region

#Region "TextBox15_TextChanged / TextBox16_TextChanged / TextBox24_TextChanged - Custom Format(Metadata) / Scanning Tag"

    ''' <summary>
    ''' The field is updated on every keystroke, so code reading MetadataCustomFormat always sees
    ''' the box's current text, including partial edits.
    ''' </summary>
    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged
        MetadataCustomFormat = TextBox15.Text
    End Sub

    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged
        MetaDataScanningTag = TextBox16.Text
    End Sub

    Private Sub TextBox24_TextChanged(sender As Object, e As EventArgs) Handles TextBox24.TextChanged
        MetaDataFilter = TextBox24.Text
    End Sub

#End Region

#Region "ComboBox16_SelectedIndexChanged - Metadata File Option"

    ''' <summary>
    ''' The index is stored as it stands, so -1 is stored when nothing is selected.
    ''' </summary>
    Private Sub ComboBox16_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox16.SelectedIndexChanged
        MetaDataFileOption = ComboBox16.SelectedIndex
    End Sub

#End Region

#Region "CheckBox7_CheckedChanged - Shows / Hides Scanning Tag TextBox16"

    ''' <summary>
    ''' The flag and the tag box's enabled state follow the checkbox together, so the tag can only
    ''' be edited while it is in use.
    ''' </summary>
    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        MetaDataShowScanningTag = CheckBox7.Checked
        TextBox16.Enabled = CheckBox7.Checked
    End Sub

#End Region

#Region "DataGridView3_CellClick / DataGridView3_CellDoubleClick - Select Program"

    ''' <summary>
    ''' RowIndex -1 is the header row and is ignored. A numeric column 4 is taken to mean the row is
    ''' a real program, and column 3 of that row becomes the program location.
    ''' </summary>
    Private Sub DataGridView3_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellClick

        If e.RowIndex > -1 Then
            If IsNumericStr(DataGridView3.Rows(e.RowIndex).Cells(4).Value) Then
                MetaDataOtherProgramLocation = DataGridView3.Rows(e.RowIndex).Cells(3).Value
            End If
        End If

    End Sub

    ''' <summary>
    ''' In a double-click, the first click already raised CellClick and stored the location.
    ''' Checking RadioButton2 then runs its handler, which sets source 2 and closes the serial port.
    ''' </summary>
    Private Sub DataGridView3_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellDoubleClick

        If e.RowIndex > -1 Then
            If IsNumericStr(DataGridView3.Rows(e.RowIndex).Cells(4).Value) Then
                RadioButton2.Checked = True
            End If
        End If

    End Sub

#End Region

#Region "Button3_Click / Button7_Click - Reset Peak Listeners"

    ''' <summary>
    ''' When the counter is already zero, no prompt is shown.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If PeakListenersSC = 0 Then
            Exit Sub
        End If

        If MyMessageBox.Show(Me, Button3.Text & vbCr & vbCr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            PeakListenersSC = 0
            Label20.Text = PeakListenersSC
        End If

    End Sub

    ''' <summary>
    ''' Same as Button3_Click, but for the web server counter PeakListenersWS and its label.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If PeakListenersWS = 0 Then
            Exit Sub
        End If

        If MyMessageBox.Show(Me, Button7.Text & vbCr & vbCr & "Are You Sure?", ProgramName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
            PeakListenersWS = 0
            Label41.Text = PeakListenersWS
        End If

    End Sub

#End Region

#Region "TextBox3_LostFocus / TextBox23_LostFocus"

    ''' <summary>
    ''' The path is trimmed and given a leading slash, and a bare slash becomes "/stream". For
    ''' example, " live " becomes "/live", and an empty box becomes "/" and then "/stream".
    ''' </summary>
    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus

        TextBox3.Text = TextBox3.Text.Trim

        If Not TextBox3.Text.StartsWith("/") Then
            TextBox3.Text = "/" & TextBox3.Text
        End If

        If TextBox3.Text = "/" Then
            TextBox3.Text = "/stream"
        End If

    End Sub

    Private Sub TextBox23_LostFocus(sender As Object, e As EventArgs) Handles TextBox23.LostFocus

        TextBox23.Text = TextBox23.Text.Trim

    End Sub

#End Region

#Region "Button5_Click - Select The Folder To Serve Folders && Files"

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        ' The dialog opens at the folder currently stored in Label112. On OK a trailing backslash
        ' is added, the same form Button6_Click enforces when starting.
        Dim FBD1 As New FolderBrowserDialog With {
            .Description = "Select The Folder To Serve Folders && Files",
            .SelectedPath = Label112.Text
        }
        Dim dr As DialogResult = FBD1.ShowDialog()

        If dr = DialogResult.OK Then
            Label112.Text = FBD1.SelectedPath & "\"
        End If

    End Sub

#End Region

#Region "Button9_Click - Choose The Metadata File Name And Path"

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim OFD As New OpenFileDialog

        ' With no metadata file set, browsing starts in ProgramDataFilesPath. Otherwise it starts
        ' in the current file's folder with its name filled in.
        If MetaDataFile.Trim = String.Empty Then
            OFD.InitialDirectory = ProgramDataFilesPath
        Else
            OFD.InitialDirectory = Path.GetDirectoryName(MetaDataFile)
        End If

        OFD.Title = "Select File"

        OFD.FileName = Path.GetFileName(MetaDataFile)

        OFD.RestoreDirectory = True

        If OFD.ShowDialog(Me) = DialogResult.OK Then
            ' The chosen path is stored untrimmed, while the label shows a trimmed copy.
            MetaDataFile = OFD.FileName
            Label124.Text = "File:  " & MetaDataFile.Trim
        End If

    End Sub

#End Region

#Region "TextBox17_TextChanged - Custom Caption && Tuned Label"

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

        ' The caption is redrawn on every keystroke in TextBox17.
        Call DisplayCustomCaption()

    End Sub

#End Region

#Region "LinkLabel1_LinkClicked - Open Email Address"

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            ' Builds a mailto link from the link's LinkData with ProgramName as the subject. Any
            ' failure to start a mail handler is swallowed, so the click then does nothing.
            Process.Start("mailto:" & e.Link.LinkData.ToString & "?subject=" & ProgramName)
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "LinkLabel2_LinkClicked / LinkLabel4_LinkClicked - Open Link"

    Private Sub LinkLabel2_4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked, LinkLabel4.LinkClicked

        Try
            ' The link's LinkData is opened through the shell. Exceptions are swallowed, so a bad
            ' or missing target fails silently.
            Process.Start(e.Link.LinkData.ToString)
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Button12_Click/Button13_Click/Button15_Click - Windows Audio"

    Private Sub Button12_13_15_Click(sender As Object, e As EventArgs) Handles Button12.Click, Button13.Click, Button15.Click
        Try
            ' Windows versions with a major version below 6 start sndvol32; newer ones open the
            ' Sound control panel applet. Errors are swallowed here too.
            If System.Environment.OSVersion.Version.Major < 6 Then
                Process.Start("sndvol32")
            Else
                Process.Start("control.exe", "mmsys.cpl ,1")
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "ComboBox14_SelectedIndexChanged - Beep Type"

    Private Sub ComboBox14_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox14.SelectedIndexChanged

        ' The selected text is stored in TestToneType and written back to the box.
        TestToneType = ComboBox14.Text
        ComboBox14.Text = TestToneType

    End Sub

#End Region

#Region "Button14_Click - Get External IP"

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click

        ' While GetIPBackgroundWorker is not Nothing, further clicks are ignored, so only one
        ' lookup runs at a time.
        If GetIPBackgroundWorker IsNot Nothing Then Exit Sub

        ' The wait cursor is set and shown with DoEvents before the worker starts. It is not
        ' restored in this handler.
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        GetIPBackgroundWorker = New System.ComponentModel.BackgroundWorker
        GetIPBackgroundWorker.RunWorkerAsync()

    End Sub

#End Region

End Class
