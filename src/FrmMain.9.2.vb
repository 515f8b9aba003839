' Loads the main form's saved settings. It first puts every form control and shared Main value it
' handles back to a default, then reads RadioFeed.cfg from AppPath() if that file exists. Each
' line of the file has the form "[KEY]=value", and the key picks which control or Main field
' receives the value, usually after an empty, numeric or range check. Because defaults come first,
' any key missing from the file keeps its default, and a key that appears twice takes the later
' value. The last steps copy a few Main values back into controls. Option Compare Text makes every
' "=" and Select Case string match here case-insensitive, so "[always on top]=true" loads the same
' as the upper-case form.
Option Compare Text

#Region " Imports Statements "
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Text.RegularExpressions
Imports ProScan.Helper
#End Region

Partial Public Class FrmMain : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once per load and keeps no state of its own; everything it sets lives on the form's
    ''' controls or on Main. Callers that read those Main values afterwards see either the defaults
    ''' below or what the file supplied.
    ''' </summary>
    Private Sub ReadConfig()

        ' With this in force, a runtime error in any statement, such as CInt on a numeric string
        ' too large for Integer or a failure inside File.ReadAllLines, moves execution on to the
        ' next statement rather than throwing, so one bad entry does not stop the rest of the file
        ' from loading.
        On Error Resume Next

        ' Default size of 830 by 690. A valid WINDOW BOUNDS entry overrides it, and an all "-1"
        ' entry deliberately leaves it in place.
        Me.Width = 830
        Me.Height = 690

        ' These defaults must run before the file loop, because the loop only assigns keys it
        ' actually finds. Of this group, only CheckBox2 and CheckBox14 start checked.
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox10.Checked = False
        CheckBox2.Checked = True
        CheckBox11.Checked = False
        CheckBox24.Checked = False
        CheckBox12.Checked = False
        CheckBox13.Checked = False
        CheckBox5.Checked = False
        CheckBox14.Checked = True
        ComboBox21.Text = "Normal"
        ComboBox22.Text = "Blue"
        CheckBox26.Checked = True
        ' The icon default is the bare AppPath() value; SELECTED ICON FILE NAME replaces it only
        ' when the saved value is not empty.
        Main.SelectedIcon = AppPath()

        ComboBox11.Text = "None"
        ComboBox12.Text = "None"
        ' The baud rate box starts at "115200" and is replaced only by a BAUD RATE value that
        ' passes IsNumericStr.
        ComboBox13.Text = "115200"

        ' The SC and WS capture settings take identical defaults and are loaded by parallel keys
        ' below. The line-in level default of 30 is the top of the 0 to 30 range the loader
        ' accepts for these fields.
        Main.WaveInIDSC = "Primary Sound Capture Device"
        Main.ChannelsSC = "Mono"
        Main.SampleRateSC = 22050
        Main.mp3BitRateSC = 16
        Main.mp3ResampleSC = False
        Main.LeftLineInLevelSC = 30
        Main.RightLineInLevelSC = 30

        Main.WaveInIDWS = "Primary Sound Capture Device"
        Main.ChannelsWS = "Mono"
        Main.SampleRateWS = 22050
        Main.mp3BitRateWS = 16
        Main.mp3ResampleWS = False
        Main.LeftLineInLevelWS = 30
        Main.RightLineInLevelWS = 30

        ComboBox1.Text = "Broadcastify"
        TextBox3.Text = "/stream"
        ComboBox2.Text = "Scanner"
        CheckBox1.Checked = True
        ' MetadataInband starts True, and a SOURCE CLIENT METADATAINBAND key with any value other
        ' than "True" turns it off.
        Main.MetadataInband = True
        TextBox8.Text = "80"
        TextBox10.Text = "20"
        TextBox22.Text = "stream"
        ' RadioButton21 is the "2" choice of WEB SERVER SERVE AUDIO and RadioButton23 the "1"
        ' choice of WEB SERVER SERVE FOLDERS. These stay selected when the file's value is not
        ' "1", "2" or "3".
        RadioButton21.Checked = True
        RadioButton23.Checked = True
        ComboBox15.Text = "1 Second"

        'metadata tab
        Main.MetaDataSource = 4
        Main.MetaDataFile = AppPath()
        ' The default custom format is "%C". A saved empty format is written as the word BLANK,
        ' because the loader otherwise ignores empty values.
        Main.MetadataCustomFormat = "%C"
        Main.MetaDataShowScanningTag = True
        Main.MetaDataScanningTag = "Scanning"

        Main.RRRememberme = False

        ' Speaker levels default to 30, inside the 0 to 60 range the loader accepts for them.
        Main.LeftSpeakerOut = 30
        Main.RightSpeakerOut = 30

        'audio test
        Main.AudioTestService = "Source Client"
        Main.TestToneType = "Sine"
        ' The default test tone is a 1000 sine at level -30. The loader replaces these numbers
        ' only with values that pass IsNumericStr and checks no range.
        Main.TestToneLevel = -30
        Main.TestToneFrequency = 1000

        'audio monitor
        Main.MonitorSource = True
        Main.MonitorLongLevel = True
        Main.MonitorHotlevel = True
        Main.MonitorClipping = True
        Main.MonitorTime = 1

        ' The notification address starts empty, so with no saved value nothing is set for it.
        Main.EmailAddressNotification = String.Empty

        'audio meters
        Main.LevelMeters = 1
        Main.LevelIndicators = 1
        CheckBox16.Checked = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False
        CheckBox19.Checked = False

        ' ScopeMode, LevelMeters and LevelIndicators are plain integers that the loader takes from
        ' the file without any range check.
        Main.ScopeMode = 0
        Main.AudioScopeColor = Color.LimeGreen
        CheckBox3.Checked = False
        CheckBox4.Checked = False


        ' Without the file, every value keeps the defaults above and the method goes straight to
        ' the closing block that fills the labels and text boxes.
        If File.Exists(AppPath() & "RadioFeed.cfg") Then

            Dim pos As Integer = 0
            Dim MultipleValuesPR() As String
            Dim params As String

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''''put file into array line by line for reading
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim lines() As String = File.ReadAllLines(AppPath() & "RadioFeed.cfg")

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            '''' loop thru the RadioFeed.cfg (an array) in memory
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            For Each line As String In lines
                ' Finds the first "]=" in the line, 1-based. Example: "[BAUD RATE]=115200" gives
                ' pos 11, params = Mid(line, 13) = "115200", and the key is Mid(line, 2, 9) =
                ' "BAUD RATE". Values may themselves contain "]=", but key names cannot.
                pos = InStr(line, "]=", CompareMethod.Text)
                ' A pos of 0 (no "]=") or 1 (nothing before it) skips the line. The key extraction
                ' always drops the first character without checking that it is "[". Only the key
                ' is trimmed, so spaces in params are kept and can make exact matches like "True"
                ' fail.
                If pos > 1 Then
                    '''get setting value all chars to right of "="
                    params = Mid(line, pos + 2)

                    '''''get setting name all chars to right of "["
                    Select Case Mid(line, 2, pos - 2).Trim
                        ' Only the three exact state names are recognised; anything else leaves
                        ' Main.WindowState1 unchanged. The state is stored on Main and is not
                        ' applied to the form here.
                        Case "WINDOW STATE"
                            Select Case params
                                Case "Normal"
                                    Main.WindowState1 = FormWindowState.Normal
                                Case "Minimized"
                                    Main.WindowState1 = FormWindowState.Minimized
                                Case "Maximized"
                                    Main.WindowState1 = FormWindowState.Maximized
                            End Select
                        ' Expects "left,top,width,height" with all four parts accepted by
                        ' IsNumericStr. Any other shape, such as three parts or a non-numeric
                        ' part, is ignored and the 830 by 690 default stays.
                        Case "WINDOW BOUNDS"
                            If params <> String.Empty Then
                                If InStr(params, ",", CompareMethod.Text) > 0 Then
                                    MultipleValuesPR = params.Split(","c)
                                    If MultipleValuesPR.Length = 4 Then
                                        If IsNumericStr(MultipleValuesPR(0)) AndAlso IsNumericStr(MultipleValuesPR(1)) AndAlso _
                                                IsNumericStr(MultipleValuesPR(2)) AndAlso IsNumericStr(MultipleValuesPR(3)) Then
                                            ' When all four parts equal "-1", Continue For moves
                                            ' on to the next line and leaves the default size and
                                            ' position untouched.
                                            If MultipleValuesPR(0) = "-1" AndAlso MultipleValuesPR(1) = "-1" AndAlso MultipleValuesPR(2) = "-1" AndAlso MultipleValuesPR(3) = "-1" Then
                                                Continue For
                                            Else
                                                'tmp fix for -3200 restore bug
                                                If CInt(MultipleValuesPR(0)) < 0 Then MultipleValuesPR(0) = "0"
                                                If CInt(MultipleValuesPR(1)) < 0 Then MultipleValuesPR(1) = "0"

                                                ' Example: "-3200,-3200,900,700" is clamped to Left
                                                ' 0 and Top 0, with Width 900 and Height 700. Width
                                                ' and height are applied without any range check.
                                                Me.Left = CInt(MultipleValuesPR(0))
                                                Me.Top = CInt(MultipleValuesPR(1))
                                                Me.Width = CInt(MultipleValuesPR(2))
                                                Me.Height = CInt(MultipleValuesPR(3))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        ' This is the pattern for every flag key here: only "True" (any letter
                        ' case) checks the box, and every other value, including an empty one,
                        ' clears it. So a present but empty flag turns the option off, while an
                        ' empty text value is skipped and the default stays.
                        Case "ALWAYS ON TOP"
                            If params = "True" Then
                                CheckBox9.Checked = True
                            Else
                                CheckBox9.Checked = False
                            End If
                        ' Selects the first-level tab whose Name matches the saved text. If no tab
                        ' matches, the current selection is left as it is. TAB INDEX2 does the
                        ' same for TabControl2.
                        Case "TAB INDEX"
                            'get tabcontrol index key
                            For Each t As TabPage In TabControl1.TabPages
                                If t.Name = params Then TabControl1.SelectedTab = t
                            Next
                        Case "TAB INDEX2"
                            'get tabcontrol index key
                            For Each t As TabPage In TabControl2.TabPages
                                If t.Name = params Then TabControl2.SelectedTab = t
                            Next
                        Case "MILITARY TIME"
                            If params = "True" Then
                                CheckBox8.Checked = True
                            Else
                                CheckBox8.Checked = False
                            End If
                            ' Main.MilitaryTime is assigned only when this key is present. Without
                            ' the key, CheckBox8 is reset to False above, but this method never
                            ' copies that into Main.MilitaryTime.
                            Main.MilitaryTime = CheckBox8.Checked
                        Case "MINIMIZE NOTIFICATION AREA"
                            If params = "True" Then
                                CheckBox10.Checked = True
                            Else
                                CheckBox10.Checked = False
                            End If
                        Case "TEXT NOTIFICATION AREA"
                            If params = "True" Then
                                CheckBox2.Checked = True
                            Else
                                CheckBox2.Checked = False
                            End If
                        Case "CLOSE PROMPT"
                            If params = "True" Then
                                CheckBox11.Checked = True
                            Else
                                CheckBox11.Checked = False
                            End If
                        Case "DONT SHOW CLIENT CONNECTED MESSAGE"
                            If params = "True" Then
                                CheckBox24.Checked = True
                            Else
                                CheckBox24.Checked = False
                            End If
                        Case "LOGGING TO FILE"
                            If params = "True" Then
                                CheckBox12.Checked = True
                            Else
                                CheckBox12.Checked = False
                            End If
                        Case "START UP SOURCE CLIENT AUTO CONNECT"
                            If params = "True" Then
                                CheckBox13.Checked = True
                            Else
                                CheckBox13.Checked = False
                            End If
                        Case "START UP WEB SERVER AUTO START"
                            If params = "True" Then
                                CheckBox5.Checked = True
                            Else
                                CheckBox5.Checked = False
                            End If
                        Case "CHECK FOR NEWER VERSION"
                            If params = "True" Then
                                CheckBox14.Checked = True
                            Else
                                CheckBox14.Checked = False
                            End If
                        Case "ICON COLOR"
                            ' ICON COLOR accepts any non-empty text, including the word "Empty",
                            ' which DISPLAY ACTIVITY COLOR and AUDIO SCOPE COLOR both reject.
                            If params <> String.Empty Then ComboBox21.Text = params
                        Case "SHOW ACTIVITY ICON"
                            If params = "True" Then
                                CheckBox26.Checked = True
                            Else
                                CheckBox26.Checked = False
                            End If
                        Case "DISPLAY ACTIVITY COLOR"
                            If params <> String.Empty AndAlso params <> "Empty" Then ComboBox22.Text = params
                        Case "SELECTED ICON FILE NAME"
                            If params <> String.Empty Then
                                Main.SelectedIcon = params
                            End If
                        Case "CUSTOM CAPTION"
                            If params <> String.Empty Then TextBox17.Text = params
                        Case "SCANNER TYPE"
                            If params <> String.Empty Then ComboBox11.Text = params
                        Case "COMM PORT"
                            If params <> String.Empty Then ComboBox12.Text = params
                        Case "BAUD RATE"
                            ' Baud rate text is checked only with IsNumericStr and not against the
                            ' combo box's list, so any numeric string is shown.
                            If IsNumericStr(params) Then ComboBox13.Text = params
                        Case "SOURCE CLIENT DEVICE ID"
                            If params <> String.Empty Then Main.WaveInIDSC = params
                        Case "SOURCE CLIENT CHANNELS"
                            If params <> String.Empty Then Main.ChannelsSC = params
                        Case "SOURCE CLIENT SAMPLESPERSEC"
                            ' Sample rate and bitrate values pass through CInt with only the
                            ' IsNumericStr check. The channel and device strings are stored as
                            ' written, as long as they are not empty.
                            If IsNumericStr(params) Then Main.SampleRateSC = CInt(params)
                        Case "SOURCE CLIENT MP3 BITRATE"
                            If IsNumericStr(params) Then Main.mp3BitRateSC = CInt(params)
                        Case "SOURCE CLIENT MP3 RESAMPLE"
                            If params = "True" Then
                                Main.mp3ResampleSC = True
                            Else
                                Main.mp3ResampleSC = False
                            End If
                        Case "SOURCE CLIENT LEFT LINE LEVEL"
                            ' Accepts 0 through 30. Example: "31" fails the "< 31" test and "-1"
                            ' fails "> -1", so the level stays at its default of 30. The same
                            ' bounds apply to the other three line-level keys.
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 31 Then Main.LeftLineInLevelSC = CInt(params)
                        Case "SOURCE CLIENT RIGHT LINE LEVEL"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 31 Then Main.RightLineInLevelSC = CInt(params)


                        Case "WEB SERVER DEVICE ID"
                            If params <> String.Empty Then Main.WaveInIDWS = params
                        Case "WEB SERVER CHANNELS"
                            If params <> String.Empty Then Main.ChannelsWS = params
                        Case "WEB SERVER SAMPLESPERSEC"
                            If IsNumericStr(params) Then Main.SampleRateWS = CInt(params)
                        Case "WEB SERVER MP3 BITRATE"
                            If IsNumericStr(params) Then Main.mp3BitRateWS = CInt(params)
                        Case "WEB SERVER MP3 RESAMPLE"
                            If params = "True" Then
                                Main.mp3ResampleWS = True
                            Else
                                Main.mp3ResampleWS = False
                            End If
                        Case "WEB SERVER LEFT LINE LEVEL"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 31 Then Main.LeftLineInLevelWS = CInt(params)
                        Case "WEB SERVER RIGHT LINE LEVEL"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 31 Then Main.RightLineInLevelWS = CInt(params)


                        Case "SOURCE CLIENT SERVER TYPE"
                            If params <> String.Empty Then ComboBox1.Text = params
                        Case "SOURCE CLIENT SERVER NAME"
                            If params <> String.Empty Then TextBox1.Text = params
                        Case "SOURCE CLIENT SERVER PORT"
                            If params <> String.Empty Then TextBox2.Text = params
                        Case "SOURCE CLIENT SERVER MOUNT"
                            If params <> String.Empty Then TextBox3.Text = params
                        Case "SOURCE CLIENT SERVER PASSWORD"
                            ' The saved value is passed through c3 together with a18 and a19
                            ' before it reaches the text box. The RR credentials, the three web
                            ' server passwords and the notification address below follow the same
                            ' pattern.
                            If params <> String.Empty Then TextBox4.Text = c3(params, a18, a19)
                        Case "SOURCE CLIENT STREAM NAME"
                            If params <> String.Empty Then TextBox5.Text = params
                        Case "SOURCE CLIENT DESC"
                            If params <> String.Empty Then TextBox6.Text = params
                        Case "SOURCE CLIENT GENRE"
                            If params <> String.Empty Then ComboBox2.Text = params
                        Case "SOURCE CLIENT HOMEPAGE"
                            If params <> String.Empty Then TextBox7.Text = params
                        Case "SOURCE CLIENT AUTOSTART"
                            If params = "True" Then
                                CheckBox1.Checked = True
                            Else
                                CheckBox1.Checked = False
                            End If
                        Case "SOURCE CLIENT METADATAINBAND"
                            If params = "True" Then
                                Main.MetadataInband = True
                            Else
                                Main.MetadataInband = False
                            End If
                        Case "SOURCE CLIENT FEEDID"
                            ' The feed ID is displayed straight in Label22; no Main field stores
                            ' it here.
                            If params <> String.Empty Then Label22.Text = params
                        Case "SOURCE CLIENT PEAK LISTENERS"
                            ' The peak listener counts have no default in this method. If the key
                            ' is missing, Label20 and Label41 show whatever Main held before.
                            If IsNumericStr(params) Then Main.PeakListenersSC = CInt(params)
                        Case "RR REMEMBER ME"
                            If params = "True" Then
                                Main.RRRememberme = True
                            Else
                                Main.RRRememberme = False
                            End If
                        Case "RR USER NAME"
                            If params <> String.Empty Then
                                Main.RRUsername = c3(params, a18, a19)
                            End If
                        Case "RR PASSWORD"
                            If params <> String.Empty Then
                                Main.RRPassword = c3(params, a18, a19)
                            End If
                        Case "WEB SERVER SERVERPORT"
                            If params <> String.Empty Then TextBox8.Text = params
                        Case "WEB SERVER MAXCONN"
                            If params <> String.Empty Then TextBox10.Text = params
                        Case "WEB SERVER WEBPAGE TITLE"
                            If params <> String.Empty Then TextBox9.Text = params
                        Case "WEB SERVER STREAM DESCRIPTION"
                            If params <> String.Empty Then TextBox11.Text = params
                        Case "WEB SERVER HOMEPAGE"
                            If params <> String.Empty Then TextBox12.Text = params
                        Case "WEB SERVER COMMENTS"
                            If params <> String.Empty Then TextBox13.Text = params
                        Case "WEB SERVER STREAM NAME"
                            If params <> String.Empty Then TextBox22.Text = params
                        Case "WEB SERVER SERVE FOLDER"
                            If params <> String.Empty Then Label151.Text = params
                        ' "1", "2" and "3" pick RadioButton20, 21 or 22. Any other value leaves
                        ' the default RadioButton21 selected. WEB SERVER SERVE FOLDERS maps the
                        ' same digits to RadioButton23 through 25.
                        Case "WEB SERVER SERVE AUDIO"
                            Select Case params
                                Case "1"
                                    RadioButton20.Checked = True
                                Case "2"
                                    RadioButton21.Checked = True
                                Case "3"
                                    RadioButton22.Checked = True
                            End Select
                        Case "WEB SERVER SERVE FOLDERS"
                            Select Case params
                                Case "1"
                                    RadioButton23.Checked = True
                                Case "2"
                                    RadioButton24.Checked = True
                                Case "3"
                                    RadioButton25.Checked = True
                            End Select
                        Case "WEB SERVER PASSWORD PROTECT AUDIO"
                            If params <> String.Empty Then TextBox24.Text = c3(params, a18, a19)
                        Case "WEB SERVER SERVERPASSWORD"
                            If params <> String.Empty Then TextBox23.Text = c3(params, a18, a19)
                        Case "WEB SERVER ADMINPASSWORD"
                            If params <> String.Empty Then TextBox25.Text = c3(params, a18, a19)
                        Case "WEB SERVER UPDATE INTERVAL"
                            ' String.Contains is an ordinal, case-sensitive .NET call that Option
                            ' Compare Text does not affect. So "1 Second" or "Off" is accepted,
                            ' but "1 second" is ignored and the "1 Second" default stays.
                            If params.Contains("Off") OrElse params.Contains("Second") Then ComboBox15.Text = params
                        Case "WEB SERVER UPDATE INTERVAL"
                            If params <> String.Empty Then ComboBox15.Text = params
                        Case "WEB SERVER PEAK LISTENERS"
                            If IsNumericStr(params) Then Main.PeakListenersWS = CInt(params)
                        Case "METADATA SOURCE"
                            ' METADATA SOURCE and METADATA PROCESSID become integers with no range
                            ' check. The source default above is 4.
                            If IsNumericStr(params) Then Main.MetaDataSource = CInt(params)
                        Case "METADATA PROCESSID"
                            If IsNumericStr(params) Then Main.MetaDataProcessId = CInt(params)
                        Case "METADATA FILE NAME"
                            If params <> String.Empty Then Main.MetaDataFile = params
                        Case "METADATA CUSTOM FORMAT"
                            ' "BLANK" is how an empty format is saved, so it is turned back into
                            ' an empty string. A truly empty value keeps the current format
                            ' instead.
                            If params = "BLANK" Then
                                Main.MetadataCustomFormat = String.Empty
                            ElseIf params <> String.Empty Then
                                Main.MetadataCustomFormat = params
                            End If
                        Case "METADATA SHOW SCANNING TAG"
                            If params = "True" Then
                                Main.MetaDataShowScanningTag = True
                            Else
                                Main.MetaDataShowScanningTag = False
                            End If
                        Case "METADATA SCANNING TAG"
                            If params <> String.Empty Then Main.MetaDataScanningTag = params
                        Case "LEFT SPEAKER OUT"
                            ' Speaker output accepts 0 through 60. Example: "61" fails "< 61" and
                            ' the level stays at 30.
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 61 Then Main.LeftSpeakerOut = CInt(params)
                        Case "RIGHT SPEAKER OUT"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 61 Then Main.RightSpeakerOut = CInt(params)
                        Case "AUDIO TEST SERVICE"
                            ' This is the only text key with no empty check, so "[AUDIO TEST
                            ' SERVICE]=" replaces the "Source Client" default with an empty
                            ' string.
                            Main.AudioTestService = params
                        Case "AUDIO TEST TONE TYPE"
                            If params <> String.Empty Then Main.TestToneType = params
                        Case "AUDIO TEST TONE LEVEL"
                            If IsNumericStr(params) Then Main.TestToneLevel = CInt(params)
                        Case "AUDIO TEST TONE FREQUENCY"
                            If IsNumericStr(params) Then Main.TestToneFrequency = CInt(params)
                        Case "AUDIO MONITOR SOURCE"
                            If params = "True" Then
                                Main.MonitorSource = True
                            Else
                                Main.MonitorSource = False
                            End If
                        Case "AUDIO MONITOR LONG LEVELS"
                            If params = "True" Then
                                Main.MonitorLongLevel = True
                            Else
                                Main.MonitorLongLevel = False
                            End If
                        Case "AUDIO MONITOR HOT LEVELS"
                            If params = "True" Then
                                Main.MonitorHotlevel = True
                            Else
                                Main.MonitorHotlevel = False
                            End If
                        Case "AUDIO MONITOR CLIPPING"
                            If params = "True" Then
                                Main.MonitorClipping = True
                            Else
                                Main.MonitorClipping = False
                            End If
                        Case "AUDIO MONITOR TIME"
                            ' Monitor time is taken from the file as any value IsNumericStr
                            ' accepts, with no lower bound, so 0 or a negative number can be
                            ' stored.
                            If IsNumericStr(params) Then Main.MonitorTime = CInt(params)
                        Case "AUDIO MONITOR EMAIL NOTIFICATION"
                            If params <> String.Empty Then Main.EmailAddressNotification = c3(params, a18, a19)
                        Case "AUDIO METER MODE"
                            If IsNumericStr(params) Then Main.LevelMeters = CInt(params)
                        Case "AUDIO INDICATOR TEXT MODE"
                            If IsNumericStr(params) Then Main.LevelIndicators = CInt(params)
                        Case "AUDIO LOOPBACK"
                            If params = "True" Then
                                CheckBox16.Checked = True
                            Else
                                CheckBox16.Checked = False
                            End If
                        Case "AUDIO CAPTURE TONE"
                            If params = "True" Then
                                CheckBox17.Checked = True
                            Else
                                CheckBox17.Checked = False
                            End If
                        Case "PLAYBACK LEVEL MOVE TOGETHER"
                            If params = "True" Then
                                CheckBox19.Checked = True
                            Else
                                CheckBox19.Checked = False
                            End If
                        Case "AUDIO SCOPE MODE"
                            If IsNumericStr(params) Then Main.ScopeMode = CInt(params)
                        Case "AUDIO SCOPE COLOR"
                            ' Color.FromName does not throw on an unrecognised name. The "Empty"
                            ' and empty-string checks keep the LimeGreen default in those two
                            ' cases.
                            If params <> String.Empty AndAlso params <> "Empty" Then Main.AudioScopeColor = Color.FromName(params)
                        Case "SCALE AMPLITUDE"
                            If params = "True" Then
                                CheckBox3.Checked = True
                            Else
                                CheckBox3.Checked = False
                            End If
                        Case "AUDIO SCOPE SHOW RED PEAK"
                            If params = "True" Then
                                CheckBox4.Checked = True
                            Else
                                CheckBox4.Checked = False
                            End If
                        Case "NOTCH FILTERS"
                            ' Every NOTCH FILTERS line, empty ones included, is appended in file
                            ' order. This method does not clear FiltersList, so entries add to
                            ' whatever the list already holds.
                            Main.FiltersList.Add(params)
                    End Select
                End If
            Next
        End If

        ' These lines run whether or not the file was read, so controls that mirror Main fields
        ' always end up showing the final values, defaults or loaded.
        Label20.Text = CStr(Main.PeakListenersSC)
        Label41.Text = CStr(Main.PeakListenersWS)

        TextBox15.Text = Main.MetadataCustomFormat
        CheckBox7.Checked = Main.MetaDataShowScanningTag
        TextBox16.Text = Main.MetaDataScanningTag
        ' The scanning tag text box can be edited only while the show-scanning-tag box is checked,
        ' and this follows the MetaDataShowScanningTag value that was loaded.
        TextBox16.Enabled = CheckBox7.Checked

    End Sub


End Class
