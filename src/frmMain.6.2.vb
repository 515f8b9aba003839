' Parses the status text that each supported scanner model sends back and fills the shared
' Main.ScannerData1 record with activity, frequency, talkgroup, tone, names and UID, then updates
' the form from it. ProcessRXData resets the record and picks a model-specific parser by
' Main._RadioType once the frame passes a length and marker check. It then drives the activity
' light, caption, icon, raw-text box and broadcast-lockout indicators from the filled record. Some
' parsers keep Static locals so values carry across frames, and ProcessRXData leaves a non-Nothing
' UID untouched so ProcessRXData_Uniden_B can hold it while the same channel stays active. Option
' Compare Text makes every = and <> string comparison here case-insensitive, but the .NET
' Contains, StartsWith, EndsWith and Replace calls still compare case-sensitively.
Option Compare Text

Imports System.Text
Imports System.Runtime.InteropServices
Imports System.IO.Ports

Imports System.Xml.XPath
Imports System.Xml.Serialization

Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Management

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " ProcessRXData - Process Scanner Data "

    ''' <summary>
    ''' Entry point for one received frame. Fields are cleared before dispatch, so a frame that
    ''' fails its model's checks leaves the record empty and inactive. The display code after the
    ''' Select Case still runs for every frame.
    ''' </summary>
    Private Sub ProcessRXData(ByVal Data As String)

        Main.ScannerData1.Activity = False
        Main.ScannerData1.Frequency = String.Empty
        Main.ScannerData1.Tone = String.Empty
        Main.ScannerData1.TalkGroup = String.Empty

        Main.ScannerData1.SystemName = String.Empty
        Main.ScannerData1.GroupName = String.Empty
        Main.ScannerData1.ChannelName = String.Empty
        ' UID is only changed from Nothing to empty here, not cleared, so it survives between
        ' frames. ProcessRXData_Uniden_B decides when to drop it, and ProcessRXData_GRE_A clears
        ' it itself.
        If Main.ScannerData1.UID Is Nothing Then Main.ScannerData1.UID = String.Empty

        Select Case Main._RadioType
            Case Main.RadioType.BC780XLT
                ' Frames below the model's length or lacking its marker text skip parsing but are
                ' still shown in TextBox20.
                If Data.Length > 380 Then
                    If Data.Contains("LINE2 [") Then
                        Call FlashDataLight()

                        ' Tildes become spaces before parsing, so both the parsed fields and the
                        ' displayed text carry spaces instead.
                        Data = Data.Replace("~", " ")

                        Call ProcessRXData_Uniden_A1(Data)
                    End If
                End If

            Case Main.RadioType.BC250D, Main.RadioType.BC296D, Main.RadioType.BC785D, Main.RadioType.BC796D
                If Data.Length > 180 Then
                    If Data.Contains("LCD4 [") Then
                        Call FlashDataLight()

                        Data = Data.Replace("~", " ")

                        Call ProcessRXData_Uniden_A2(Data)
                    End If
                End If

            Case Main.RadioType.BCT15, Main.RadioType.BCT15X, Main.RadioType.BR330T, Main.RadioType.BC346XT, Main.RadioType.BC346XTC, Main.RadioType.BCD396T, Main.RadioType.BCD396XT, Main.RadioType.BCD996T, Main.RadioType.BCD996XT
                If Data.Length > 100 Then
                    ' Both the STS, and GLG, replies must be present because
                    ' ProcessRXData_Uniden_B reads the ID fallback and UID from STS and the main
                    ' fields from GLG.
                    If Data.Contains("STS,") AndAlso Data.Contains("GLG,") Then
                        Call FlashDataLight()

                        Call ProcessRXData_Uniden_B(Data)
                    End If
                End If

            Case Main.RadioType.PRO106, Main.RadioType.PRO197, Main.RadioType.PSR500, Main.RadioType.PSR600
                ' GRE frames are accepted only at exactly 70 characters, starting with character
                ' code 2 and then code 76 ('L'). Any other length or prefix is skipped.
                If Data.Length = 70 Then
                    If Asc(Data.Chars(0)) = 2 AndAlso Asc(Data.Chars(1)) = 76 Then
                        Call FlashDataLight()

                        ' Dropping the two header characters leaves a 68-character body whose
                        ' offsets ProcessRXData_GRE_A indexes directly, for example the status
                        ' character at index 64.
                        Data = Data.Substring(2, Data.Length - 2)

                        Call ProcessRXData_GRE_A(Data)

                        ' After parsing, the last four characters are cut and a carriage return is
                        ' inserted after every 16 characters for display. Each insert shifts later
                        ' text by one, hence 16, 33, 50 and 67. For example, 64 characters become
                        ' four 16-character lines, 68 characters in all.
                        Data = Data.Substring(0, Data.Length - 4)

                        Data = Data.Insert(16, vbCr)
                        Data = Data.Insert(33, vbCr)
                        Data = Data.Insert(50, vbCr)
                        Data = Data.Insert(67, vbCr)
                    End If

                End If

            Case Main.RadioType.PRO18, Main.RadioType.PRO107
                If Data.Length = 70 Then
                    If Asc(Data.Chars(0)) = 2 AndAlso Asc(Data.Chars(1)) = 76 Then
                        Call FlashDataLight()

                        Data = Data.Substring(2, Data.Length - 2)

                        Call ProcessRXData_GRE_B(Data)

                        Data = Data.Substring(0, Data.Length - 4)

                        Data = Data.Insert(16, vbCr)
                        Data = Data.Insert(33, vbCr)
                        Data = Data.Insert(50, vbCr)
                        Data = Data.Insert(67, vbCr)
                    End If
                End If

            Case Main.RadioType.HomePatrol
                If Data.Length > 10 Then
                    ' HomePatrol frames are recognised by the tab-separated RMT STATUS text, with
                    ' only a small minimum length.
                    If Data.Contains("RMT" & vbTab & "STATUS") Then
                        Call FlashDataLight()

                        Call ProcessRXData_Uniden_HomePatrol(Data)
                    End If
                End If

            Case Main.RadioType.BCD436HP, Main.RadioType.BCD536HP
                If Data.Length > 180 Then
                    If Data.Contains("STS,") AndAlso Data.Contains("GLG,") Then
                        Call FlashDataLight()

                        Call ProcessRXData_Uniden_X36HP(Data)
                    End If
                End If

            Case Main.RadioType.PSR310, Main.RadioType.PSR410
                If Data.Length = 86 Then
                    If Asc(Data.Chars(0)) = 2 AndAlso Asc(Data.Chars(1)) = 76 Then
                        Call FlashDataLight()

                        Data = Data.Substring(2, Data.Length - 2)

                        Call ProcessRXData_GRE_C(Data)

                        Data = Data.Substring(0, Data.Length - 4)

                        ' An 86-character frame leaves 80 characters here, so the four inserts
                        ' break only the first four 16-character lines. The last 16 characters
                        ' follow the fourth carriage return without a break of their own.
                        Data = Data.Insert(16, vbCr)
                        Data = Data.Insert(33, vbCr)
                        Data = Data.Insert(50, vbCr)
                        Data = Data.Insert(67, vbCr)
                    End If

                End If

            Case Main.RadioType.BCT8, Main.RadioType.BC898T, Main.RadioType.PRO2052
                If Data.Length > 14 Then
                    ' These models are accepted on an OK or NG reply terminated by a carriage
                    ' return.
                    If Data.Contains("OK" & vbCr) OrElse Data.Contains("NG" & vbCr) Then
                        Call FlashDataLight()

                        Call ProcessRXData_Uniden_A3(Data)
                    End If
                End If
        End Select

        ' Set only after the parser and any activity filter have run, so the light shows the final
        ' Activity value.
        Light2.Illuminate = Main.ScannerData1.Activity

        Call DisplayCustomCaption()
        Call ChangeIconActivity()

        ' CR-only line ends are widened to CRLF so the text box breaks lines. GRE frames get their
        ' CRs from the inserts above.
        Data = Data.Replace(vbCr, vbCrLf)

        ' Code page 28591 (ISO-8859-1) maps characters up to 255 one-to-one onto bytes, so any
        ' byte above 126 is replaced by a space. Control characters below 32 are left as they are.
        Dim RXDataByteAry() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(Data)

        For XX As Integer = 0 To RXDataByteAry.Length - 1
            If RXDataByteAry(XX) > 126 Then RXDataByteAry(XX) = 32
        Next

        Data = System.Text.Encoding.GetEncoding(28591).GetString(RXDataByteAry)

        TextBox20.Text = Data

        '--- Display Broadcast List Lockout ---

        Main.BroadcastLockout = False

        ' Lockout matching compares the scanner's current frequency or talkgroup with each list
        ' entry. Values with a decimal point are normalized to four decimals on both sides, so
        ' 154.43 and 0154.4300 both become 154.4300 and differing padding still matches.
        Dim ScannerFreqTGID As String = GetFreqTGID()

        If ScannerFreqTGID.Contains(".") Then ScannerFreqTGID = Format(Val(ScannerFreqTGID), "###0.0000")

        If ScannerFreqTGID.Trim <> String.Empty Then
            ' The first matching entry wins. A frequency match shows the normalized value in
            ' Label128 and the raw GetFreqTGID text in Label129. Otherwise, when a channel name
            ' exists, an entry equal to that name also sets the lockout.
            For Each Temp As String In Main.BroadcastLockoutList
                If Temp.Trim <> String.Empty Then
                    If Temp.Contains(".") Then Temp = Format(Val(Temp), "###0.0000")

                    If ScannerFreqTGID.Trim <> String.Empty Then
                        If Temp = ScannerFreqTGID Then
                            Main.BroadcastLockout = True
                            Label128.Text = ScannerFreqTGID
                            Label129.Text = GetFreqTGID()
                            Exit For

                        ElseIf Main.ScannerData1.ChannelName.Trim <> String.Empty Then
                            If Temp = Main.ScannerData1.ChannelName.Trim Then
                                Main.BroadcastLockout = True
                                Label128.Text = Main.ScannerData1.ChannelName
                                Label129.Text = Main.ScannerData1.ChannelName
                                Exit For
                            End If
                        End If
                    End If
                End If
            Next
        End If

        ' BroadcastLockout is reset before the search, so both lights and both labels are hidden
        ' whenever this frame finds no match.
        Light3.Illuminate = Main.BroadcastLockout
        Light4.Illuminate = Main.BroadcastLockout

        Label128.Visible = Main.BroadcastLockout
        Label129.Visible = Main.BroadcastLockout
    End Sub

#End Region

#Region " ProcessRXData_Uniden_A1 - Process BC780XT Scanner Data "

    ''' <summary>
    ''' Parses a BC780XLT frame, with trunk mode deciding the source. With trunking off, activity
    ''' comes only from the + marker. With it on, talkgroup and frequency come from the ID S field,
    ''' and activity follows a non-empty talkgroup.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A1(ByVal InData As String)
        Dim TempString As String
        Dim TempAry() As String

        If GetTrunkMode(GetData(InData, "MD", 3, 2)) = False Then
            'TRUNK TRACKING OFF

            If GetData(InData, "+", 1, 1) = "+" Then
                Main.ScannerData1.Activity = True
            End If

        Else
            'TRUNK TRACKING ON

            TempString = String.Empty

            ' The ID S field is read only when GetData returns nothing for ID E. Otherwise
            ' TempString stays empty and the trunk fields are left blank.
            If GetData(InData, "ID E ", 6) = String.Empty Then
                TempString = GetData(InData, "ID S ", 6)
            End If

            ' The field must exceed 14 characters, with characters 8 through 15 numeric. Its first
            ' 15 characters split at the space into talkgroup and frequency digits. For example,
            ' 001234 01544300 gives talkgroup 001234 and, after a dot goes in after the fourth
            ' digit and leading zeros are dropped, frequency 154.4300.
            If TempString.Length > 14 Then

                If General.IsNumericStr(Mid(TempString, 8, 8)) Then

                    If TempString.Contains(" ") Then
                        TempAry = Mid(TempString, 1, 15).Split(" ")

                        ' An LT value in the TB field reformats the talkgroup through
                        ' FormatTGID_LTR before it is stored.
                        If GetData(InData, "TB", 6, 2) = "LT" Then TempAry(0) = FormatTGID_LTR(TempAry(0))

                        Main.ScannerData1.TalkGroup = TempAry(0).Trim

                        If TempAry(1).Length > 3 Then
                            TempAry(1) = TempAry(1).Insert(4, ".").TrimStart("0"c)
                            Main.ScannerData1.Frequency = TempAry(1).Trim
                        End If
                    End If

                End If
            End If

            If Main.ScannerData1.TalkGroup <> String.Empty Then
                Main.ScannerData1.Activity = True
            End If
        End If

        ' Fallback when trunk parsing found no frequency. The S field must be F plus eight
        ' characters, so F01544300 becomes 154.4300 by the same dot insertion and zero trimming.
        If Main.ScannerData1.Frequency = String.Empty Then
            TempString = String.Empty
            TempString = GetData(InData, "S", 6)

            If TempString.StartsWith("F") AndAlso TempString.Length = 9 Then
                TempString = Mid(TempString, 2, 8).Insert(4, ".").TrimStart("0"c)
                Main.ScannerData1.Frequency = TempString.Trim
            End If
        End If

        ' System and channel names are 16-character fields following the LINE2 and LINE1 markers.
        Main.ScannerData1.SystemName = GetData(InData, "LINE2 [", 8, 16).Trim
        Main.ScannerData1.ChannelName = GetData(InData, "LINE1 [", 8, 16).Trim

        TempString = GetData(InData, "CD", 1, 5)

        ' A field starting CDOT is skipped, leaving Tone empty. Other CD codes go through
        ' ImportValidationToneConversion_A. A result with a decimal point is stored with a C
        ' prefix, one without gets a D prefix, and Off or Search is stored as is.
        If Mid(TempString, 1, 5) <> "CDOT " Then
            If Mid(TempString, 1, 2) = "CD" Then
                TempString = ImportValidationToneConversion_A(TempString.Replace("CD", "")).Replace("OFF", "")

                If TempString <> "Off" AndAlso TempString <> "Search" Then
                    If TempString.Contains(".") Then
                        Main.ScannerData1.Tone = "C " & TempString
                    Else
                        Main.ScannerData1.Tone = "D " & TempString
                    End If
                Else
                    Main.ScannerData1.Tone = TempString.Trim
                End If
            End If
        End If

        ' Runs last, so the filter can cancel activity set by either trunk branch when the
        ' combined system and channel name matches it.
        If ActivityDetFilter_A(Main.ScannerData1.SystemName & Main.ScannerData1.ChannelName) Then
            Main.ScannerData1.Activity = False
        End If
    End Sub

#End Region

#Region " ProcessRXData_Uniden_A2 - Process BC250D, BC296D, BC785D, BC796D Scanner Data "

    ''' <summary>
    ''' Same flow as ProcessRXData_Uniden_A1, except for where the names and tone are read. LCD4
    ''' gives the system name and LCD3 the channel name, and the tone is read through GetData with
    ''' offset -5 from the LCD1 marker.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A2(ByVal InData As String)
        Dim TempString As String
        Dim TempAry() As String

        If GetTrunkMode(GetData(InData, "MD", 3, 2)) = False Then
            'TRUNK TRACKING OFF

            If GetData(InData, "+", 1, 1) = "+" Then
                Main.ScannerData1.Activity = True
            End If

        Else
            'TRUNK TRACKING ON

            TempString = String.Empty

            If GetData(InData, "ID E ", 6) = String.Empty Then
                TempString = GetData(InData, "ID S ", 6)
            End If

            If TempString.Length > 14 Then

                If General.IsNumericStr(Mid(TempString, 8, 8)) Then

                    If TempString.Contains(" ") Then
                        TempAry = Mid(TempString, 1, 15).Split(" ")

                        If GetData(InData, "TB", 6, 2) = "LT" Then TempAry(0) = FormatTGID_LTR(TempAry(0))

                        Main.ScannerData1.TalkGroup = TempAry(0).Trim

                        If TempAry(1).Length > 3 Then
                            TempAry(1) = TempAry(1).Insert(4, ".").TrimStart("0"c)
                            Main.ScannerData1.Frequency = TempAry(1).Trim
                        End If
                    End If

                End If
            End If

            If Main.ScannerData1.TalkGroup <> String.Empty Then
                Main.ScannerData1.Activity = True
            End If
        End If

        If Main.ScannerData1.Frequency = String.Empty Then
            TempString = String.Empty
            TempString = GetData(InData, "S", 6)

            If TempString.StartsWith("F") AndAlso TempString.Length = 9 Then
                TempString = Mid(TempString, 2, 8).Insert(4, ".").TrimStart("0"c)
                Main.ScannerData1.Frequency = TempString.Trim
            End If
        End If

        Main.ScannerData1.SystemName = GetData(InData, "LCD4 [", 7, 16).Trim
        Main.ScannerData1.ChannelName = GetData(InData, "LCD3 [", 7, 16).Trim

        TempString = GetData(InData, "LCD1 [", -5, 5)

        ' Unlike the BC780XLT parser there is no CDOT check here, so any field starting CD is
        ' converted.
        If Mid(TempString, 1, 2) = "CD" Then
            TempString = ImportValidationToneConversion_A(TempString.Replace("CD", "")).Replace("OFF", "")

            If TempString <> "Off" AndAlso TempString <> "Search" Then
                If TempString.Contains(".") Then
                    Main.ScannerData1.Tone = "C " & TempString
                Else
                    Main.ScannerData1.Tone = "D " & TempString
                End If
            Else
                Main.ScannerData1.Tone = TempString.Trim
            End If
        End If

        If ActivityDetFilter_A(Main.ScannerData1.SystemName & Main.ScannerData1.ChannelName) Then
            Main.ScannerData1.Activity = False
        End If
    End Sub

#End Region

#Region " ProcessRXData_Uniden_A3 - Process BCT8, BC898T, PRO-2052 Scanner Data "

    ''' <summary>
    ''' Parses BCT8, BC898T and PRO-2052 frames. It then looks the resulting frequency or talkgroup
    ''' up in Main.ChannelLookupList to fill ChannelName, which these frames do not supply.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A3(ByVal InData As String)
        Dim TempString As String
        Dim TempAry() As String
        Dim XX As Integer

        If GetTrunkMode(GetData(InData, "MD", 3, 2)) = False Then
            'TRUNK TRACKING OFF

            If GetData(InData, "+", 1, 1) = "+" Then

                TempString = String.Empty
                TempString = GetData(InData, "W", 6)

                ' With trunking off, activity is set only when the + marker is present and the W
                ' field yields a frequency, so F01544300 gives 154.4300. Any length over 4 is
                ' accepted, and Mid takes at most eight characters.
                If TempString.StartsWith("F") AndAlso TempString.Length > 4 Then
                    TempString = Mid(TempString, 2, 8).Insert(4, ".").TrimStart("0"c)
                    Main.ScannerData1.Frequency = TempString.Trim
                    Main.ScannerData1.Activity = True
                End If
            End If

        Else
            'TRUNK TRACKING ON

            TempString = String.Empty

            If GetData(InData, "ID E ", 6) = String.Empty Then
                TempString = GetData(InData, "ID S ", 6)
            End If

            If TempString.Length > 14 Then

                If General.IsNumericStr(Mid(TempString, 8, 8)) Then

                    If TempString.Contains(" ") Then
                        TempAry = Mid(TempString, 1, 15).Split(" ")

                        If GetData(InData, "TB", 6, 2) = "LT" Then TempAry(0) = FormatTGID_LTR(TempAry(0))

                        Main.ScannerData1.TalkGroup = TempAry(0).Trim

                        If TempAry(1).Length > 3 Then
                            TempAry(1) = TempAry(1).Insert(4, ".").TrimStart("0"c)
                            Main.ScannerData1.Frequency = TempAry(1).Trim
                        End If

                        ' Here activity requires a parsed talkgroup inside the ID S branch, so a
                        ' frame without a usable ID field stays inactive.
                        If Main.ScannerData1.TalkGroup <> String.Empty Then
                            Main.ScannerData1.Activity = True
                        End If
                    End If

                End If
            End If
        End If

        ' Normalizes the value for comparison. Leading spaces and zeros are removed, and for
        ' decimal values trailing zeros too, so 0154.4300 becomes 154.43. Whole-number talkgroups
        ' keep their trailing zeros, so 1200 stays 1200. List entries get the same treatment
        ' below.
        Dim ScannerFreqTGID As String = GetFreqTGID()
        ScannerFreqTGID = ScannerFreqTGID.TrimStart(" "c, "0"c)
        If ScannerFreqTGID.Contains(".") Then ScannerFreqTGID = ScannerFreqTGID.TrimEnd(" "c, "0"c)
        ScannerFreqTGID = ScannerFreqTGID.TrimEnd()


        If ScannerFreqTGID <> String.Empty Then
            Dim SearchResultFreq As String = String.Empty

            ' The first character of the TB field is compared with the bank letter of list entries
            ' that carry a BANK suffix.
            Dim SearchResultTG As String = Mid(GetData(InData, "TB", 4), 1, 1)

            For Each Temp_Loopitem As String In Main.ChannelLookupList

                ' Entries are read as a key, the first space, then a channel name, optionally
                ' ending in BANK=1 through BANK=10. These map to the letters A through J and are
                ' removed before the name is taken. For example, 0154.4300 Fire Dispatch BANK=2
                ' yields bank B, key 154.43 and name Fire Dispatch.
                XX = InStr(Temp_Loopitem, " ", CompareMethod.Text)

                If XX > -1 Then
                    Dim ReturnBankString As String = String.Empty

                    ' An entry ending in BANK=10 does not end with BANK=1, so testing BANK=1 first
                    ' still leaves such entries to their own branch.
                    If Temp_Loopitem.EndsWith("BANK=1") Then
                        ReturnBankString = "A"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=1", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=2") Then
                        ReturnBankString = "B"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=2", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=3") Then
                        ReturnBankString = "C"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=3", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=4") Then
                        ReturnBankString = "D"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=4", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=5") Then
                        ReturnBankString = "E"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=5", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=6") Then
                        ReturnBankString = "F"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=6", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=7") Then
                        ReturnBankString = "G"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=7", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=8") Then
                        ReturnBankString = "H"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=8", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=9") Then
                        ReturnBankString = "I"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=9", String.Empty)
                    ElseIf Temp_Loopitem.EndsWith("BANK=10") Then
                        ReturnBankString = "J"
                        Temp_Loopitem = Temp_Loopitem.Replace("BANK=10", String.Empty)
                    End If

                    SearchResultFreq = Mid(Temp_Loopitem, 1, XX)
                    SearchResultFreq = SearchResultFreq.TrimStart(" "c, "0"c)
                    If SearchResultFreq.Contains(".") Then SearchResultFreq = SearchResultFreq.TrimEnd(" "c, "0"c)
                    SearchResultFreq = SearchResultFreq.TrimEnd()

                    ' An entry without a bank suffix matches in any bank; with one, the TB letter
                    ' must agree. The first entry whose key equals the scanner value supplies the
                    ' channel name.
                    If ReturnBankString = String.Empty OrElse SearchResultTG = ReturnBankString Then
                        If SearchResultFreq = ScannerFreqTGID Then
                            Main.ScannerData1.ChannelName = Mid(Temp_Loopitem, XX + 1).Trim
                            Exit For
                        End If

                    End If
                End If
            Next

        End If

    End Sub

#End Region

#Region " ProcessRXData_Uniden_B - Process BCT15X, BC346XT, BCD396XT, BCD996XT (Newer Units) Scanner Data "

    ''' <summary>
    ''' Parses newer Uniden models from the GLG reply, using the STS reply for a talkgroup fallback
    ''' and a UID. The Static LastFeqTgID keeps the previous frame's frequency or talkgroup, so the
    ''' UID can be held while the same one stays active.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_B(ByVal InData As String)
        Static LastFeqTgID As String

        Dim TempString As String = GetData(InData, "STS,", 5)

        Dim TempAry() As String = TempString.Split(",")

        Dim TempStringA As String
        Dim TempStringB As String
        Dim XX As Integer

        Dim STSID As String = String.Empty

        ' The first STS item starting ID: whose value does not begin with a dash becomes the
        ' fallback talkgroup.
        For Each TempStringA In TempAry
            If TempStringA.StartsWith("ID:") Then
                If TempStringA.StartsWith("ID:-") = False Then
                    STSID = TempStringA.Replace("ID:", String.Empty).Trim
                    Exit For
                End If

            End If
        Next

        TempAry = GetData(InData, "GLG,", 5).Split(",")

        If TempAry IsNot Nothing Then
            ' At least eight comma fields are needed. Field 0 is the frequency or talkgroup, 3 the
            ' tone code, 4 to 6 the system, group and channel names, and 7 equal to 1 marks
            ' activity. Field 11 is read only when present.
            If TempAry.Length > 7 Then
                If TempAry(7) = "1" Then
                    Main.ScannerData1.Activity = True
                End If


                TempAry(0) = TempAry(0).Replace("ID:", String.Empty).Trim

                ' Field 0 with a dot goes through FormatFreq1, and an eight-character value
                ' without a dash goes through FormatFreq. Anything else is treated as a talkgroup,
                ' with STSID used when it is empty.
                If TempAry(0).Contains(".") Then
                    Main.ScannerData1.Frequency = FormatFreq1(TempAry(0)).Trim
                Else
                    If TempAry(0).Length = 8 AndAlso TempAry(0).Contains("-") = False Then
                        Main.ScannerData1.Frequency = FormatFreq(TempAry(0)).Trim
                    Else
                        If TempAry(0) = String.Empty Then
                            If STSID <> String.Empty Then TempAry(0) = STSID
                        End If
                        Main.ScannerData1.TalkGroup = TempAry(0).Trim
                    End If
                End If

                Main.ScannerData1.SystemName = TempAry(4).Trim
                Main.ScannerData1.GroupName = TempAry(5).Trim
                Main.ScannerData1.ChannelName = TempAry(6).Trim

                TempStringA = String.Empty

                ' A non-zero tone code is converted and prefixed C when it has a decimal point, D
                ' otherwise. With no tone code, field 11 with NONE removed is used when it is
                ' hexadecimal, prefixed N.
                If TempAry(3) <> "0" AndAlso TempAry(3).Trim <> String.Empty Then

                    TempStringA = ImportValidationToneConversion_B(TempAry(3).Trim)

                    If TempStringA <> "Off" AndAlso TempStringA <> "Search" Then
                        If TempStringA.Contains(".") Then
                            Main.ScannerData1.Tone = "C " & TempStringA.Trim
                        Else
                            Main.ScannerData1.Tone = "D " & TempStringA.Trim
                        End If
                    Else
                        Main.ScannerData1.Tone = TempStringA.Trim
                    End If
                Else
                    If TempAry.Length > 11 Then
                        TempStringA = TempAry(11).Replace("NONE", String.Empty).Trim

                        If TempStringA <> String.Empty Then
                            If General.IsNumericHexStr(TempStringA) Then
                                Main.ScannerData1.Tone = "N " & TempStringA.Trim
                            End If
                        End If
                    End If
                End If

            End If
        End If

        ' UID is cleared when the channel goes idle or the frequency or talkgroup differs from the
        ' last frame. Otherwise the previous UID is kept, since ProcessRXData does not clear it.
        TempStringB = GetFreqTGID()

        If Main.ScannerData1.Activity = False OrElse TempStringB <> LastFeqTgID Then
            Main.ScannerData1.UID = String.Empty
        End If

        LastFeqTgID = TempStringB

        Select Case Main._RadioType
            Case Main.RadioType.BCT15X, Main.RadioType.BC346XT, Main.RadioType.BC346XTC, Main.RadioType.BCD396XT, Main.RadioType.BCD996XT
                If Main.ScannerData1.Activity = True Then
                    ' The UID is taken from a seven-character window after the UID: tag in the STS
                    ' text. Failing that, it comes from up to 15 characters after a ,% pair.
                    XX = InStr(TempString, "UID:", CompareMethod.Text)

                    If XX > 0 Then
                        Main.ScannerData1.UID = Mid(TempString, XX + 5, 7).Trim
                    End If

                    If Main.ScannerData1.UID = String.Empty Then
                        XX = InStr(TempString, ",%", CompareMethod.Text)

                        If XX > 0 Then
                            Main.ScannerData1.UID = Mid(TempString, XX + 2, 15).Trim
                        End If
                    End If


                    ' Alias lookup. An entry without = compares the UID with the text before its
                    ' first space and replaces it with the rest. An entry with one = applies the
                    ' same rule to the part after it, but only when the part before it equals the
                    ' system name. Entries without a space are skipped, and the first match wins.
                    For Each TempStringC As String In Main.UIDLookupList
                        XX = InStr(TempStringC, " ", CompareMethod.Text)

                        If XX > 0 Then

                            Dim TempSplitArray() As String = TempStringC.Split("="c)

                            If TempSplitArray.Length = 1 Then
                                If Main.ScannerData1.UID = Mid(TempSplitArray(0), 1, XX).Trim Then
                                    Main.ScannerData1.UID = Mid(TempSplitArray(0), XX + 1).Trim
                                    Exit For
                                End If

                            ElseIf TempSplitArray.Length = 2 Then
                                If TempSplitArray(0).Trim = Main.ScannerData1.SystemName.Trim Then
                                    XX = InStr(TempSplitArray(1), " ", CompareMethod.Text)
                                    If XX > 0 AndAlso Main.ScannerData1.UID = Mid(TempSplitArray(1), 1, XX).Trim Then
                                        Main.ScannerData1.UID = Mid(TempSplitArray(1), XX + 1).Trim
                                        Exit For
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
        End Select

    End Sub

#End Region

#Region " ProcessRXData_GRE_A - Process PRO-106, PRO-197HP, PSR-500, PSR-600 Scanner Data "

    ''' <summary>
    ''' Parses the 68-character GRE body by fixed offsets. The mode text decides which fields are
    ''' read, checked in the order CONV, NOAA Weather, LMIT, SR-, STLK, Srch, then VC, DG or CC at
    ''' index 16.
    ''' </summary>
    Private Sub ProcessRXData_GRE_A(ByVal InData As String)
        Dim TempString As String

        TempString = String.Empty

        Dim XX As Integer
        Dim TempDataString As String = String.Empty

        ' CONV + Frequency + Channel Name
        ' NOAA Weather + Frequency + ""
        ' CC + Frequency + TGID + UID
        ' SR- + Frequency + Channel Name
        ' VC + Frequency + TGID
        ' Srch + Frequency + "" (Search)
        ' (We will assume all other 4 character strings are Trunk Status characters and if a change happens update values)

        Static LastStatusKey1 As String = "AAAA"
        ' Channel name and control-channel frequency are cleared whenever the first seven
        ' characters change. LastNonCCFrequency is never cleared, so it persists across status
        ' keys.
        Static LastChannelName1 As String
        Static LastCCFrequency1 As String
        Static LastNonCCFrequency As String

        ' A new key clears both caches, so the next matching frame reads name and frequency
        ' afresh. An unchanged key keeps the first name seen.
        Dim StatusKey As String = InData.Substring(0, 7)

        If LastStatusKey1 <> StatusKey Then
            LastChannelName1 = String.Empty
            LastCCFrequency1 = String.Empty
        End If

        LastStatusKey1 = StatusKey

        ' Unlike the Uniden B parser, this one clears the UID on every frame and sets it again
        ' only from a RadioID: field.
        Main.ScannerData1.UID = String.Empty

        ' Nothing is parsed unless the character at index 64, masked with 8, has that bit set;
        ' otherwise the fields stay as ProcessRXData reset them. This index falls in the four
        ' characters ProcessRXData trims before display.
        If (CByte(Asc(InData.Chars(64))) And (1 << 3)) = (1 << 3) Then
            If InData.Substring(8, 4) = "CONV" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim
                If General.IsNumericStr(TempDataString) Then Main.ScannerData1.Frequency = TempDataString

                ' The channel name is cached: the first name read under the current status key is
                ' reused until the key changes.
                If LastChannelName1 = String.Empty Then
                    LastChannelName1 = InData.Substring(32, 16).Trim
                End If

                Main.ScannerData1.ChannelName = LastChannelName1

            ElseIf InData.Substring(2, 12) = "NOAA Weather" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim
                If General.IsNumericStr(TempDataString) Then Main.ScannerData1.Frequency = TempDataString

                Main.ScannerData1.ChannelName = "NOAA Weather"

            ElseIf InData.Substring(8, 4) = "LMIT" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim

                ' A non-numeric frequency field falls back to the last numeric one seen in LMIT,
                ' SR-, STLK or Srch mode.
                If General.IsNumericStr(TempDataString) Then
                    Main.ScannerData1.Frequency = TempDataString
                    LastNonCCFrequency = TempDataString
                Else
                    If General.IsNumericStr(LastNonCCFrequency) Then Main.ScannerData1.Frequency = LastNonCCFrequency
                End If

                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim

            ElseIf InData.Substring(8, 3) = "SR-" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim

                If General.IsNumericStr(TempDataString) Then
                    Main.ScannerData1.Frequency = TempDataString
                    LastNonCCFrequency = TempDataString
                Else
                    If General.IsNumericStr(LastNonCCFrequency) Then Main.ScannerData1.Frequency = LastNonCCFrequency
                End If

                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim

            ElseIf InData.Substring(8, 4) = "STLK" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim

                If General.IsNumericStr(TempDataString) Then
                    Main.ScannerData1.Frequency = TempDataString
                    LastNonCCFrequency = TempDataString
                Else
                    If General.IsNumericStr(LastNonCCFrequency) Then Main.ScannerData1.Frequency = LastNonCCFrequency
                End If

                Main.ScannerData1.ChannelName = "Signal Stalker"

            ElseIf InData.Substring(0, 4) = "Srch" Then
                Main.ScannerData1.Activity = True

                TempDataString = InData.Substring(21, 11).Trim

                If General.IsNumericStr(TempDataString) Then
                    Main.ScannerData1.Frequency = TempDataString
                    LastNonCCFrequency = TempDataString
                Else
                    If General.IsNumericStr(LastNonCCFrequency) Then Main.ScannerData1.Frequency = LastNonCCFrequency
                End If

                ' The channel name becomes Search plus the eight characters starting at index 5,
                ' which follow the Srch label.
                Main.ScannerData1.ChannelName = "Search " & InData.Substring(5, 8).Trim

            ElseIf InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" OrElse InData.Substring(16, 2) = "CC" Then
                Main.ScannerData1.Activity = True

                ' The frequency field is read only for VC and DG. A CC frame leaves TempDataString
                ' empty, so the last frequency cached under this status key is shown instead.
                If InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" Then
                    TempDataString = InData.Substring(21, 11).Trim
                End If

                If General.IsNumericStr(TempDataString) Then LastCCFrequency1 = TempDataString
                If LastCCFrequency1 <> String.Empty Then Main.ScannerData1.Frequency = LastCCFrequency1

                If LastChannelName1 = String.Empty Then
                    ' *ID: is removed before ID: so the asterisk goes with it.
                    LastChannelName1 = InData.Substring(32, 16).Replace("*ID:", String.Empty).Replace("ID:", String.Empty).Trim
                End If

                Main.ScannerData1.ChannelName = LastChannelName1

                ' A RadioID: label at index 48 is followed by an eight-character value. It is kept
                ' as the UID only if hexadecimal, then replaced by its alias from
                ' Main.UIDLookupList, matched on the text before the entry's first space.
                If InData.Substring(48, 8) = "RadioID:" Then
                    TempString = InData.Substring(56, 8).Trim

                    If General.IsNumericHexStr(TempString) Then
                        Main.ScannerData1.UID = TempString
                    End If

                    If Main.ScannerData1.UID <> String.Empty Then

                        For Each TempStringA As String In Main.UIDLookupList
                            XX = InStr(TempStringA, " ", CompareMethod.Text)

                            If XX > -1 Then
                                If Main.ScannerData1.UID = Mid(TempStringA, 1, XX).Trim Then
                                    Main.ScannerData1.UID = Mid(TempStringA, XX + 1).Trim
                                    Exit For
                                End If
                            End If
                        Next

                    End If
                End If
            End If
        End If
    End Sub

#End Region

End Class
