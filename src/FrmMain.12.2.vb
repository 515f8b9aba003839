' Rebuilds the sample-rate and bit-rate choices for two stream setups, keeping the user's current
' pick where possible and writing the result back into the shared Main settings. Also runs a
' test-tone loop that feeds a mixer until Main flags end it, formats slider labels and centre
' flags, picks the scanner's talkgroup or frequency, and maps numeric codes to display strings.
' Option Compare Text makes every string comparison here case-insensitive, including the
' "Broadcastify" and "Stereo" checks.
Option Compare Text

Imports System.Threading
Imports System.IO
Imports System
Imports System.Diagnostics.PerformanceCounter
Imports System.Web

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Stream Controls"

    ''' <summary>
    ''' Fills ComboBox5 and ComboBox6 from the service in ComboBox1 and the channel mode in
    ''' ComboBox4, then stores the chosen values in Main.SampleRateSC and Main.mp3BitRateSC. The
    ''' sample rate is settled first because the bit-rate list depends on it.
    ''' </summary>
    Private Sub FillSamplesBitRateSC()

        Dim SampleRateTxt As String
        Dim mp3BitRateTxt As String

        Select Case 2
            Case 2
                ' The current text is saved before Items.Clear; an empty box falls back to the
                ' stored Main.SampleRateSC, so the last setting comes back after the list is
                ' rebuilt.
                If ComboBox5.Text = String.Empty Then
                    SampleRateTxt = CStr(Main.SampleRateSC)
                Else
                    SampleRateTxt = ComboBox5.Text
                End If
                ComboBox5.Items.Clear()
                ' Broadcastify is offered only 22050 Hz; any other service gets the five-rate
                ' list.
                If ComboBox1.Text = "Broadcastify" Then
                    ComboBox5.Items.AddRange(New Object() {"22050"})
                Else
                    ComboBox5.Items.AddRange(New Object() {"8000", "11025", "16000", "22050", "44100"})
                End If
                ' Restoring the saved text can leave the box empty, for example when the list was
                ' rebuilt without that value. In that case 22050 is used.
                ComboBox5.Text = SampleRateTxt
                If ComboBox5.Text = String.Empty Then
                    ComboBox5.Text = "22050"
                End If
                ' CInt throws on text that is not numeric, such as a value typed into the box. The
                ' value stored here drives the bit-rate list below.
                Main.SampleRateSC = CInt(ComboBox5.Text)

                If ComboBox6.Text = String.Empty Then
                    mp3BitRateTxt = CStr(Main.mp3BitRateSC)
                Else
                    mp3BitRateTxt = ComboBox6.Text
                End If
                ComboBox6.Items.Clear()
                ' For Broadcastify the bit-rate list has one entry, set by channel mode: Stereo
                ' gives 32 and anything else gives 16.
                If ComboBox1.Text = "Broadcastify" Then
                    If ComboBox4.Text = "Stereo" Then
                        ComboBox6.Items.AddRange(New Object() {"32"})
                    Else
                        ComboBox6.Items.AddRange(New Object() {"16"})
                    End If
                Else
                    ' Above 22050 Hz the rates 8, 16 and 24 are left out. For example, 44100
                    ' offers 32/40/48, while 22050 or lower offers all six.
                    If CType(ComboBox5.Text, Integer) > 22050 Then
                        ComboBox6.Items.AddRange(New String() {"32", "40", "48"})
                    Else
                        ComboBox6.Items.AddRange(New String() {"8", "16", "24", "32", "40", "48"})
                    End If
                End If

                ComboBox6.Text = mp3BitRateTxt
                ' Stereo, or a rate above 22050, defaults an empty bit rate to 32; otherwise the
                ' saved text is applied again and an empty result defaults to 16. Example: mono at
                ' 16000 with a saved "48" keeps 48, since 48 is in that list.
                If ComboBox4.Text = "Stereo" OrElse CType(ComboBox5.Text, Integer) > 22050 Then
                    If ComboBox6.Text = String.Empty Then
                        ComboBox6.Text = "32"
                    End If
                Else
                    ComboBox6.Text = mp3BitRateTxt
                    If ComboBox6.Text = String.Empty Then
                        ComboBox6.Text = "16"
                    End If
                End If
                ' CType throws on non-numeric text, just as CInt does above.
                Main.mp3BitRateSC = CType(ComboBox6.Text, Integer)
            Case 3
                Main.SampleRateSC = 22050
                If ComboBox4.Text = "Stereo" Then
                    Main.mp3BitRateSC = 32
                Else
                    Main.mp3BitRateSC = 16
                End If
                Label54.Text = CStr(Main.mp3BitRateSC)
        End Select

    End Sub

    ''' <summary>
    ''' Same steps as the SC version for ComboBox9/ComboBox10, with ComboBox8 as the channel mode
    ''' and Main.SampleRateWS/mp3BitRateWS as storage. There is no per-service restriction, so the
    ''' five rates are always offered.
    ''' </summary>
    Private Sub FillSamplesBitRateWS()
        Dim SampleRateTxt As String
        Dim mp3BitRateTxt As String

        If ComboBox9.Text = String.Empty Then
            SampleRateTxt = CStr(Main.SampleRateWS)
        Else
            SampleRateTxt = ComboBox9.Text
        End If
        ComboBox9.Items.Clear()
        ComboBox9.Items.AddRange(New Object() {"8000", "11025", "16000", "22050", "44100"})
        ComboBox9.Text = SampleRateTxt
        If ComboBox9.Text = String.Empty Then
            ComboBox9.Text = "22050"
        End If
        Main.SampleRateWS = CInt(ComboBox9.Text)

        If ComboBox10.Text = String.Empty Then
            mp3BitRateTxt = CStr(Main.mp3BitRateWS)
        Else
            mp3BitRateTxt = ComboBox10.Text
        End If

        ComboBox10.Items.Clear()
        ' Uses the sample rate just settled in ComboBox9. At 44100 only 32/40/48 are listed, so a
        ' saved "16" cannot be restored and the default below applies.
        If CType(ComboBox9.Text, Integer) > 22050 Then
            ComboBox10.Items.AddRange(New String() {"32", "40", "48"})
        Else
            ComboBox10.Items.AddRange(New String() {"8", "16", "24", "32", "40", "48"})
        End If

        ComboBox10.Text = mp3BitRateTxt
        ' Example: Stereo with an empty restored value gives 32; mono at 22050 gives 16.
        If ComboBox8.Text = "Stereo" OrElse CType(ComboBox9.Text, Integer) > 22050 Then
            If ComboBox10.Text = String.Empty Then
                ComboBox10.Text = "32"
            End If
        Else
            ComboBox10.Text = mp3BitRateTxt
            If ComboBox10.Text = String.Empty Then
                ComboBox10.Text = "16"
            End If
        End If
        ' Whatever text ends up in ComboBox10 becomes the stored WS bit rate; non-numeric text
        ' throws here.
        Main.mp3BitRateWS = CType(ComboBox10.Text, Integer)

    End Sub

#End Region

#Region "Tested Playback"

    ''' <summary>
    ''' Generates test-tone buffers and sends them to mixer 2 until the program closes or the test
    ''' tone is turned off, then stops that mixer. The method keeps running for as long as the tone
    ''' is on, so it blocks whichever thread calls it.
    ''' </summary>
    Public Sub TestTonePlayback()
        Dim SampleRate As Integer = 44100
        Dim BufferLength As Double = 0.2
        ' 44100 × 0.2 = 8820, and the upper bound 8819 gives exactly 8820 samples, which is 0.2 s
        ' at 44100 Hz.
        Dim TestTone(CInt(SampleRate * BufferLength) - 1) As Short
        Dim ToneChangeNeeded As Boolean

        Do
            ' Both flags are read at the top of each pass, so clearing PlaybackTestToneOn or
            ' setting ProgramClosing ends the loop after the current buffer.
            If Main.ProgramClosing = True OrElse Main.PlaybackTestToneOn = False Then
                Exit Do
            End If

            ' This 1 ms sleep is the only pause inside this method between buffers.
            Thread.Sleep(1)

            ' The same buffer is refilled on every pass. Tone type, frequency and level are read
            ' from Main each time, so changes take effect on the next buffer.
            Call DSP.ToneGenerator(Main.TestToneType, TestTone, Main.TestToneFrequency, Main.TestToneLevel, SampleRate, ToneChangeNeeded, 1)

            ' The sample rate passed here must match the 44100 used to generate the tone.
            Call PlaybackProcessing(2, TestTone, "Stereo", SampleRate) '2 mixer id

        Loop

        ' Stops the same mixer id 2 that the loop fed.
        Call StopPlaybackProcessing(2)

    End Sub

#End Region

#Region "Sound Cards"

    ''' <summary>
    ''' A value of 0 shows "Mute"; any other value is offset by 30. For example, 30 shows "0 dB", 10
    ''' shows "-20 dB" and 45 shows "15 dB".
    ''' </summary>
    Private Sub SetLeftSideLable(ByVal Value As Integer, ByVal Lbl As Label)
        If Value = 0 Then
            Lbl.Text = "Mute"
        Else
            Lbl.Text = CStr(Value - 30) & " dB"
        End If
    End Sub

    ''' <summary>
    ''' Gives the same text as the left-side version for the same value; 40 shows "10 dB". The
    ''' subtraction is done as a Double, but a whole-number result prints without decimals.
    ''' </summary>
    Private Sub SetRightSideLable(ByVal Value As Integer, ByVal Lbl As Label)
        If Value = 0 Then
            Lbl.Text = "Mute"
        Else
            Lbl.Text = CStr(Value - 30.0) & " dB"
        End If
    End Sub

    ''' <summary>
    ''' Sets Center on TrackBar7 and TrackBar8 only when the value is exactly 50, so 49 or 51 clears
    ''' it.
    ''' </summary>
    Private Sub CheckSlidersCenter()

        If TrackBar7.Value = 50 Then
            TrackBar7.Center = True
        Else
            TrackBar7.Center = False
        End If
        If TrackBar8.Value = 50 Then
            TrackBar8.Center = True
        Else
            TrackBar8.Center = False
        End If

    End Sub

#End Region

#Region "ValidationTone Import Tone"

    ''' <summary>
    ''' Returns the talkgroup when ScannerData1 reports activity and the talkgroup is not empty,
    ''' otherwise the frequency. With no activity, or both values empty, it returns an empty string.
    ''' </summary>
    Private Function GetFreqTGID() As String

        Dim FreqTGID As String = String.Empty

        If Main.ScannerData1.Activity = True Then
            If Main.ScannerData1.TalkGroup <> String.Empty Then
                FreqTGID = Main.ScannerData1.TalkGroup
            ElseIf Main.ScannerData1.Frequency <> String.Empty Then
                FreqTGID = Main.ScannerData1.Frequency
            End If
        End If

        Return FreqTGID

    End Function

    'Convert to Numeric to Alpha numeric
    Private Function ImportValidationToneConversion_B(ByVal instr1 As String) As String
        ' Maps a code held as a string to its display text through one fixed lookup.
        Dim sn As String
        ' Matching is on the exact string, so " 64" or "064" does not match "64" and falls to Case
        ' Else.
        Select Case instr1
            Case "0"
                sn = "Off"
            Case "127"
                sn = "Search"
            ' Codes 64 through 113 give decimal strings with one fractional digit, rising with the
            ' code; for example, "64" gives "67.0" and "113" gives "254.1".
            Case "64"
                sn = "67.0"
            Case "65"
                sn = "69.3"
            Case "66"
                sn = "71.9"
            Case "67"
                sn = "74.4"
            Case "68"
                sn = "77.0"
            Case "69"
                sn = "79.7"
            Case "70"
                sn = "82.5"
            Case "71"
                sn = "85.4"
            Case "72"
                sn = "88.5"
            Case "73"
                sn = "91.5"
            Case "74"
                sn = "94.8"
            Case "75"
                sn = "97.4"
            Case "76"
                sn = "100.0"
            Case "77"
                sn = "103.5"
            Case "78"
                sn = "107.2"
            Case "79"
                sn = "110.9"
            Case "80"
                sn = "114.8"
            Case "81"
                sn = "118.8"
            Case "82"
                sn = "123.0"
            Case "83"
                sn = "127.3"
            Case "84"
                sn = "131.8"
            Case "85"
                sn = "136.5"
            Case "86"
                sn = "141.3"
            Case "87"
                sn = "146.2"
            Case "88"
                sn = "151.4"
            Case "89"
                sn = "156.7"
            Case "90"
                sn = "159.8"
            Case "91"
                sn = "162.2"
            Case "92"
                sn = "165.5"
            Case "93"
                sn = "167.9"
            Case "94"
                sn = "171.3"
            Case "95"
                sn = "173.8"
            Case "96"
                sn = "177.3"
            Case "97"
                sn = "179.9"
            Case "98"
                sn = "183.5"
            Case "99"
                sn = "186.2"
            Case "100"
                sn = "189.9"
            Case "101"
                sn = "192.8"
            Case "102"
                sn = "196.6"
            Case "103"
                sn = "199.5"
            Case "104"
                sn = "203.5"
            Case "105"
                sn = "206.5"
            Case "106"
                sn = "210.7"
            Case "107"
                sn = "218.1"
            Case "108"
                sn = "225.7"
            Case "109"
                sn = "229.1"
            Case "110"
                sn = "233.6"
            Case "111"
                sn = "241.8"
            Case "112"
                sn = "250.3"
            Case "113"
                sn = "254.1"
            ' Codes 128 through 231 give three-digit strings with leading zeros kept, so "128"
            ' gives "023" rather than "23".
            Case "128"
                sn = "023"
            Case "129"
                sn = "025"
            Case "130"
                sn = "026"
            Case "131"
                sn = "031"
            Case "132"
                sn = "032"
            Case "133"
                sn = "036"
            Case "134"
                sn = "043"
            Case "135"
                sn = "047"
            Case "136"
                sn = "051"
            Case "137"
                sn = "053"
            Case "138"
                sn = "054"
            Case "139"
                sn = "065"
            Case "140"
                sn = "071"
            Case "141"
                sn = "072"
            Case "142"
                sn = "073"
            Case "143"
                sn = "074"
            Case "144"
                sn = "114"
            Case "145"
                sn = "115"
            Case "146"
                sn = "116"
            Case "147"
                sn = "122"
            Case "148"
                sn = "125"
            Case "149"
                sn = "131"
            Case "150"
                sn = "132"
            Case "151"
                sn = "134"
            Case "152"
                sn = "143"
            Case "153"
                sn = "145"
            Case "154"
                sn = "152"
            Case "155"
                sn = "155"
            Case "156"
                sn = "156"
            Case "157"
                sn = "162"
            Case "158"
                sn = "165"
            Case "159"
                sn = "172"
            Case "160"
                sn = "174"
            Case "161"
                sn = "205"
            Case "162"
                sn = "212"
            Case "163"
                sn = "223"
            Case "164"
                sn = "225"
            Case "165"
                sn = "226"
            Case "166"
                sn = "243"
            Case "167"
                sn = "244"
            Case "168"
                sn = "245"
            Case "169"
                sn = "246"
            Case "170"
                sn = "251"
            Case "171"
                sn = "252"
            Case "172"
                sn = "255"
            Case "173"
                sn = "261"
            Case "174"
                sn = "263"
            Case "175"
                sn = "265"
            Case "176"
                sn = "266"
            Case "177"
                sn = "271"
            Case "178"
                sn = "274"
            Case "179"
                sn = "306"
            Case "180"
                sn = "311"
            Case "181"
                sn = "315"
            Case "182"
                sn = "325"
            Case "183"
                sn = "331"
            Case "184"
                sn = "332"
            Case "185"
                sn = "343"
            Case "186"
                sn = "346"
            Case "187"
                sn = "351"
            Case "188"
                sn = "356"
            Case "189"
                sn = "364"
            Case "190"
                sn = "365"
            Case "191"
                sn = "371"
            Case "192"
                sn = "411"
            Case "193"
                sn = "412"
            Case "194"
                sn = "413"
            Case "195"
                sn = "423"
            Case "196"
                sn = "431"
            Case "197"
                sn = "432"
            Case "198"
                sn = "445"
            Case "199"
                sn = "446"
            Case "200"
                sn = "452"
            Case "201"
                sn = "454"
            Case "202"
                sn = "455"
            Case "203"
                sn = "462"
            Case "204"
                sn = "464"
            Case "205"
                sn = "465"
            Case "206"
                sn = "466"
            Case "207"
                sn = "503"
            Case "208"
                sn = "506"
            Case "209"
                sn = "516"
            Case "210"
                sn = "523"
            Case "211"
                sn = "526"
            Case "212"
                sn = "532"
            Case "213"
                sn = "546"
            Case "214"
                sn = "565"
            Case "215"
                sn = "606"
            Case "216"
                sn = "612"
            Case "217"
                sn = "624"
            Case "218"
                sn = "627"
            Case "219"
                sn = "631"
            Case "220"
                sn = "632"
            Case "221"
                sn = "654"
            Case "222"
                sn = "662"
            Case "223"
                sn = "664"
            Case "224"
                sn = "703"
            Case "225"
                sn = "712"
            Case "226"
                sn = "723"
            Case "227"
                sn = "731"
            Case "228"
                sn = "732"
            Case "229"
                sn = "734"
            Case "230"
                sn = "743"
            Case "231"
                sn = "754"
            ' Every other input, including 1–63, 114–126, anything above 231 and the empty string,
            ' returns "Off". A caller cannot tell this apart from code "0".
            Case Else
                sn = "Off"
        End Select

        ' The result is always one of the strings above and never empty.
        Return sn
    End Function

#End Region

End Class
