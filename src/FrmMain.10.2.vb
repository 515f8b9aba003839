' Saves the form's settings as a text file of "[KEY]=value" lines, and provides string helpers for
' reading such text back and for formatting frequency values. WriteConfig gathers control states
' and form fields into one StringBuilder and writes it with a single FileWrite call to
' RadioFeed.cfg under AppPath(). The two GetData overloads find a key that follows a carriage
' return and return either a fixed-length slice or the rest of that line. FormatFreq and
' FormatFreq1 turn digit strings or numbers into four-decimal text, and CountChar counts substring
' hits. Option Compare Text makes every string comparison with = in this file case-insensitive.
Option Compare Text

Imports System.Threading
Imports System.Net.Mail
Imports System.Text
Imports System.Runtime.InteropServices
Imports ProScan.Helper
Imports ProScan2

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private r As String

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Builds the whole config in memory and writes it once at the end. On Error Resume Next means
    ''' a failing line, such as reading Name from a tab control with no selected tab, is skipped and
    ''' the rest of the file is still written. Booleans concatenate as True or False.
    ''' </summary>
    Private Sub WriteConfig()
        On Error Resume Next
        Dim mSB As New Text.StringBuilder
        mSB.AppendLine("RadioFeed" & " CONFIGURATION FILE")
        mSB.AppendLine(String.Empty)
        mSB.AppendLine("[WINDOW STATE]=" & Me.WindowState.ToString())
        ' Bounds are stored as four comma-separated integers in left, top, width, height order, so
        ' a reader must split on commas in that order.
        mSB.AppendLine("[WINDOW BOUNDS]=" & Me.Left & "," & Me.Top & "," & Me.Width & "," & Me.Height)
        mSB.AppendLine("[MILITARY TIME]=" & CheckBox8.Checked)
        mSB.AppendLine("[ALWAYS ON TOP]=" & CheckBox9.Checked)
        mSB.AppendLine("[TAB INDEX]=" & Me.TabControl1.SelectedTab.Name)
        mSB.AppendLine("[TAB INDEX2]=" & Me.TabControl2.SelectedTab.Name)
        mSB.AppendLine("[MINIMIZE NOTIFICATION AREA]=" & CheckBox10.Checked)
        mSB.AppendLine("[TEXT NOTIFICATION AREA]=" & CheckBox2.Checked)
        mSB.AppendLine("[CLOSE PROMPT]=" & CheckBox11.Checked)
        mSB.AppendLine("[DONT SHOW CLIENT CONNECTED MESSAGE]=" & CheckBox24.Checked)
        mSB.AppendLine("[LOGGING TO FILE]=" & CheckBox12.Checked)
        mSB.AppendLine("[START UP SOURCE CLIENT AUTO CONNECT]=" & CheckBox13.Checked)
        mSB.AppendLine("[START UP WEB SERVER AUTO START]=" & CheckBox5.Checked)
        mSB.AppendLine("[CHECK FOR NEWER VERSION]=" & CheckBox14.Checked)
        mSB.AppendLine("[ICON COLOR]=" & ComboBox21.Text)
        mSB.AppendLine("[SHOW ACTIVITY ICON]=" & CheckBox26.Checked)
        mSB.AppendLine("[DISPLAY ACTIVITY COLOR]=" & ComboBox22.Text)
        mSB.AppendLine("[SELECTED ICON FILE NAME]=" & SelectedIcon)
        mSB.AppendLine("[CUSTOM CAPTION]=" & TextBox17.Text)
        mSB.AppendLine("[SCANNER TYPE]=" & ComboBox11.Text)
        mSB.AppendLine("[COMM PORT]=" & ComboBox12.Text)
        mSB.AppendLine("[BAUD RATE]=" & ComboBox13.Text)
        mSB.AppendLine("[SOURCE CLIENT DEVICE ID]=" & WaveInIDSC)
        mSB.AppendLine("[SOURCE CLIENT CHANNELS]=" & ChannelsSC)
        mSB.AppendLine("[SOURCE CLIENT SAMPLESPERSEC]=" & SampleRateSC)
        mSB.AppendLine("[SOURCE CLIENT MP3 BITRATE]=" & mp3BitRateSC)
        mSB.AppendLine("[SOURCE CLIENT MP3 RESAMPLE]=" & mp3ResampleSC)
        mSB.AppendLine("[SOURCE CLIENT LEFT LINE LEVEL]=" & LeftLineInLevelSC)
        mSB.AppendLine("[SOURCE CLIENT RIGHT LINE LEVEL]=" & RightLineInLevelSC)
        mSB.AppendLine("[WEB SERVER DEVICE ID]=" & WaveInIDWS)
        mSB.AppendLine("[WEB SERVER CHANNELS]=" & ChannelsWS)
        mSB.AppendLine("[WEB SERVER SAMPLESPERSEC]=" & SampleRateWS)
        mSB.AppendLine("[WEB SERVER MP3 BITRATE]=" & mp3BitRateWS)
        mSB.AppendLine("[WEB SERVER MP3 RESAMPLE]=" & mp3ResampleWS)
        mSB.AppendLine("[WEB SERVER LEFT LINE LEVEL]=" & LeftLineInLevelWS)
        mSB.AppendLine("[WEB SERVER RIGHT LINE LEVEL]=" & RightLineInLevelWS)
        mSB.AppendLine("[SOURCE CLIENT SERVER TYPE]=" & ComboBox1.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER NAME]=" & TextBox1.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER PORT]=" & TextBox2.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER MOUNT]=" & TextBox3.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER PASSWORD]=" & c2(TextBox4.Text, a18, a19))
        mSB.AppendLine("[SOURCE CLIENT STREAM NAME]=" & TextBox5.Text)
        mSB.AppendLine("[SOURCE CLIENT DESC]=" & TextBox6.Text)
        mSB.AppendLine("[SOURCE CLIENT GENRE]=" & ComboBox2.Text)
        mSB.AppendLine("[SOURCE CLIENT HOMEPAGE]=" & TextBox7.Text)
        mSB.AppendLine("[SOURCE CLIENT AUTOSTART]=" & CheckBox1.Checked)
        mSB.AppendLine("[SOURCE CLIENT METADATAINBAND]=" & MetadataInband)
        mSB.AppendLine("[SOURCE CLIENT FEEDID]=" & Label22.Text)
        mSB.AppendLine("[SOURCE CLIENT PEAK LISTENERS]=" & PeakListenersSC)
        mSB.AppendLine("[RR REMEMBER ME]=" & RRRememberme)
        mSB.AppendLine("[RR USER NAME]=" & c2(RRUsername, a18, a19))
        mSB.AppendLine("[RR PASSWORD]=" & c2(RRPassword, a18, a19))
        mSB.AppendLine("[WEB SERVER SERVERPORT]=" & TextBox8.Text)
        mSB.AppendLine("[WEB SERVER MAXCONN]=" & TextBox10.Text)
        mSB.AppendLine("[WEB SERVER WEBPAGE TITLE]=" & TextBox9.Text)
        mSB.AppendLine("[WEB SERVER STREAM DESCRIPTION]=" & TextBox11.Text)
        mSB.AppendLine("[WEB SERVER HOMEPAGE]=" & TextBox12.Text)
        mSB.AppendLine("[WEB SERVER COMMENTS]=" & TextBox13.Text)
        mSB.AppendLine("[WEB SERVER STREAM NAME]=" & TextBox22.Text)
        mSB.AppendLine("[WEB SERVER SERVE FOLDER]=" & Label151.Text)
        ' If none of the three radio buttons is checked, no SERVE AUDIO line is written at all.
        ' The stored codes 1, 2 and 3 follow RadioButton20, 21 and 22 in that order.
        If RadioButton20.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE AUDIO]=" & 1)
        ElseIf RadioButton21.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE AUDIO]=" & 2)
        ElseIf RadioButton22.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE AUDIO]=" & 3)
        End If
        ' Same scheme for SERVE FOLDERS: codes 1 to 3 map to RadioButton23 to 25, and the line is
        ' left out when none is checked.
        If RadioButton23.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE FOLDERS]=" & 1)
        ElseIf RadioButton24.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE FOLDERS]=" & 2)
        ElseIf RadioButton25.Checked Then
            mSB.AppendLine("[WEB SERVER SERVE FOLDERS]=" & 3)
        End If
        mSB.AppendLine("[WEB SERVER PASSWORD PROTECT AUDIO]=" & c2(TextBox24.Text, a18, a19))
        mSB.AppendLine("[WEB SERVER SERVERPASSWORD]=" & c2(TextBox23.Text, a18, a19))
        mSB.AppendLine("[WEB SERVER ADMINPASSWORD]=" & c2(TextBox25.Text, a18, a19))
        mSB.AppendLine("[WEB SERVER UPDATE INTERVAL]=" & ComboBox15.Text)
        mSB.AppendLine("[WEB SERVER PEAK LISTENERS]=" & PeakListenersWS)
        mSB.AppendLine("[METADATA SOURCE]=" & MetaDataSource)
        mSB.AppendLine("[METADATA PROCESSID]=" & MetaDataProcessId)
        mSB.AppendLine("[METADATA FILE NAME]=" & MetaDataFile)
        ' A format that is empty or only whitespace is stored as the literal word BLANK instead of
        ' an empty value.
        If MetadataCustomFormat.Trim = String.Empty Then
            mSB.AppendLine("[METADATA CUSTOM FORMAT]=" & "BLANK")
        Else
            mSB.AppendLine("[METADATA CUSTOM FORMAT]=" & MetadataCustomFormat)
        End If
        mSB.AppendLine("[METADATA SHOW SCANNING TAG]=" & MetaDataShowScanningTag)
        mSB.AppendLine("[METADATA SCANNING TAG]=" & MetaDataScanningTag)
        mSB.AppendLine("[LEFT SPEAKER OUT]=" & LeftSpeakerOut)
        mSB.AppendLine("[RIGHT SPEAKER OUT]=" & RightSpeakerOut)
        mSB.AppendLine("[AUDIO TEST SERVICE]=" & AudioTestService)
        mSB.AppendLine("[AUDIO TEST TONE TYPE]=" & TestToneType)
        mSB.AppendLine("[AUDIO TEST TONE LEVEL]=" & TestToneLevel)
        mSB.AppendLine("[AUDIO TEST TONE FREQUENCY]=" & TestToneFrequency)
        mSB.AppendLine("[AUDIO MONITOR SOURCE]=" & MonitorSource)
        mSB.AppendLine("[AUDIO MONITOR LONG LEVELS]=" & MonitorLongLevel)
        mSB.AppendLine("[AUDIO MONITOR HOT LEVELS]=" & MonitorHotlevel)
        mSB.AppendLine("[AUDIO MONITOR CLIPPING]=" & MonitorClipping)
        mSB.AppendLine("[AUDIO MONITOR TIME]=" & MonitorTime)
        mSB.AppendLine("[AUDIO MONITOR EMAIL NOTIFICATION]=" & c2(EmailAddressNotification, a18, a19))
        mSB.AppendLine("[AUDIO METER MODE]=" & LevelMeters)
        mSB.AppendLine("[AUDIO INDICATOR TEXT MODE]=" & LevelIndicators)
        mSB.AppendLine("[AUDIO LOOPBACK]=" & CheckBox16.Checked)
        mSB.AppendLine("[AUDIO CAPTURE TONE]=" & CheckBox17.Checked)
        mSB.AppendLine("[PLAYBACK LEVEL MOVE TOGETHER]=" & CheckBox19.Checked)
        mSB.AppendLine("[AUDIO SCOPE MODE]=" & ScopeMode)
        ' Color.ToString yields text such as "Color [Red]". Stripping "Color [" and "]" leaves
        ' "Red", or "A=255, R=10, G=20, B=30" for a color with no name.
        mSB.AppendLine("[AUDIO SCOPE COLOR]=" & AudioScopeColor.ToString.Replace("Color [", String.Empty).Replace("]", String.Empty))
        mSB.AppendLine("[SCALE AMPLITUDE]=" & CheckBox3.Checked)
        mSB.AppendLine("[AUDIO SCOPE SHOW RED PEAK]=" & CheckBox4.Checked)
        ' Each filter gets its own line under the same key, so the key repeats. An empty list
        ' writes no NOTCH FILTERS line.
        For Each S As String In FiltersList
            mSB.AppendLine("[NOTCH FILTERS]=" & S)
        Next
        FileWrite(AppPath() & "RadioFeed.cfg", mSB.ToString(), False)
    End Sub

    ''' <summary>
    ''' Fixed-length read. The key only matches when a carriage return comes directly before it, so
    ''' a key on the very first line is not found. TheLoc is the position of that CR, so Start must
    ''' count the CR plus the key's characters. Example: in "x" &amp; vbCr &amp; "[A]=5", TheLoc is
    ''' 2; with Key "[A]=" and Start 5, LocStart is 7 and Mid returns "5" for Length 1. A missing
    ''' key returns an empty string.
    ''' </summary>
    Private Function GetData(ByVal Str1 As String, ByVal Key As String, ByVal Start As Integer, ByVal Length As Integer) As String
        Dim TheLoc As Integer
        Dim LocStart As Integer
        Dim TempStr As String
        TheLoc = InStr(Str1, vbCr & Key, CompareMethod.Text)
        If TheLoc > 0 Then
            LocStart = TheLoc + Start
            TempStr = Mid(Str1, LocStart, Length)
        Else
            TempStr = String.Empty
        End If
        Return TempStr
    End Function

    ''' <summary>
    ''' Rest-of-line read that returns text from TheLoc + Start up to, but not including, the next
    ''' CR. Unlike the other overload, it also accepts the key at position 1. There TheLoc stays 0
    ''' and takes the place of the absent CR, so the same Start works. For "[A]=5" &amp; vbCr with
    ''' Start 5, EndLoca is 6, the length is 6 - 0 - 5 = 1, and the result is "5".
    ''' </summary>
    Private Function GetData(ByVal Str1 As String, ByVal Key As String, ByVal Start As Integer) As String
        Dim TheLoc As Integer
        Dim EndLoca As Integer
        Dim LocStart As Integer
        Dim TempStr As String
        TheLoc = InStr(Str1, vbCr & Key, CompareMethod.Text)
        ' When the key is absent, TheLoc is 0 and this searches from the start, but the condition
        ' below then rejects the match unless the key begins the string.
        EndLoca = InStr(TheLoc + 1, Str1, vbCr, CompareMethod.Text)
        ' A line with no CR after it leaves EndLoca at 0, which makes the length negative, so the
        ' final line must end with a CR to be read. An empty value also yields an empty string.
        If (TheLoc > 0 OrElse InStr(Str1, Key, CompareMethod.Text) = 1) AndAlso EndLoca - TheLoc - Start > 0 Then
            LocStart = TheLoc + Start
            TempStr = Mid(Str1, LocStart, EndLoca - TheLoc - Start)
        Else
            TempStr = String.Empty
        End If
        Return TempStr
    End Function

    ''' <summary>
    ''' Accepts only an eight-character string with no dot that passes IsNumericStr, and places the
    ''' decimal point after the fourth character. For example, "01234567" becomes "0123.4567", Val
    ''' gives 123.4567, and the result is "123.4567". Every other input returns "0.0000".
    ''' </summary>
    Private Function FormatFreq(ByVal Data As String) As String
        Dim TempStr As String = String.Empty
        If IsNumericStr(Data) Then
            If Not Data.Contains(".") Then
                If Data.Length = 8 Then
                    TempStr = Data.Insert(4, ".")
                    TempStr = Format(Val(TempStr), "0.0000")
                Else
                    TempStr = "0.0000"
                End If
            Else
                TempStr = "0.0000"
            End If
        Else
            TempStr = "0.0000"
        End If
        Return TempStr
    End Function

    ''' <summary>
    ''' Rounds the value to four decimals, and when the point sits past position 5 (five or more
    ''' whole digits), keeps only the last four whole digits. Example: 12345.6789 formats as
    ''' "12345.6789", LB is 6, and Mid starts at 2 and returns "2345.6789". The length LB + 5
    ''' overshoots, but Mid stops at the end of the string. Text that Val cannot read becomes 0 and
    ''' returns "0.0000".
    ''' </summary>
    Private Function FormatFreq1(ByVal Data As String) As String
        Dim TempStr As String
        Dim LB As Integer
        TempStr = Format(Val(Data), "0.0000")
        LB = InStr(TempStr, ".", CompareMethod.Text)
        If LB > 5 Then
            TempStr = Mid(TempStr, LB - 4, LB + 5)
        End If
        Return TempStr
    End Function

    ''' <summary>
    ''' Counts overlapping matches by testing a Search-length slice at every position, so "aaa" with
    ''' "aa" gives 2. Under Option Compare Text the match ignores case, so "AbA" with "a" gives 2.
    ''' An empty Search matches at every position and returns Data.Length. A Nothing argument
    ''' throws, and the catch returns 0.
    ''' </summary>
    Private Function CountChar(ByVal Data As String, ByVal Search As String) As Integer
        Dim Count As Integer
        Try

            Dim I As Integer
            Dim TempStr As String

            Count = 0
            For I = 1 To Data.Length
                TempStr = Mid(Data, I, Search.Length)
                If TempStr = Search Then
                    Count += 1
                End If
            Next

            Return Count

        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
