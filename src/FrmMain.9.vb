Option Compare Text

Imports System.Timers
Imports System.Math

Partial Public Class FrmMain
    Inherits BaseForm

    Public WithEvents Light2 As Light
    Public WithEvents Light3 As Light
    Public WithEvents Label128 As DMLabel
    Public WithEvents Label129 As DMLabel
    Private WithEvents Light4 As Light

    ''' <summary>
    ''' Builds the poll string sent to the scanner for the selected _RadioType. Each command ends in
    ''' a carriage return, except the GRE-family poll, which is Chr(2), "L", Chr(3), "O". A model
    ''' not listed in any Case gets an empty string back.
    ''' </summary>
    Private Function Polls() As String
        Dim tReturnData As String = String.Empty

        Select Case _RadioType

            Case RadioType.BC250D, RadioType.BC296D
                tReturnData = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & "DMF" & vbCr & "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "TB" & vbCr & "AW" & vbCr & "CDN" & vbCr & "LCD" & vbCr

            Case RadioType.BC780XLT
                tReturnData = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "TB" & vbCr & "CDN" & vbCr & "LCD" & vbCr

            Case RadioType.BC785D, RadioType.BC796D
                tReturnData = "IDN" & vbCr & "RIF" & vbCr & "QUF" & vbCr & "DMF" & vbCr & "MD" & vbCr & "SQ" & vbCr & "SG" & vbCr & "AR" & vbCr & "TB" & vbCr & "AW" & vbCr & "CDN" & vbCr & "LCD" & vbCr

            Case RadioType.BC125AT, RadioType.UBC125XLT, RadioType.BC346XT, RadioType.BC346XTC, RadioType.UBC126AT, RadioType.UBCD160DN, RadioType.UBCD260DN, RadioType.BCD160DN, RadioType.BCD260DN, RadioType.BCD325P2, RadioType.BCD396T, RadioType.BCD396XT, RadioType.BCD996P2, RadioType.BCD996T, RadioType.BCD996XT, RadioType.BCT15, RadioType.BCT15X, RadioType.BR330T
                tReturnData = "STS" & vbCr & "GLG" & vbCr & "PWR" & vbCr

            Case RadioType.PRO106, RadioType.PRO107, RadioType.PRO18, RadioType.PRO197, RadioType.PRO651, RadioType.PRO652, RadioType.PRO668, RadioType.PSR310, RadioType.PSR410, RadioType.PSR500, RadioType.PSR600, RadioType.PSR800, RadioType.WS1040, RadioType.WS1065, RadioType.WS1080
                tReturnData = Chr(2) & "L" & Chr(3) & "O"

            Case RadioType.HomePatrol1, RadioType.HomePatrol2
                ' The HomePatrol status request is the tab-separated command with its checksum
                ' appended, then a carriage return.
                tReturnData = GetCheckSum("RMT" & vbTab & "STATUS" & vbTab) & vbCr

            Case RadioType.BCD436HP, RadioType.BCD536HP, RadioType.BCD536HP, RadioType.UBCD536PT, RadioType.BCD436HP, RadioType.BCD536HP, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E, RadioType.UBCD436PT, RadioType.USDS100, RadioType.UBCD3600XLT
                tReturnData = "STS" & vbCr & "GLG" & vbCr & "PWR" & vbCr & "GSI,1" & vbCr

            Case RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052
                tReturnData = "IDN" & vbCr & "QUF" & vbCr & "WI" & vbCr & "MD" & vbCr & "SQ" & vbCr & "TB" & vbCr

        End Select

        Return tReturnData

    End Function

    ''' <summary>
    ''' Adds the character codes of Command and appends the total as decimal text. For example, "AB"
    ''' gives 65 + 66 = 131, which returns "AB131".
    ''' </summary>
    Private Function GetCheckSum(ByVal Command As String) As String
        Dim TempQResponse_Len As Integer
        Dim TempQChkSum As Integer

        For TempQResponse_Len = 0 To Command.Length - 1
            TempQChkSum = TempQChkSum + Asc(Command.Chars(TempQResponse_Len))
            ' Masking after every addition keeps the running sum within 0 to 65535, so a long
            ' command wraps around instead of growing.
            TempQChkSum = TempQChkSum And CType(&HFFFF, Integer)
        Next TempQResponse_Len

        Return Command & TempQChkSum
    End Function

    ''' <summary>
    ''' Holds the previous reply after any GRE reformatting. ProcessRXData compares against it so
    ''' the debug text box is rewritten only when the reply changes.
    ''' </summary>
    Private PreviousReply As String

    ''' <summary>
    ''' Parses one poll reply into ScannerData1, updates the lights and caption, logs activity, and
    ''' checks the result against both lockout lists. Each model family is parsed only when the
    ''' reply passes a length check and contains marker text. Otherwise the fields stay cleared and
    ''' Activity stays False.
    ''' </summary>
    Private Sub ProcessRXData(ByVal rxReturnPoll As String)

        ' Every poll starts from blank fields, so a value missing from this reply never carries
        ' over from the previous one.
        ScannerData1.Activity = False
        ScannerData1.Frequency = String.Empty
        ScannerData1.Tone = String.Empty
        ScannerData1.DMRSlot = String.Empty
        ScannerData1.TalkGroup = String.Empty
        ScannerData1.SystemName = String.Empty
        ScannerData1.SiteName = String.Empty
        ScannerData1.GroupName = String.Empty
        ScannerData1.ChannelName = String.Empty
        ScannerData1.Bank = String.Empty
        ScannerData1.Channel = String.Empty
        ScannerData1.Modulation = String.Empty
        ScannerData1.RSSI1 = String.Empty
        ScannerData1.RSSI2 = String.Empty
        ' UID1 to UID3 are reset only when UID1 is still Nothing, so later polls keep the UID
        ' values already held. AlertColor1 below follows the same rule.
        If ScannerData1.UID1 Is Nothing Then
            ScannerData1.UID1 = String.Empty
            ScannerData1.UID2 = String.Empty
            ScannerData1.UID3 = String.Empty
        End If
        ScannerData1.DisplayedSystemType = String.Empty
        ScannerData1.DigitalStatus = String.Empty
        ScannerData1.FTOActivity = False
        ScannerData1.FTOA = String.Empty
        ScannerData1.FTOB = String.Empty
        ScannerData1.VOL = 0
        ScannerData1.SQL = 0
        ScannerData1.FTOMode = False
        ScannerData1.LO = False
        ScannerData1.ScanSearchDownDirection = False
        ScannerData1.InfoMode = String.Empty
        ScannerData1.FavoriteName = String.Empty
        ScannerData1.AlertColor = String.Empty
        If ScannerData1.AlertColor1 Is Nothing Then ScannerData1.AlertColor1 = String.Empty
        ScannerData1.ServiceType = String.Empty
        ScannerData1.ServiceColor = String.Empty
        ScannerData1.NumberTagTune = String.Empty
        ScannerData1.WaterfallSettings_MF = 0
        ScannerData1.WaterfallBand_Lower = 0
        ScannerData1.WaterfallBand_Center = 0
        ScannerData1.WaterfallBand_Upper = 0
        ScannerData1.WaterfallBand_Span = 0
        ScannerData1.WaterfallBand_Step = 0

        ' StopWatch3 restarts on every reply, whether or not the reply parses.
        StopWatch3.Reset()
        StopWatch3.Start()

        RadioResponding = False

        Select Case _RadioType

            Case RadioType.BC780XLT
                ' Tildes in the display lines are turned into spaces before parsing.
                If rxReturnPoll.Length > 380 AndAlso rxReturnPoll.Contains("LINE2 [") Then
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Replace("~", " ")
                    ProcessRXData_Uniden_A1(rxReturnPoll)
                End If

            Case RadioType.BC250D, RadioType.BC296D, RadioType.BC785D, RadioType.BC796D
                If rxReturnPoll.Length > 180 AndAlso rxReturnPoll.Contains("LCD4 [") Then
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Replace("~", " ")
                    ProcessRXData_Uniden_A2(rxReturnPoll)
                End If

            Case RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052
                ' These models are parsed once the reply holds at least one "OK" or "NG" answer
                ' ending in a carriage return.
                If rxReturnPoll.Length > 14 AndAlso (rxReturnPoll.Contains("OK" & vbCr) OrElse rxReturnPoll.Contains("NG" & vbCr)) Then
                    FlashDataLight() : ProcessRXData_Uniden_A3(rxReturnPoll)
                End If

            Case RadioType.BC346XT, RadioType.BC346XTC, RadioType.BCD325P2, RadioType.BCD396T, RadioType.BCD396XT, RadioType.BCD996P2, RadioType.BCD996T, RadioType.BCD996XT, RadioType.BCT15, RadioType.BCT15X, RadioType.BR330T
                If rxReturnPoll.Length > 100 AndAlso rxReturnPoll.Contains("STS,") AndAlso rxReturnPoll.Contains("GLG,") Then
                    FlashDataLight() : ProcessRXData_Uniden_B(rxReturnPoll)
                End If

            Case RadioType.HomePatrol1, RadioType.HomePatrol2
                If rxReturnPoll.Length > 10 AndAlso rxReturnPoll.Contains("RMT" & vbTab & "STATUS") Then
                    FlashDataLight() : ProcessRXData_Uniden_HomePatrol_1(rxReturnPoll)
                End If

            Case RadioType.BCD536HP, RadioType.UBCD536PT
                If rxReturnPoll.Length > 180 AndAlso rxReturnPoll.Contains("STS,") AndAlso rxReturnPoll.Contains("GLG,") Then
                    FlashDataLight() : ProcessRXData_Uniden_536HP(rxReturnPoll)
                End If

            Case RadioType.BCD436HP, RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, RadioType.SDS200, RadioType.SDS200E, RadioType.UBCD3600XLT, RadioType.UBCD436PT, RadioType.USDS100
                If rxReturnPoll.Length > 180 AndAlso rxReturnPoll.Contains("STS,") AndAlso rxReturnPoll.Contains("GLG,") Then
                    FlashDataLight() : ProcessRXData_Uniden_436HP_SDS100(rxReturnPoll)
                End If

            Case RadioType.BC125AT, RadioType.UBC125XLT, RadioType.UBC126AT
                If rxReturnPoll.Length > 100 AndAlso rxReturnPoll.Contains("STS,") AndAlso rxReturnPoll.Contains("GLG,") Then
                    FlashDataLight() : ProcessRXData_Uniden_125(rxReturnPoll)
                End If

            Case RadioType.BCD160DN, RadioType.BCD260DN, RadioType.UBCD160DN, RadioType.UBCD260DN
                If rxReturnPoll.Length > 100 AndAlso rxReturnPoll.Contains("STS,") AndAlso rxReturnPoll.Contains("GLG,") Then
                    FlashDataLight() : ProcessRXData_Uniden_160_260(rxReturnPoll)
                End If

            Case RadioType.PRO106, RadioType.PRO197, RadioType.WS1040, RadioType.WS1065, RadioType.PRO651, RadioType.PRO652, RadioType.PSR500, RadioType.PSR600
                ' GRE replies must have an exact length and must start with character codes 2 and
                ' 76, which are the Chr(2) and "L" the GRE poll sends.
                If rxReturnPoll.Length = 70 AndAlso Asc(rxReturnPoll(0)) = 2 AndAlso Asc(rxReturnPoll(1)) = 76 Then
                    ' The parser receives the reply with the two leading characters already
                    ' removed, before the display reformatting on the next line.
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Substring(2, rxReturnPoll.Length - 2) : ProcessRXData_GRE_A(rxReturnPoll)
                    ' Drops the last four characters and breaks the rest into 16-character lines
                    ' for logging and the debug box. Each insertion shifts later text by one,
                    ' which is why the offsets step by 17. A 70-character reply becomes 68
                    ' characters, then 64, then four 16-character lines.
                    rxReturnPoll = rxReturnPoll.Substring(0, rxReturnPoll.Length - 4).Insert(16, vbCr).Insert(33, vbCr).Insert(50, vbCr).Insert(67, vbCr)
                End If

            Case RadioType.PRO107
                If rxReturnPoll.Length = 70 AndAlso Asc(rxReturnPoll(0)) = 2 AndAlso Asc(rxReturnPoll(1)) = 76 Then
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Substring(2, rxReturnPoll.Length - 2) : ProcessRXData_GRE_B(rxReturnPoll)
                    rxReturnPoll = rxReturnPoll.Substring(0, rxReturnPoll.Length - 4).Insert(16, vbCr).Insert(33, vbCr).Insert(50, vbCr).Insert(67, vbCr)
                End If

            Case RadioType.PSR310, RadioType.PSR410
                If rxReturnPoll.Length = 86 AndAlso Asc(rxReturnPoll(0)) = 2 AndAlso Asc(rxReturnPoll(1)) = 76 Then
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Substring(2, rxReturnPoll.Length - 2) : ProcessRXData_GRE_C(rxReturnPoll)
                    rxReturnPoll = rxReturnPoll.Substring(0, rxReturnPoll.Length - 4).Insert(16, vbCr).Insert(33, vbCr).Insert(50, vbCr).Insert(67, vbCr)
                End If

            Case RadioType.WS1080, RadioType.PRO18, RadioType.PRO668, RadioType.PSR800
                If rxReturnPoll.Length = 103 AndAlso Asc(rxReturnPoll(0)) = 2 AndAlso Asc(rxReturnPoll(1)) = 76 Then
                    FlashDataLight() : rxReturnPoll = rxReturnPoll.Substring(2, rxReturnPoll.Length - 2) : ProcessRXData_GRE_D(rxReturnPoll)
                    ' This family has one more inserted break. A 103-character reply becomes 101
                    ' characters, then 97, ending in a 17-character fifth line.
                    rxReturnPoll = rxReturnPoll.Substring(0, rxReturnPoll.Length - 4).Insert(16, vbCr).Insert(33, vbCr).Insert(50, vbCr).Insert(67, vbCr).Insert(84, vbCr)
                End If

        End Select

        If ScannerData1.Activity Then
            ' Only a poll with activity is written to the log, and only while CheckBox6 is ticked.
            ' Carriage returns are widened to CR LF first.
            If CheckBox6.Checked Then WriteScannerData(rxReturnPoll.Replace(vbCr, vbCrLf).Replace("START" & vbCr, ""))
        End If

        Light2.Illuminate = ScannerData1.Activity
        DisplayCustomCaption()
        ChangeIconActivity()

        If PreviousReply <> rxReturnPoll Then
            Dim ShownText As String = String.Empty
            For Each ReplyChar As Char In rxReturnPoll.Replace(vbCr, vbCrLf)
                ' Control characters and codes above 126 are shown as text, for example Chr(2)
                ' becomes "ASC(2)". CR and LF pass through so the line breaks stay visible.
                If (Asc(ReplyChar) < 31 OrElse Asc(ReplyChar) > 126) AndAlso (Asc(ReplyChar) <> Asc(vbLf) AndAlso Asc(ReplyChar) <> Asc(vbCr)) Then
                    ShownText += "ASC(" & Asc(ReplyChar) & ")"
                Else
                    ShownText += ReplyChar
                End If
            Next
            Test_TextBox20.Text = ShownText
        End If

        PreviousReply = rxReturnPoll

        ' Both lockout flags are cleared on every poll, so a light stays on only while the current
        ' reply matches an entry.
        BroadcastLockoutFlagSC = False
        BroadcastLockoutFlagWS = False

        If ScannerData1.Activity Then

            Dim CurrentFreqLkOut As String = GetFreqTGID()
            ' A frequency is normalized to four decimals so it can be compared as text, for
            ' example "154.43" becomes "154.4300". A talkgroup with no dot is left unchanged.
            If CurrentFreqLkOut.Contains(".") Then CurrentFreqLkOut = Format(Val(CurrentFreqLkOut), "###0.0000")

            If CurrentFreqLkOut.Trim <> String.Empty Then
                Dim p1 As String
                Dim p2 As String
                Dim pp() As String

                ' Each entry is either a value alone or a value followed by "SYSTEM=" and a system
                ' name. For example, "154.43 SYSTEM=County" gives p1 "154.4300" and p2 "County".
                ' Embedded "," sequences are collapsed to a plain comma before splitting.
                For Each ll As String In BroadcastLockoutListSC
                    p1 = String.Empty
                    p2 = String.Empty
                    ll = ll.Replace(""",""", ",")
                    pp = ll.Split(New String() {"SYSTEM="}, StringSplitOptions.None)
                    If pp.Length > 0 Then p1 = pp(0).Trim()
                    If pp.Length > 1 Then p2 = pp(1).Trim()
                    ' A numeric entry gets the same four-decimal format as the current frequency.
                    ' Non-numeric entries are matched against the channel name.
                    If IsNumericStr(p1) AndAlso p1.Contains(".") Then p1 = Format(Val(p1), "###0.0000")
                    If p2 = String.Empty Then
                        ' Under Option Compare Text these comparisons ignore case, and names are
                        ' matched with Like for the * and ? wildcards of the file header, so the
                        ' entries "fire dispatch" and "fire*" match channel "FIRE DISPATCH". The
                        ' first matching entry wins, and Label128 shows the value that matched.
                        If p1 = CurrentFreqLkOut Then
                            BroadcastLockoutFlagSC = True : Label128.Text = CurrentFreqLkOut : Exit For
                        ElseIf ScannerData1.ChannelName <> String.Empty AndAlso ScannerData1.ChannelName Like p1 Then
                            BroadcastLockoutFlagSC = True : Label128.Text = ScannerData1.ChannelName : Exit For
                        End If
                    Else
                        ' An entry that has a system part needs both the frequency or channel name
                        ' and the system name to match. It never matches while SystemName is
                        ' empty.
                        If p1 = CurrentFreqLkOut AndAlso ScannerData1.SystemName <> String.Empty AndAlso ScannerData1.SystemName Like p2 Then
                            BroadcastLockoutFlagSC = True : Label128.Text = CurrentFreqLkOut : Exit For
                        ElseIf ScannerData1.ChannelName <> String.Empty AndAlso ScannerData1.ChannelName Like p1 AndAlso ScannerData1.SystemName <> String.Empty AndAlso ScannerData1.SystemName Like p2 Then
                            BroadcastLockoutFlagSC = True : Label128.Text = ScannerData1.ChannelName : Exit For
                        End If
                    End If
                Next

                ' Same matching as the SC list, but it drives BroadcastLockoutFlagWS and Label129.
                For Each ll As String In BroadcastLockoutListWS
                    p1 = String.Empty
                    p2 = String.Empty
                    ll = ll.Replace(""",""", ",")
                    pp = ll.Split(New String() {"SYSTEM="}, StringSplitOptions.None)
                    If pp.Length > 0 Then p1 = pp(0).Trim()
                    If pp.Length > 1 Then p2 = pp(1).Trim()
                    If IsNumericStr(p1) AndAlso p1.Contains(".") Then p1 = Format(Val(p1), "###0.0000")
                    If p2 = String.Empty Then
                        If p1 = CurrentFreqLkOut Then
                            BroadcastLockoutFlagWS = True : Label129.Text = CurrentFreqLkOut : Exit For
                        ElseIf ScannerData1.ChannelName <> String.Empty AndAlso ScannerData1.ChannelName Like p1 Then
                            BroadcastLockoutFlagWS = True : Label129.Text = ScannerData1.ChannelName : Exit For
                        End If
                    Else
                        If p1 = CurrentFreqLkOut AndAlso ScannerData1.SystemName <> String.Empty AndAlso ScannerData1.SystemName Like p2 Then
                            BroadcastLockoutFlagWS = True : Label129.Text = CurrentFreqLkOut : Exit For
                        ElseIf ScannerData1.ChannelName <> String.Empty AndAlso ScannerData1.ChannelName Like p1 AndAlso ScannerData1.SystemName <> String.Empty AndAlso ScannerData1.SystemName Like p2 Then
                            BroadcastLockoutFlagWS = True : Label129.Text = ScannerData1.ChannelName : Exit For
                        End If
                    End If
                Next

            End If

        End If

        ' With no match, the light goes out and the label is cleared. In this single-line If, both
        ' statements before Else belong to the Then branch.
        If Not BroadcastLockoutFlagSC Then Light3.Illuminate = False : Label128.Text = String.Empty Else Light3.Illuminate = True
        If Not BroadcastLockoutFlagWS Then Light4.Illuminate = False : Label129.Text = String.Empty Else Light4.Illuminate = True

    End Sub

    ''' <summary>
    ''' Parses the BC780XLT reply, which is made of command answers plus the LINE display text. The
    ''' code first works out whether the scanner is conventional or trunked, then fills in
    ''' talkgroup, frequency, names, tone and signal bars. Activity can be switched off at the end
    ''' by ActivityDetFilter_A. Because of that, ProcessRXData then skips logging and lockout checks
    ''' for this poll.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A1(ByVal InData As String)
        Dim tTempID As String
        Dim tTemp As String
        Dim rsm As String

        ' GetTrunkMode decides from the MD field value which branch applies. In conventional mode,
        ' a "+" anywhere in the reply counts as activity.
        If Not GetTrunkMode(GetData(InData, "MD", 3, 2)) Then
            'conventional mode
            If GetData(InData, "+", 1, 1) = "+" Then ScannerData1.Activity = True
        Else
            'Trunk mode

            tTempID = String.Empty
            ' The ID S text is used only when the ID E lookup returns nothing. Otherwise tTempID
            ' stays empty and no talkgroup is set.
            If GetData(InData, "ID E ", 6) = String.Empty Then tTempID = GetData(InData, "ID S ", 6)
            ' The ID text must be at least 15 characters, with characters 8 to 15 numeric and a
            ' space present. It is then split on spaces into a talkgroup and the frequency digits.
            If tTempID.Length > 14 AndAlso IsNumericStr(Mid(tTempID, 8, 8)) AndAlso tTempID.Contains(" ") Then
                Dim TempTalkGroupAndFrequency() As String = Mid(tTempID, 1, 15).Split(CType(" ", Char))
                ' When the TB field reads "LT", the talkgroup is reformatted by FormatTGID_LTR
                ' before it is stored.
                If GetData(InData, "TB", 6, 2) = "LT" Then TempTalkGroupAndFrequency(0) = FormatTGID_LTR(TempTalkGroupAndFrequency(0))
                ScannerData1.TalkGroup = TempTalkGroupAndFrequency(0).Trim()
                ' A decimal point goes after the fourth digit and leading zeros are stripped. For
                ' example, "01544300" becomes "0154.4300" and then "154.4300". The Frequency
                ' assignment runs only inside this length test.
                If TempTalkGroupAndFrequency(1).Length > 3 Then TempTalkGroupAndFrequency(1) = TempTalkGroupAndFrequency(1).Insert(4, ".").TrimStart(CType("0", Char)) : ScannerData1.Frequency = TempTalkGroupAndFrequency(1).Trim()
            End If
            ' In trunk mode, activity is set only when a talkgroup was parsed.
            If ScannerData1.TalkGroup <> String.Empty Then ScannerData1.Activity = True

        End If

        If ScannerData1.Frequency = String.Empty Then
            tTemp = String.Empty
            tTemp = GetData(InData, "S", 6)
            ' Fallback frequency for when trunk parsing gave none: a nine-character value starting
            ' with "F". For example, "F01544300" gives "154.4300".
            If tTemp.StartsWith("F") AndAlso tTemp.Length = 9 Then tTemp = Mid(tTemp, 2, 8).Insert(4, ".").TrimStart(CType("0", Char)) : ScannerData1.Frequency = tTemp.Trim()
        End If

        ScannerData1.SystemName = GetData(InData, "LINE2 [", 8, 16).Trim()
        ScannerData1.ChannelName = GetData(InData, "LINE1 [", 8, 16).Trim()

        tTemp = GetData(InData, "CD", 1, 5)
        ' A "CDOT " value is skipped. Any other value starting with "CD" is converted by
        ' ImportValidationToneConversion_A.
        If Mid(tTemp, 1, 5) <> "CDOT " AndAlso Mid(tTemp, 1, 2) = "CD" Then
            tTemp = ImportValidationToneConversion_A(tTemp.Replace("CD", "")).Replace("OFF", "")
            If tTemp <> "Off" AndAlso tTemp <> "Search" Then
                ' A converted value containing a dot is stored with the prefix "C ", and any other
                ' value with "D ". "Off" and "Search" are stored unprefixed, compared ignoring
                ' case under Option Compare Text.
                If tTemp.Contains(".") Then ScannerData1.Tone = "C " & tTemp Else ScannerData1.Tone = "D " & tTemp
            Else
                ScannerData1.Tone = tTemp.Trim
            End If
        End If

        Dim rssi As String = GetData(InData, "SMT ", 5, 6)

        ScannerData1.RSSI1 = GetData(InData, "S", 2, 3).Trim()

        rsm = "0"

        ' The bar count is the position of the rightmost "+" among the first six characters of the
        ' SMT field. For example, "+++   " gives "3". A field shorter than six characters, or one
        ' with no "+", leaves "0".
        If rssi.Length > 5 Then
            If rssi.Substring(5, 1) = "+" Then
                rsm = "6"
            ElseIf rssi.Substring(4, 1) = "+" Then
                rsm = "5"
            ElseIf rssi.Substring(3, 1) = "+" Then
                rsm = "4"
            ElseIf rssi.Substring(2, 1) = "+" Then
                rsm = "3"
            ElseIf rssi.Substring(1, 1) = "+" Then
                rsm = "2"
            ElseIf rssi.Substring(0, 1) = "+" Then
                rsm = "1"
            End If
        End If

        ScannerData1.RSSI2 = rsm

        ' The filter is given the system and channel names joined together. When it returns True,
        ' this poll is treated as idle.
        If ActivityDetFilter_A(ScannerData1.SystemName & ScannerData1.ChannelName) Then ScannerData1.Activity = False

    End Sub

    ''' <summary>
    ''' Works like ProcessRXData_Uniden_A2's BC780XLT counterpart, but for the models whose reply
    ''' carries LCD1 to LCD4 display lines. System and channel names are read from LCD4 and LCD3,
    ''' and the tone from the LCD1 area. Signal bars come from a numeric reading instead of a "+"
    ''' meter.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A2(ByVal InData As String)
        Dim tTempID As String
        Dim tTemp As String
        Dim rsm As String

        If Not GetTrunkMode(GetData(InData, "MD", 3, 2)) Then
            'conventional mode
            If GetData(InData, "+", 1, 1) = "+" Then ScannerData1.Activity = True
        Else
            'Trunk mode

            tTempID = String.Empty
            If GetData(InData, "ID E ", 6) = String.Empty Then tTempID = GetData(InData, "ID S ", 6)
            If tTempID.Length > 14 AndAlso IsNumericStr(Mid(tTempID, 8, 8)) AndAlso tTempID.Contains(" ") Then
                Dim TempTalkGroupAndFrequency() As String = Mid(tTempID, 1, 15).Split(CType(" ", Char))
                If GetData(InData, "TB", 6, 2) = "LT" Then TempTalkGroupAndFrequency(0) = FormatTGID_LTR(TempTalkGroupAndFrequency(0))
                ScannerData1.TalkGroup = TempTalkGroupAndFrequency(0).Trim()
                If TempTalkGroupAndFrequency(1).Length > 3 Then TempTalkGroupAndFrequency(1) = TempTalkGroupAndFrequency(1).Insert(4, ".").TrimStart(CType("0", Char)) : ScannerData1.Frequency = TempTalkGroupAndFrequency(1).Trim()
            End If
            If ScannerData1.TalkGroup <> String.Empty Then ScannerData1.Activity = True

        End If

        If ScannerData1.Frequency = String.Empty Then
            tTemp = String.Empty
            tTemp = GetData(InData, "S", 6)
            If tTemp.StartsWith("F") AndAlso tTemp.Length = 9 Then tTemp = Mid(tTemp, 2, 8).Insert(4, ".").TrimStart(CType("0", Char)) : ScannerData1.Frequency = tTemp.Trim()
        End If

        ScannerData1.SystemName = GetData(InData, "LCD4 [", 7, 16).Trim()
        ScannerData1.ChannelName = GetData(InData, "LCD3 [", 7, 16).Trim()

        tTemp = GetData(InData, "LCD1 [", -5, 5)
        ' Unlike the BC780XLT parser, there is no "CDOT" exclusion here. Any value starting with
        ' "CD" is converted.
        If Mid(tTemp, 1, 2) = "CD" Then
            tTemp = ImportValidationToneConversion_A(tTemp.Replace("CD", "")).Replace("OFF", "")
            If tTemp <> "Off" AndAlso tTemp <> "Search" Then
                If tTemp.Contains(".") Then ScannerData1.Tone = "C " & tTemp Else ScannerData1.Tone = "D " & tTemp
            Else
                ScannerData1.Tone = tTemp.Trim
            End If
        End If

        ScannerData1.RSSI1 = GetData(InData, "S", 2, 3).Trim()
        rsm = "0"

        ' The numeric reading is split into six bands of 24: 112–135 gives 1, 136–159 gives 2,
        ' 160–183 gives 3, 184–207 gives 4, 208–231 gives 5 and 232–255 gives 6. For example, 200
        ' gives "4". Readings below 112 or above 255, or non-numeric text, leave "0".
        If IsNumericStr(ScannerData1.RSSI1) Then
            Dim r1 As Integer = 24
            Select Case CType(ScannerData1.RSSI1, Integer)
                Case 256 - 6 * r1 To 255 - 5 * r1
                    rsm = "1"
                Case 256 - 5 * r1 To 255 - 4 * r1
                    rsm = "2"
                Case 256 - 4 * r1 To 255 - 3 * r1
                    rsm = "3"
                Case 256 - 3 * r1 To 255 - 2 * r1
                    rsm = "4"
                Case 256 - 2 * r1 To 255 - 1 * r1
                    rsm = "5"
                Case 256 - 1 * r1 To 255 - 0 * r1
                    rsm = "6"
            End Select
        End If

        ScannerData1.RSSI2 = rsm

        ' Runs last, after activity was set above, so a filtered system and channel clears it for
        ' logging and lockout checks.
        If ActivityDetFilter_A(ScannerData1.SystemName & ScannerData1.ChannelName) Then ScannerData1.Activity = False

    End Sub

    ''' <summary>
    ''' Sets every setting to a default first, then overrides each one found in
    ''' &lt;ProgramDataFilesPath&gt;&lt;ProgramName&gt;.cfg, a file of "[KEY]=value" lines. A missing file, or a
    ''' key that is absent from it, keeps its default. Settings kept in Main are set there and put
    ''' into their controls later in Load (SetupAudioControl, SetupMetadata, ...); the other
    ''' controls are set here. The saved COM port comes back through comPort, because Load refills
    ''' ComboBox12 before it selects the port. [DARK MODE] is read again here, though Sub New has
    ''' already applied it.
    ''' </summary>
    Private Sub ReadConfig(ByRef comPort As String)

        ' Any statement that raises an error is skipped and loading goes on with the next
        ' statement. For example, a CInt overflow on a huge number leaves that setting at its
        ' default instead of stopping startup.
        On Error Resume Next

        ' These defaults must come before the file loop. The loop only overwrites values it finds,
        ' so moving them below it would discard the saved settings.
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox10.Checked = False
        CheckBox2.Checked = True
        CheckBox11.Checked = False
        CheckBox24.Checked = False
        CheckBox13.Checked = False
        CheckBox5.Checked = False
        CheckBox14.Checked = True
        ComboBox21.Text = "Normal"
        ComboBox22.Text = "Blue"
        CheckBox26.Checked = True
        Main.SelectedIcon = String.Empty
        ComboBox15.SelectedIndex = 0
        ComboBox25.Text = Main.MonthDayYearFormat

        ComboBox11.Text = "None"
        comPort = "None"
        ComboBox13.Text = "115200"

        ' Repeated keys are added to these lists, so they start empty.
        Main.URLDataList.Clear()
        Main.URLAudioList.Clear()
        Main.FiltersList.Clear()

        Main.WaveInIDSC = "Primary Sound Capture Device"
        Main.ChannelsSC = "Mono"
        Main.SampleRateSC = 22050
        Main.mp3BitRateSC = 16
        Main.LeftLineInLevelSC = 30
        Main.RightLineInLevelSC = 30

        Main.WaveInIDWS = "Primary Sound Capture Device"
        Main.ChannelsWS = "Mono"
        Main.SampleRateWS = 22050
        Main.mp3BitRateWS = 16
        Main.LeftLineInLevelWS = 30
        Main.RightLineInLevelWS = 30

        ComboBox1.Text = "Broadcastify"
        TextBox3.Text = "/stream"
        ComboBox2.Text = "Scanner"
        CheckBox1.Checked = True
        Main.MetadataInband = True
        TextBox8.Text = "80"
        TextBox10.Text = "20"
        TextBox22.Text = "stream"
        ' These are the radio buttons that stay selected when the file has no usable "HTTPS" or
        ' "CERTIFICATE TYPE" value.
        RadioButton21.Checked = True
        RadioButton23.Checked = True

        'metadata tab
        Main.MetaDataSource = 4
        Main.MetaDataFile = String.Empty
        Main.MetadataCustomFormat = "%C"
        Main.MetaDataShowScanningTag = True
        Main.MetaDataScanningTag = "Scanning"
        ComboBox16.SelectedIndex = 0

        Main.LeftSpeakerOut = 30
        Main.RightSpeakerOut = 30

        'audio test
        Main.AudioTestService = "Source Client"
        Main.TestToneType = "Sine"
        Main.TestToneLevel = -30
        Main.TestToneFrequency = 1000
        Main.TestAmplifyLevel = 0

        'audio monitor
        Main.MonitorSource = True
        Main.MonitorLongLevel = True
        Main.MonitorHotlevel = True
        Main.MonitorClipping = True
        Main.MonitorTime = 1

        'audio meters
        Main.LevelMeters = 1
        Main.LevelIndicators = 1
        Main.AudioLoopback = False
        CheckBox17.Checked = False
        CheckBox18.Checked = False
        CheckBox19.Checked = False

        Main.ScopeMode = 0
        Main.AudioScopeColor = Color.LimeGreen
        CheckBox3.Checked = False
        CheckBox4.Checked = False

        ' The graphs window opens at its designed size (client 344 x 411 plus the frame) until
        ' it has been moved or sized.
        Main.FrmGraphsSize = New Size(360, 450)

        Dim IconColor As String = ComboBox21.Text
        Dim ActivityColor As String = ComboBox22.Text
        Dim FileName As String = Main.ProgramDataFilesPath & Main.ProgramName & ".cfg"

        ' Without the file, nothing below the loop changes. The controls are still filled from the
        ' defaults at the end.
        If IO.File.Exists(FileName) Then

            Dim pos As Integer = 0
            Dim MultipleValuesPR() As String
            Dim params As String

            For Each line As String In IO.File.ReadAllLines(FileName)
                ' Each line has the form "[NAME]=value". In "[BAUD RATE]=9600", pos is 11, the
                ' name is Mid(line, 2, 9) = "BAUD RATE", and the value is Mid(line, 13) = "9600".
                ' Only the first "]=" splits the line, so a value may itself contain "]=".
                pos = InStr(line, "]=", CompareMethod.Text)
                If pos > 1 Then
                    params = Mid(line, pos + 2)

                    ' Because of Option Compare Text, these name matches and the "True" tests
                    ' below ignore case. For every boolean key only "True" gives True. Unknown
                    ' names fall through with no effect.
                    Select Case Mid(line, 2, pos - 2).Trim
                        Case "WINDOW STATE"
                            Select Case params
                                Case "Normal"
                                    Main.WindowState1 = FormWindowState.Normal
                                Case "Minimized"
                                    Main.WindowState1 = FormWindowState.Minimized
                                Case "Maximized"
                                    Main.WindowState1 = FormWindowState.Maximized
                            End Select
                        Case "WINDOW BOUNDS"
                            ' Exactly four numbers: left, top, width, height. All four at -1 mean
                            ' no saved bounds. Negative left and top become 0.
                            MultipleValuesPR = params.Split(","c)
                            If MultipleValuesPR.Length = 4 AndAlso IsNumericStr(MultipleValuesPR(0)) AndAlso IsNumericStr(MultipleValuesPR(1)) AndAlso
                                    IsNumericStr(MultipleValuesPR(2)) AndAlso IsNumericStr(MultipleValuesPR(3)) AndAlso params <> "-1,-1,-1,-1" Then
                                Me.Left = Math.Max(0, CInt(MultipleValuesPR(0)))
                                Me.Top = Math.Max(0, CInt(MultipleValuesPR(1)))
                                Me.Width = CInt(MultipleValuesPR(2))
                                Me.Height = CInt(MultipleValuesPR(3))
                            End If
                        Case "GRAPHS WINDOW STATE"
                            Select Case params
                                Case "Normal"
                                    Main.FrmGraphsWindowState = FormWindowState.Normal
                                Case "Minimized"
                                    Main.FrmGraphsWindowState = FormWindowState.Minimized
                                Case "Maximized"
                                    Main.FrmGraphsWindowState = FormWindowState.Maximized
                            End Select
                        Case "GRAPHS WINDOW BOUNDS"
                            MultipleValuesPR = params.Split(","c)
                            If MultipleValuesPR.Length = 4 AndAlso IsNumericStr(MultipleValuesPR(0)) AndAlso IsNumericStr(MultipleValuesPR(1)) AndAlso
                                    IsNumericStr(MultipleValuesPR(2)) AndAlso IsNumericStr(MultipleValuesPR(3)) Then
                                Main.FrmGraphsLocation = New Point(CInt(MultipleValuesPR(0)), CInt(MultipleValuesPR(1)))
                                Main.FrmGraphsSize = New Size(CInt(MultipleValuesPR(2)), CInt(MultipleValuesPR(3)))
                            End If
                        Case "PERFORMANCE GRAPHS"
                            Test_CheckBox2.Checked = (params = "True")
                        Case "ALWAYS ON TOP"
                            CheckBox9.Checked = (params = "True")
                        Case "TAB INDEX"
                            ' The saved value is a tab page Name. If no page matches, the selected
                            ' tab stays as it is.
                            For Each t As TabPage In TabControl1.TabPages
                                If t.Name = params Then TabControl1.SelectedTab = t
                            Next
                        Case "TAB INDEX2"
                            For Each t As TabPage In TabControl2.TabPages
                                If t.Name = params Then TabControl2.SelectedTab = t
                            Next
                        Case "TAB INDEX3"
                            For Each t As TabPage In TabControl3.TabPages
                                If t.Name = params Then TabControl3.SelectedTab = t
                            Next
                        Case "TAB INDEX4"
                            For Each t As TabPage In DmTabControl1.TabPages
                                If t.Name = params Then DmTabControl1.SelectedTab = t
                            Next
                        Case "MILITARY TIME"
                            CheckBox8.Checked = (params = "True")
                        Case "DATE FORMAT"
                            If params <> String.Empty Then ComboBox25.Text = params
                        Case "MINIMIZE NOTIFICATION AREA"
                            CheckBox10.Checked = (params = "True")
                        Case "TEXT NOTIFICATION AREA"
                            CheckBox2.Checked = (params = "True")
                        Case "CLOSE PROMPT"
                            CheckBox11.Checked = (params = "True")
                        Case "DONT SHOW CLIENT CONNECTED MESSAGE"
                            CheckBox24.Checked = (params = "True")
                        Case "SCANNER DATA TO FILE"
                            CheckBox6.Checked = (params = "True")
                        Case "SHOW PASSWORDS"
                            CheckBox32.Checked = (params = "True")
                        Case "RSSI S-METER BARS"
                            CheckBox36.Checked = (params = "True")
                        Case "SYSTEM SITE NAMES"
                            If params <> String.Empty Then ComboBox15.Text = params
                        Case "START UP SOURCE CLIENT AUTO CONNECT"
                            CheckBox13.Checked = (params = "True")
                        Case "START UP WEB SERVER AUTO START"
                            CheckBox5.Checked = (params = "True")
                        Case "START UP WAIT FOR INTERNET CONNECTION"
                            CheckBox35.Checked = (params = "True")
                        Case "START UP DISPLAY CHECK"
                            CheckBox20.Checked = (params = "True")
                        Case "CHECK FOR NEWER VERSION"
                            CheckBox14.Checked = (params = "True")
                        Case "DARK MODE"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 2 Then Main.DarkModeMode = CInt(params)
                        Case "ICON COLOR"
                            ' Applied after the loop, once SelectedIcon is known, because a change
                            ' of ComboBox21 rebuilds the icon at once.
                            If params <> String.Empty Then IconColor = params
                        Case "SHOW ACTIVITY ICON"
                            CheckBox26.Checked = (params = "True")
                        Case "DISPLAY ACTIVITY COLOR"
                            If params <> String.Empty AndAlso params <> "Empty" Then ActivityColor = params
                        Case "SELECTED ICON FILE NAME"
                            If params <> String.Empty Then Main.SelectedIcon = params
                        Case "CUSTOM CAPTION"
                            If params <> String.Empty Then TextBox17.Text = params
                        Case "SCANNER TYPE"
                            If params <> String.Empty Then ComboBox11.Text = params
                        Case "COMM PORT"
                            If params <> String.Empty Then comPort = params
                        Case "BAUD RATE"
                            If IsNumericStr(params) Then ComboBox13.Text = params
                        Case "URL DATA"
                            If params <> String.Empty Then Main.URLDataList.Add(params)
                        Case "URL AUDIO"
                            If params <> String.Empty Then Main.URLAudioList.Add(params)
                        Case "URL AUDIO GAIN"
                            CheckBox102.Checked = (params = "True")
                        Case "URL AUDIO LOG"
                            Main.URLAudioLog = (params = "True")
                        Case "URL AUDIO LOSS SHOW RESTART SCANNER"
                            Main.URLAudioLossShowFrmRestartScanner = (params = "True")
                        Case "PROTOCOL COMMAND"
                            If params <> String.Empty Then Test_ComboBox1.Items.Add(params)
                        Case "GET MY IP ADDRESS"
                            If params <> String.Empty Then Main.GetMyIPAddress = params
                        Case "INTERNET CHECK ADDRESS"
                            If params <> String.Empty Then Main.InternetCheckAddress = params

                        Case "SOURCE CLIENT DEVICE ID"
                            If params <> String.Empty Then Main.WaveInIDSC = params
                        Case "SOURCE CLIENT CHANNELS"
                            If params <> String.Empty Then Main.ChannelsSC = params
                        Case "SOURCE CLIENT SAMPLESPERSEC"
                            If IsNumericStr(params) Then Main.SampleRateSC = CInt(params)
                        Case "SOURCE CLIENT MP3 BITRATE"
                            If IsNumericStr(params) Then Main.mp3BitRateSC = CInt(params)
                        Case "SOURCE CLIENT LEFT LINE LEVEL"
                            ' Line-in levels are accepted only from 0 to 30, the sliders' range.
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
                        Case "SOURCE CLIENT SERVER STREAM ID"
                            If params <> String.Empty Then TextBox23.Text = params
                        Case "SOURCE CLIENT SERVER PASSWORD"
                            If params <> String.Empty Then TextBox4.Text = params
                        Case "SOURCE CLIENT STREAM NAME"
                            If params <> String.Empty Then TextBox5.Text = params
                        Case "SOURCE CLIENT DESC"
                            If params <> String.Empty Then TextBox6.Text = params
                        Case "SOURCE CLIENT GENRE"
                            If params <> String.Empty Then ComboBox2.Text = params
                        Case "SOURCE CLIENT HOMEPAGE"
                            If params <> String.Empty Then TextBox7.Text = params
                        Case "SOURCE CLIENT AUTOSTART"
                            CheckBox1.Checked = (params = "True")
                        Case "SOURCE CLIENT METADATAINBAND"
                            Main.MetadataInband = (params = "True")
                        Case "SOURCE CLIENT FEEDID"
                            If params <> String.Empty Then Label22.Text = params
                        Case "SOURCE CLIENT PEAK LISTENERS"
                            If IsNumericStr(params) Then Main.PeakListenersSC = CInt(params)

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
                        Case "WEB SERVER HTML HEAD TITLE"
                            If params <> String.Empty Then TextBox25.Text = params
                        Case "WEB SERVER SERVE FOLDER"
                            If params <> String.Empty Then Label112.Text = params
                        Case "WEB SERVER ALWAYS SERVE STREAM DESCRIPTION"
                            CheckBox21.Checked = (params = "True")
                        Case "WEB SERVER PASSWORD PROTECT AUDIO"
                            If params <> String.Empty Then TextBox14.Text = params
                        Case "WEB SERVER SERVERPASSWORD"
                            If params <> String.Empty Then TextBox21.Text = params
                        Case "WEB SERVER ADMINPASSWORD"
                            If params <> String.Empty Then TextBox20.Text = params
                        Case "WEB SERVER HTTPS"
                            ' Values other than "1" or "2" leave the default radio button selected.
                            Select Case params
                                Case "1"
                                    RadioButton21.Checked = True
                                Case "2"
                                    RadioButton22.Checked = True
                            End Select
                        Case "WEB SERVER REDIRECT HTTP TO HTTPS"
                            CheckBox15.Checked = (params = "True")
                        Case "WEB SERVER CERTIFICATE TYPE"
                            Select Case params
                                Case "1"
                                    RadioButton23.Checked = True
                                Case "2"
                                    RadioButton24.Checked = True
                                Case "3"
                                    RadioButton25.Checked = True
                            End Select
                        Case "LETS ENCRYPT DOMAIN"
                            If params <> String.Empty Then TextBox27.Text = params
                        Case "LETS ENCRYPT AUTO RENEWAL"
                            DmCheckBox1.Checked = (params = "True")
                        Case "USER CERTIFICATE PUBLIC KEY FILE"
                            If params <> String.Empty Then MyTextBox3DBorder4.Text = params
                        Case "USER CERTIFICATE PRIVATE KEY FILE"
                            If params <> String.Empty Then MyTextBox3DBorder5.Text = params
                        Case "USER CERTIFICATE PRIVATE KEY PASSWORD"
                            If params <> String.Empty Then TextBox123.Text = params
                        Case "SELF-SIGNED DOMAIN"
                            If params <> String.Empty Then TextBox50.Text = params
                        Case "WEB SERVER PEAK LISTENERS"
                            If IsNumericStr(params) Then Main.PeakListenersWS = CInt(params)

                        Case "METADATA SOURCE"
                            If IsNumericStr(params) Then Main.MetaDataSource = CInt(params)
                        Case "METADATA PROGRAM LOCATION"
                            If params <> String.Empty Then Main.MetaDataOtherProgramLocation = params
                        Case "METADATA FILE NAME"
                            If params <> String.Empty Then Main.MetaDataFile = params
                        Case "METADATA FILE OPTION"
                            If IsNumericStr(params) AndAlso CInt(params) < ComboBox16.Items.Count Then ComboBox16.SelectedIndex = CInt(params)
                        Case "METADATA CUSTOM FORMAT"
                            ' "BLANK" is how an empty custom format is stored. An empty value
                            ' would keep the "%C" default instead.
                            If params = "BLANK" Then
                                Main.MetadataCustomFormat = String.Empty
                            ElseIf params <> String.Empty Then
                                Main.MetadataCustomFormat = params
                            End If
                        Case "METADATA SHOW SCANNING TAG"
                            Main.MetaDataShowScanningTag = (params = "True")
                        Case "METADATA SCANNING TAG"
                            If params <> String.Empty Then Main.MetaDataScanningTag = params
                        Case "METADATA REMOVE TEXT"
                            If params <> String.Empty Then TextBox24.Text = params

                        Case "LEFT SPEAKER OUT"
                            ' Speaker output levels are accepted only from 0 to 60, the sliders'
                            ' range.
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 61 Then Main.LeftSpeakerOut = CInt(params)
                        Case "RIGHT SPEAKER OUT"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) < 61 Then Main.RightSpeakerOut = CInt(params)
                        Case "AUDIO TEST SERVICE"
                            If params <> String.Empty Then Main.AudioTestService = params
                        Case "AUDIO TEST TONE TYPE"
                            If params <> String.Empty Then Main.TestToneType = params
                        Case "AUDIO TEST TONE LEVEL"
                            ' -90 to 0 dB, the level slider's range.
                            If IsNumericStr(params) AndAlso CInt(params) > -91 AndAlso CInt(params) < 1 Then Main.TestToneLevel = CInt(params)
                        Case "AUDIO TEST TONE FREQUENCY"
                            ' 50 to 4000 Hz, the frequency sliders' range.
                            If IsNumericStr(params) AndAlso CInt(params) > 49 AndAlso CInt(params) < 4001 Then Main.TestToneFrequency = CInt(params)
                        Case "AUDIO TEST AMPLIFY LEVEL"
                            If IsNumericStr(params) AndAlso CInt(params) > -1 AndAlso CInt(params) <= TrackBar509.Maximum Then Main.TestAmplifyLevel = CInt(params)
                        Case "AUDIO MONITOR SOURCE"
                            Main.MonitorSource = (params = "True")
                        Case "AUDIO MONITOR LONG LEVELS"
                            Main.MonitorLongLevel = (params = "True")
                        Case "AUDIO MONITOR HOT LEVELS"
                            Main.MonitorHotlevel = (params = "True")
                        Case "AUDIO MONITOR CLIPPING"
                            Main.MonitorClipping = (params = "True")
                        Case "AUDIO MONITOR TIME"
                            If IsNumericStr(params) Then Main.MonitorTime = CInt(params)
                        Case "AUDIO METER MODE"
                            If IsNumericStr(params) Then Main.LevelMeters = CInt(params)
                        Case "AUDIO INDICATOR TEXT MODE"
                            If IsNumericStr(params) Then Main.LevelIndicators = CInt(params)
                        Case "AUDIO LOOPBACK"
                            Main.AudioLoopback = (params = "True")
                        Case "AUDIO CAPTURE TONE"
                            CheckBox17.Checked = (params = "True")
                        Case "PLAYBACK LEVEL MOVE TOGETHER"
                            CheckBox19.Checked = (params = "True")
                        Case "AUDIO SCOPE MODE"
                            If IsNumericStr(params) Then Main.ScopeMode = CInt(params)
                        Case "AUDIO SCOPE COLOR"
                            If params <> String.Empty AndAlso params <> "Empty" Then Main.AudioScopeColor = Color.FromName(params)
                        Case "SCALE AMPLITUDE"
                            CheckBox3.Checked = (params = "True")
                        Case "AUDIO SCOPE SHOW RED PEAK"
                            CheckBox4.Checked = (params = "True")
                        Case "AUDIO SCOPE FREQUENCY MARKER"
                            ' FrmMain_Resize sets the slider's range from the scope's width; Load runs
                            ' it after this, so it runs here first for the saved position to fit.
                            If IsNumericStr(params) Then
                                FrmMain_Resize(Nothing, Nothing)
                                TrackBar14.Value = CInt(params)
                            End If
                        Case "NOTCH FILTERS"
                            ' This key may appear many times. Each line is appended in file order.
                            Main.FiltersList.Add(params)
                    End Select
                End If
            Next
        End If

        ' The colour lists are completed in Load after this, so a saved colour that is not in the
        ' designed list is added now; Load then skips it as already present.
        If ComboBox21.FindStringExact(IconColor) = -1 AndAlso Color.FromName(IconColor).IsKnownColor Then ComboBox21.Items.Add(IconColor)
        ComboBox21.Text = IconColor
        If ComboBox22.FindStringExact(ActivityColor) = -1 AndAlso Color.FromName(ActivityColor).IsKnownColor Then ComboBox22.Items.Add(ActivityColor)
        ComboBox22.Text = ActivityColor

        ' Controls are filled after the loop so they show either the loaded value or the default.
        Label20.Text = CStr(Main.PeakListenersSC)
        Label41.Text = CStr(Main.PeakListenersWS)

        TextBox15.Text = Main.MetadataCustomFormat
        CheckBox7.Checked = Main.MetaDataShowScanningTag
        TextBox16.Text = Main.MetaDataScanningTag
        ' The scanning tag box is editable only while the show-scanning-tag option is checked.
        TextBox16.Enabled = CheckBox7.Checked
        If Main.MetaDataFile <> String.Empty Then Label124.Text = "File:  " & Main.MetaDataFile.Trim
        If Test_ComboBox1.Items.Count > 0 Then Test_ComboBox1.SelectedIndex = 0

        ' These handlers run only on a change, so the globals they keep are set here as well, in
        ' case a saved value equals the control's designed value.
        Main.MilitaryTime = CheckBox8.Checked
        Main.MonthDayYearFormat = ComboBox25.Text
        Main.ShowPasswords = CheckBox32.Checked
        Main.URLAudioGain = CheckBox102.Checked
        Main.MetaDataFilter = TextBox24.Text
        Main.MetaDataFileOption = ComboBox16.SelectedIndex

    End Sub

End Class
