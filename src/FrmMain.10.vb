Option Compare Text

Imports ProScan1.Common_PS_RF

Imports System.Text
Imports System.Math
Imports System.Web.HttpUtility
Imports System.Management
Imports Certes


Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Parses one status reply in the first format. GetTrunkMode on the MD field picks the branch.
    ''' In conventional mode a frequency is read only when a plus marker is present. In trunked mode
    ''' the talkgroup and frequency come from an ID field. Either way the result is then normalised
    ''' and matched against Main.ChannelLookupList to fill ChannelName.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_A3(ByVal InData As String)

        Dim Temp As String

        If Not GetTrunkMode(GetData(InData, "MD", 3, 2)) Then

            ' Without the plus marker the conventional branch writes nothing, so Frequency and
            ' Activity keep whatever values they already held.
            If GetData(InData, "+", 1, 1) = "+" Then

                Temp = String.Empty

                Temp = GetData(InData, "W", 6)

                If Temp.StartsWith("F") AndAlso Temp.Length > 4 Then

                    ' Worked example: a field "F01234567" gives Mid "01234567", Insert gives
                    ' "0123.4567", and TrimStart gives "123.4567". Only the eight characters after
                    ' the F are used.
                    Temp = Mid(Temp, 2, 8).Insert(4, ".").TrimStart("0")

                    Main.ScannerData1.Frequency = Temp.Trim

                    Main.ScannerData1.Activity = True

                End If

            End If

        Else

            Temp = String.Empty

            ' The "ID S " field is read only when the "ID E " field comes back empty. Otherwise
            ' Temp stays empty, the length test below fails, and no trunked data is written.
            If GetData(InData, "ID E ", 6) = String.Empty Then

                Temp = GetData(InData, "ID S ", 6)

            End If

            ' Needs at least 15 characters, digits in positions 8 to 15, and a space to split on.
            ' Example: "001234 08515625" splits into talkgroup "001234" and frequency text
            ' "08515625".
            If Temp.Length > 14 AndAlso IsNumericStr(Mid(Temp, 8, 8)) AndAlso Temp.Contains(" ") Then

                Dim aryTG() As String = Mid(Temp, 1, 15).Split(" ")

                If GetData(InData, "TB", 6, 2) = "LT" Then

                    ' For the LT bank type the talkgroup part is reformatted by FormatTGID_LTR
                    ' before it is stored.
                    aryTG(0) = FormatTGID_LTR(aryTG(0))

                End If

                Main.ScannerData1.TalkGroup = aryTG(0).Trim

                If aryTG(1).Length > 3 Then

                    ' Continuing the example, "08515625" becomes "0851.5625" and then "851.5625".
                    ' Parts of three characters or fewer leave Frequency unchanged.
                    aryTG(1) = aryTG(1).Insert(4, ".").TrimStart("0")

                    Main.ScannerData1.Frequency = aryTG(1).Trim

                End If

                If Main.ScannerData1.TalkGroup <> String.Empty Then

                    ' Activity is raised only when a talkgroup was actually stored, not when only
                    ' a frequency was found.
                    Main.ScannerData1.Activity = True

                End If

            End If

        End If

        ' Builds the lookup key. Leading spaces and zeros are always removed. Trailing zeros are
        ' removed only when there is a decimal point, so "0851.5000" becomes "851.5" while a
        ' talkgroup "1200" keeps its zeros.
        Dim FreqTalkGroup As String = GetFreqTGID()

        FreqTalkGroup = FreqTalkGroup.TrimStart(" ", "0")

        If FreqTalkGroup.Contains(".") Then

            FreqTalkGroup = FreqTalkGroup.TrimEnd(" ", "0")

        End If

        FreqTalkGroup = FreqTalkGroup.TrimEnd()

        If FreqTalkGroup <> String.Empty Then

            Dim FreqTalkGroupTemp As String = String.Empty

            Dim vInStr As Integer

            ' The scanner's bank is the first character of the TB field. It is compared with the
            ' letter derived from each record's BANK suffix.
            Dim TempBank = Mid(GetData(InData, "TB", 4), 1, 1)

            ' Each record is a key, a space, then a name, with an optional BANK=n suffix. The
            ' first matching record wins because of Exit For.
            For Each Rec As String In Main.ChannelLookupList

                vInStr = InStr(Rec, " ")

                If vInStr > -1 Then

                    Dim bank As String = String.Empty

                    ' A suffix BANK=1 to BANK=10 maps to letters A to J. The suffix is removed so
                    ' it does not end up in the channel name. BANK=1 cannot match a record ending
                    ' in BANK=10, because that record ends in 0.
                    If Rec.EndsWith("BANK=1") Then

                        bank = "A" : Rec = Rec.Replace("BANK=1", String.Empty)

                    ElseIf Rec.EndsWith("BANK=2") Then

                        bank = "B" : Rec = Rec.Replace("BANK=2", String.Empty)

                    ElseIf Rec.EndsWith("BANK=3") Then

                        bank = "C" : Rec = Rec.Replace("BANK=3", String.Empty)

                    ElseIf Rec.EndsWith("BANK=4") Then

                        bank = "D" : Rec = Rec.Replace("BANK=4", String.Empty)

                    ElseIf Rec.EndsWith("BANK=5") Then

                        bank = "E" : Rec = Rec.Replace("BANK=5", String.Empty)

                    ElseIf Rec.EndsWith("BANK=6") Then

                        bank = "F" : Rec = Rec.Replace("BANK=6", String.Empty)

                    ElseIf Rec.EndsWith("BANK=7") Then

                        bank = "G" : Rec = Rec.Replace("BANK=7", String.Empty)

                    ElseIf Rec.EndsWith("BANK=8") Then

                        bank = "H" : Rec = Rec.Replace("BANK=8", String.Empty)

                    ElseIf Rec.EndsWith("BANK=9") Then

                        bank = "I" : Rec = Rec.Replace("BANK=9", String.Empty)

                    ElseIf Rec.EndsWith("BANK=10") Then

                        bank = "J" : Rec = Rec.Replace("BANK=10", String.Empty)

                    End If

                    ' The key is the text up to and including the first space. It is normalised
                    ' exactly like FreqTalkGroup, so both sides compare in the same form.
                    FreqTalkGroupTemp = Mid(Rec, 1, vInStr)

                    FreqTalkGroupTemp = FreqTalkGroupTemp.TrimStart(" ", "0")

                    If FreqTalkGroupTemp.Contains(".") Then

                        FreqTalkGroupTemp = FreqTalkGroupTemp.TrimEnd(" ", "0")

                    End If

                    FreqTalkGroupTemp = FreqTalkGroupTemp.TrimEnd

                    ' A record without a bank suffix matches in any bank. A record with a suffix
                    ' matches only when its letter equals the scanner's bank.
                    If (bank = String.Empty OrElse TempBank = bank) AndAlso FreqTalkGroupTemp = FreqTalkGroup Then

                        Main.ScannerData1.ChannelName = Mid(Rec, vInStr + 1).Trim : Exit For

                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Parses a reply in the second format, ignoring replies shorter than 100 characters. The STS
    ''' field is split on commas into DataField and the GLG field into GLG. Later sections fall back
    ''' on the display lines in DataField when GLG or PWR left values empty or zero. Static locals
    ''' remember the previous poll, so the DMR slot, unit IDs, alert colour and tone-out data are
    ''' cleared whenever activity stops or the frequency or talkgroup changes.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_B(ByVal InData As String)

        If InData.Length < 100 Then Exit Sub

        Dim InDataSTS As String = GetData(InData, "STS,", 5)

        Dim DataField() As String = InDataSTS.Split(",")

        Dim TagID As String = String.Empty

        Dim ToneValue As String

        For Each Temp As String In DataField

            ' Takes the first "ID:" field that is not a dashed placeholder. That value is used
            ' later only when GLG's first field is empty.
            If Temp.StartsWith("ID:") AndAlso Not Temp.StartsWith("ID:-") Then

                TagID = Temp.Replace("ID:", String.Empty).Trim : Exit For

            End If

        Next

        'Global Line Information

        Dim GLG() As String = GetData(InData, "GLG,", 5).Split(",")

        ' At least eight fields are needed because indices up to 7 are read. GLG(7) of "1" can
        ' only raise Activity; this block never lowers it.
        If GLG IsNot Nothing AndAlso GLG.Length > 7 Then

            If GLG(7) = "1" Then Main.ScannerData1.Activity = True

            GLG(0) = GLG(0).Replace("ID:", String.Empty).Trim()

            ' PWR is used here to tell a frequency from a talkgroup. An eight-character value
            ' without a dash counts as a frequency only when it equals PWR's second field.
            Dim FLS() As String = GetData(InData, "PWR,", 5).Split(",")

            ' Branch order: a value with a decimal point goes through FormatFreq1. An
            ' eight-character value confirmed by PWR goes through FormatFreq. Anything else is
            ' stored as the talkgroup, with TagID used when the value is empty.
            If GLG(0).Contains(".") Then

                Main.ScannerData1.Frequency = FormatFreq1(GLG(0)).Trim()

            ElseIf GLG(0).Length = 8 AndAlso Not GLG(0).Contains("-") AndAlso FLS IsNot Nothing AndAlso FLS.Length = 2 AndAlso FLS(1) = GLG(0) Then

                Main.ScannerData1.Frequency = FormatFreq(GLG(0)).Trim()

            Else

                If GLG(0) = String.Empty AndAlso TagID <> String.Empty Then

                    GLG(0) = TagID

                End If

                Main.ScannerData1.TalkGroup = GLG(0).Trim()

            End If

            Main.ScannerData1.SystemName = GLG(4).Trim()

            Main.ScannerData1.GroupName = GLG(5).Trim()

            Main.ScannerData1.ChannelName = GLG(6).Trim()

            ' Fallback channel name from display field 5. It applies only when GLG gave no name,
            ' the field is exactly 16 characters, and positions 11 and 12 read "CH". The trimmed
            ' text from position 13 on becomes the name.
            If DataField(5).Length = 16 AndAlso DataField(5).Substring(11, 2) = "CH" AndAlso DataField(5).Substring(13).Trim <> String.Empty AndAlso Main.ScannerData1.ChannelName = String.Empty Then

                Main.ScannerData1.ChannelName = DataField(5).Substring(13).Trim()

            End If

            ToneValue = String.Empty

            ' A nonzero GLG(3) is converted by ImportValidationToneConversion_B. A result
            ' containing a dot is stored with prefix "C " and any other result with "D ". The
            ' results "Off" and "Search" are stored without a prefix.
            If GLG(3) <> "0" AndAlso GLG(3).Trim <> String.Empty Then

                ToneValue = ImportValidationToneConversion_B(GLG(3).Trim)

                If ToneValue <> "Off" AndAlso ToneValue <> "Search" Then

                    If ToneValue.Contains(".") Then

                        Main.ScannerData1.Tone = "C " + ToneValue.Trim

                    Else

                        Main.ScannerData1.Tone = "D " + ToneValue.Trim

                    End If

                Else

                    Main.ScannerData1.Tone = ToneValue.Trim

                End If

            Else

                If GLG.Length > 11 Then

                    ' Otherwise GLG(11) is used, with "NONE" removed. It must be a hex string to
                    ' be considered.
                    ToneValue = GLG(11).Replace("NONE", String.Empty).Trim

                    If ToneValue <> String.Empty AndAlso IsNumericHexStr(ToneValue) Then

                        If ToneValue.Length = 1 OrElse ToneValue.Length = 2 OrElse ToneValue.Length = 3 Then

                        ElseIf ToneValue.Length = 4 Then

                            If ToneValue.StartsWith("10") Then

                                ' A four-character value starting "10" gives "CC " plus its last
                                ' hex digit in decimal. For example, "100A" gives "CC 10" and
                                ' "1007" gives "CC 7".
                                Main.ScannerData1.Tone = "CC " + ToneValue.Substring(3, 1).Replace("A", "10").Replace("B", "11").Replace("C", "12").Replace("D", "13").Replace("E", "14").Replace("F", "15")

                            ElseIf ToneValue.StartsWith("8") Then

                                If IsNumericStr(ToneValue) Then

                                    Dim tempnum As Integer = CInt(ToneValue)

                                    ' Decimal values from 8192 to 8255 give "R " plus the offset
                                    ' from 8192, so 8200 gives "R 8". The values 8190 and 8256
                                    ' give "A 0", and 8191 and 8257 give "A 1". Other decimal
                                    ' values give "U1 ". Non-decimal hex gives "U2 ", and other
                                    ' leading digits give "U3 ".
                                    If tempnum > 8191 AndAlso tempnum < 8256 Then

                                        Main.ScannerData1.Tone = "R " & (tempnum - 8192)

                                    Else

                                        If tempnum = 8190 OrElse tempnum = 8256 Then

                                            Main.ScannerData1.Tone = "A " & 0

                                        ElseIf tempnum = 8191 OrElse tempnum = 8257 Then

                                            Main.ScannerData1.Tone = "A " & 1

                                        Else

                                            Main.ScannerData1.Tone = "U1 " + ToneValue

                                        End If

                                    End If

                                Else

                                    Main.ScannerData1.Tone = "U2 " + ToneValue

                                End If

                            Else

                                Main.ScannerData1.Tone = "U3 " + ToneValue

                            End If

                        End If

                    End If

                End If

            End If

            ' Modulation is taken from GLG(1) on every parse that has enough fields, before the
            ' close-call block may override it.
            Main.ScannerData1.Modulation = GLG(1).Trim

        End If

        If Main.ScannerData1.Activity AndAlso Main.ScannerData1.Tone = String.Empty Then

            ' Last tone fallback, used while active with no tone yet. DataField(7) is searched for
            ' a fixed three-character marker, and the hex text after it is stored with prefix "N
            ' ".
            Dim LineType As Integer = DataField(7).IndexOf(Chr(212) + Chr(213) + Chr(214))

            If LineType > -1 Then

                ToneValue = DataField(7).Substring(LineType + 3).Trim

                If ToneValue <> String.Empty AndAlso IsNumericHexStr(ToneValue) Then

                    Main.ScannerData1.Tone = "N " + ToneValue

                End If

            End If

        End If

        'Global Trunking Information

        If GLG IsNot Nothing AndAlso GLG.Length > 10 Then

            Dim TGACTS1 As String = String.Empty
            Dim TGACTS2 As String = String.Empty

            ' Fields 9 and 10 are kept only when numeric. They are appended to the current
            ' NumberTagTune, with " - " inserted before the second.
            If IsNumericStr(GLG(9).Trim) Then TGACTS1 = GLG(9).Trim
            If IsNumericStr(GLG(10).Trim) Then TGACTS2 = GLG(10).Trim

            If TGACTS1 <> String.Empty Then Main.ScannerData1.NumberTagTune += TGACTS1
            If TGACTS2 <> String.Empty Then Main.ScannerData1.NumberTagTune += " - " + TGACTS2

        End If

        'Signal Strength

        Dim SigStrength() As String = GetData(InData, "PWR,", 5).Split(",")

        ' A PWR field with exactly two parts always overwrites Frequency through FormatFreq, even
        ' if GLG already set it. The first part becomes RSSI1.
        If SigStrength IsNot Nothing AndAlso SigStrength.Length = 2 Then

            Main.ScannerData1.RSSI1 = SigStrength(0).Trim

            Main.ScannerData1.Frequency = FormatFreq(SigStrength(1).Trim)

        End If

        'Frequency Validation

        If Main.ScannerData1.Frequency = String.Empty OrElse Main.ScannerData1.Frequency.StartsWith("0.") Then

            ' An empty frequency, or one starting "0.", counts as missing. DataField(7) is
            ' accepted when its fifth character is a dot and its tenth a space. For example,
            ' "0851.5625 x" yields "0851.5625".
            ToneValue = DataField(7)

            If ToneValue.Length > 9 AndAlso ToneValue.Substring(4, 1) = "." AndAlso ToneValue.Substring(9, 1) = " " Then

                ToneValue = ToneValue.Substring(0, 9)

                If IsNumericStr(ToneValue) Then Main.ScannerData1.Frequency = ToneValue.Trim

            End If

        End If

        If Main.ScannerData1.Frequency = String.Empty OrElse Main.ScannerData1.Frequency.StartsWith("0.") Then

            ' Same test on DataField(5), which must instead have "MHz " right after the nine
            ' frequency characters.
            ToneValue = DataField(5)

            If ToneValue.Length > 12 AndAlso ToneValue.Substring(4, 1) = "." AndAlso ToneValue.Substring(9, 4) = "MHz " Then

                ToneValue = ToneValue.Substring(0, 9)

                If IsNumericStr(ToneValue) Then Main.ScannerData1.Frequency = ToneValue.Trim

            End If

        End If

        'Talkgroup Lookup

        If Main.ScannerData1.Activity AndAlso Main.ScannerData1.TalkGroup = String.Empty AndAlso DataField(5).StartsWith("ID:") AndAlso Not DataField(5).Contains("--------") Then

            ' Talkgroup fallback from display field 5, used while active with no talkgroup. A
            ' dashed placeholder is never taken.
            Main.ScannerData1.TalkGroup = DataField(5).Replace("ID:", String.Empty).Trim

        End If

        'Close Call

        If Not Main.ScannerData1.Activity AndAlso InData.Contains("GLG,,,,,") AndAlso Main.ScannerData1.SystemName = String.Empty Then

            ' Close call is checked only when idle, GLG is entirely empty and no system name was
            ' set. It fires on "Close Call" with a numeric frequency, or on "CC Found" alone.
            Dim CCFreq As String = DataField(5).Replace("MHz", String.Empty).Trim

            If (DataField(3).StartsWith("Close Call") AndAlso IsNumericStr(CCFreq)) OrElse (DataField(3).StartsWith("CC Found")) Then

                Main.ScannerData1.Activity = True

                Main.ScannerData1.SystemName = "Close Call"

                If (Main.ScannerData1.Frequency = String.Empty OrElse Main.ScannerData1.Frequency.StartsWith("0.")) AndAlso IsNumericStr(CCFreq) Then Main.ScannerData1.Frequency = CCFreq

                ' Code page 28591 maps each character below 256 to one byte, so display markers
                ' can be compared as byte values. Bytes 1 to 4 are matched against fixed sequences
                ' to choose a modulation label. No match leaves Modulation as GLG set it.
                Dim CData() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(DataField(7))

                If CData(1) = 152 AndAlso CData(2) = 153 AndAlso CData(3) = 154 Then

                    Main.ScannerData1.Modulation = "AM"

                ElseIf CData(1) = 155 AndAlso CData(2) = 156 AndAlso CData(3) = 154 Then

                    Main.ScannerData1.Modulation = "FM"

                ElseIf CData(1) = 155 AndAlso CData(2) = 156 AndAlso CData(3) = 185 AndAlso CData(4) = 186 Then

                    Main.ScannerData1.Modulation = "FMB"

                ElseIf CData(1) = 157 AndAlso CData(2) = 158 AndAlso CData(3) = 156 AndAlso CData(4) = 154 Then

                    Main.ScannerData1.Modulation = "NFM"

                ElseIf CData(1) = 159 AndAlso CData(2) = 160 AndAlso CData(3) = 156 AndAlso CData(4) = 154 Then

                    Main.ScannerData1.Modulation = "WFM"

                End If

            End If

        End If

        'Signal Strength

        Dim SgnlStrngth As String = "0"

        ' Signal bars are read from the character codes at positions 18 and 19 of the STS text and
        ' mapped to "1" to "5". Any other code, or a shorter text, leaves "0".
        If InDataSTS.Length > 19 Then

            If Asc(Mid(InDataSTS, 18, 1)) = 166 Then

                SgnlStrngth = "1"

            ElseIf Asc(Mid(InDataSTS, 18, 1)) = 167 Then

                SgnlStrngth = "2"

            ElseIf Asc(Mid(InDataSTS, 18, 1)) = 168 AndAlso Asc(Mid(InDataSTS, 19, 1)) = 169 Then

                SgnlStrngth = "3"

            ElseIf Asc(Mid(InDataSTS, 18, 1)) = 170 AndAlso Asc(Mid(InDataSTS, 19, 1)) = 171 Then

                SgnlStrngth = "4"

            ElseIf Asc(Mid(InDataSTS, 18, 1)) = 172 AndAlso Asc(Mid(InDataSTS, 19, 1)) = 173 Then

                SgnlStrngth = "5"

            End If

        End If

        Main.ScannerData1.RSSI2 = SgnlStrngth

        ' RSSI2 is always written. RSSI1 falls back to it only when PWR supplied no value.
        If Main.ScannerData1.RSSI1 = String.Empty Then Main.ScannerData1.RSSI1 = Main.ScannerData1.RSSI2

        'Activity Reset

        If Main.ScannerData1.Frequency.Replace("0", String.Empty).Replace(".", String.Empty).Trim = String.Empty AndAlso Main.ScannerData1.TalkGroup = String.Empty Then

            ' A frequency made only of zeros, dots and spaces, such as "0.0000", with no talkgroup
            ' clears Activity. This overrides every earlier section and drives all the activity
            ' checks below.
            Main.ScannerData1.Activity = False

        End If

        'Last Radio ID Number/Channel

        Select Case Main._RadioType

            ' Static locals keep their values between calls. A slot shown as "Slot1" or "Slot2"
            ' becomes "/1" or "/2". It keeps being reported on later polls of the same frequency
            ' until activity stops or the frequency changes.
            Case Main.RadioType.BCD325P2, Main.RadioType.BCD996P2

                Static LastRadioIDTG As String = String.Empty
                Static LastRadioID As String = String.Empty

                If Not Main.ScannerData1.Activity OrElse LastRadioID <> Main.ScannerData1.Frequency Then

                    LastRadioIDTG = String.Empty

                End If

                LastRadioID = Main.ScannerData1.Frequency

                If Main.ScannerData1.Activity Then

                    Dim TempLineSplit As String = DataField(7).Trim

                    If TempLineSplit = "Slot1" OrElse TempLineSplit = "Slot2" Then

                        LastRadioIDTG = "/" + TempLineSplit.Replace("Slot", String.Empty)

                    End If

                    If LastRadioIDTG <> String.Empty Then

                        Main.ScannerData1.DMRSlot = LastRadioIDTG.Trim

                    End If

                End If

        End Select

        'ID Search

        Select Case Main._RadioType

            Case Main.RadioType.BC346XT, Main.RadioType.BC346XTC,
                 Main.RadioType.BCD325P2, Main.RadioType.BCD396XT,
                 Main.RadioType.BCD996P2, Main.RadioType.BCD996XT,
                 Main.RadioType.BCT15X

                Static LastSearchFreq As String = String.Empty
                Static LastSearchTalkGroup As String = String.Empty

                ' Unit IDs are kept only while still active on the same frequency and talkgroup as
                ' the previous poll. Otherwise both are cleared.
                If Main.ScannerData1.Activity AndAlso LastSearchFreq = Main.ScannerData1.Frequency AndAlso LastSearchTalkGroup = Main.ScannerData1.TalkGroup Then

                Else

                    Main.ScannerData1.UID1 = String.Empty : Main.ScannerData1.UID2 = String.Empty

                End If

                LastSearchFreq = Main.ScannerData1.Frequency

                LastSearchTalkGroup = Main.ScannerData1.TalkGroup

                If Main.ScannerData1.Activity Then

                    ' After "UID:", 8 characters are taken starting five past the match. Failing
                    ' that, 15 characters after ",%" are taken. UIDLookup runs only when UID1
                    ' actually changes, which avoids repeating lookups on every poll.
                    Dim LineType As Integer = InStr(InDataSTS, "UID:", CompareMethod.Text)

                    If LineType > 0 Then

                        If Main.ScannerData1.UID1 <> Mid(InDataSTS, LineType + 5, 8).Trim Then

                            Main.ScannerData1.UID1 = Mid(InDataSTS, LineType + 5, 8).Trim

                            UIDLookup()

                        End If

                    Else

                        LineType = InStr(InDataSTS, ",%", CompareMethod.Text)

                        If LineType > 0 Then

                            If Main.ScannerData1.UID1 <> Mid(InDataSTS, LineType + 2, 15).Trim Then

                                Main.ScannerData1.UID1 = Mid(InDataSTS, LineType + 2, 15).Trim

                                UIDLookup()

                            End If

                        End If

                    End If

                    ' Anything from "Tag:" onward is cut off, and the lookup is repeated for the
                    ' shortened ID.
                    LineType = Main.ScannerData1.UID1.IndexOf("Tag:")

                    If LineType > -1 Then

                        If Main.ScannerData1.UID1 <> Main.ScannerData1.UID1.Substring(0, LineType).Trim Then

                            Main.ScannerData1.UID1 = Main.ScannerData1.UID1.Substring(0, LineType).Trim

                            UIDLookup()

                        End If

                    End If

                    ' A UID1 holding the "<F+SYS to SCAN>" prompt text is not an ID, so both unit
                    ' ID fields are cleared.
                    If Main.ScannerData1.UID1.Contains("<F+SYS to SCAN>") Then

                        Main.ScannerData1.UID1 = String.Empty : Main.ScannerData1.UID2 = String.Empty

                    End If

                End If

        End Select

        'Backlight Control

        Dim TempBoxColor As String = String.Empty

        Dim TempAlertColor As String = String.Empty

        ' The colour name is the second-to-last STS field. Only the seven listed names are
        ' accepted, and GREEN is renamed LIME.
        TempAlertColor = DataField(DataField.Length - 2)

        Select Case TempAlertColor.ToUpper

            Case "BLUE", "RED", "MAGENTA", "GREEN", "CYAN", "YELLOW", "WHITE"

                TempBoxColor = TempAlertColor.Replace("GREEN", "LIME")

        End Select

        ' The static dictionary counts every colour seen since the first call. AlertColor is set
        ' only when the current colour differs from GetBackLightColor's result for those counts
        ' and more than one colour has been seen.
        Static BoxColorList As Dictionary(Of String, Long) = New Dictionary(Of String, Long)

        If TempBoxColor <> String.Empty Then

            If Not BoxColorList.ContainsKey(TempBoxColor) Then BoxColorList.Add(TempBoxColor, 0)

            BoxColorList(TempBoxColor) += 1

        End If

        Dim GetBackLightValue As String = GetBackLightColor(BoxColorList)

        If GetBackLightValue <> TempBoxColor AndAlso BoxColorList.Count > 1 Then

            Main.ScannerData1.AlertColor = TempBoxColor

        End If

        Static LastFreq As String
        Static LastTalkGroup As String = String.Empty

        If Main.ScannerData1.AlertColor <> String.Empty Then Main.ScannerData1.AlertColor1 = Main.ScannerData1.AlertColor

        ' AlertColor1 mirrors AlertColor but is cleared unless activity continues on the same
        ' frequency and talkgroup as the last poll.
        If Main.ScannerData1.Activity AndAlso LastFreq = Main.ScannerData1.Frequency AndAlso LastTalkGroup = Main.ScannerData1.TalkGroup Then

        Else

            Main.ScannerData1.AlertColor1 = String.Empty

        End If

        LastFreq = Main.ScannerData1.Frequency

        LastTalkGroup = Main.ScannerData1.TalkGroup

        'Tone Out

        Dim ToneOutA As String
        Dim ToneOutB As String

        Static Toneout1 As String
        Static Toneout2 As String

        ' While the display shows Tone-Out Hold and activity is on, tones A and B are read from
        ' fields 9 and 11. The labels, " 0.0" and "Hz" are stripped from them. The remembered pair
        ' changes only when both tones are present. Any other display state clears the pair.
        If DataField(3).Contains("Tone-Out Hold") Then ' Tone-Out Hold / Tone-Out Clear

            If Main.ScannerData1.Activity Then

                ToneOutA = String.Empty
                ToneOutB = String.Empty

                If DataField(9).Contains("A :") Then ToneOutA = DataField(9).Replace("A :", String.Empty).Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim

                If DataField(11).Contains("B :") Then ToneOutB = DataField(11).Replace("B :", String.Empty).Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim

                If ToneOutA <> String.Empty AndAlso ToneOutB <> String.Empty Then

                    Toneout1 = ToneOutA

                    Toneout2 = ToneOutB

                End If

                If Toneout1 <> String.Empty AndAlso Toneout2 <> String.Empty Then

                    ' Once a pair is held, it is applied on every active poll. The pair overrides
                    ' the system name, the channel name and Tone, which becomes "A \ B".
                    Main.ScannerData1.SystemName = "Tone Out"

                    Main.ScannerData1.ChannelName = DataField(5).Trim

                    Main.ScannerData1.FTOA = Toneout1

                    Main.ScannerData1.FTOB = Toneout2

                    Main.ScannerData1.Tone = Main.ScannerData1.FTOA + " \ " + Main.ScannerData1.FTOB

                    Main.ScannerData1.FTOActivity = True

                End If

            End If

        Else

            Toneout1 = String.Empty

            Toneout2 = String.Empty

        End If

        ' Any "Tone-Out " text sets FTOMode. Nothing in this method sets it back to False.
        If DataField(3).Contains("Tone-Out ") Then Main.ScannerData1.FTOMode = True

        Dim QDATA() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(DataField(1))

        ' Bytes 5 to 7 of field 1, in the same single-byte encoding, are matched against a fixed
        ' sequence. A match sets LO, and this method never clears it.
        If QDATA(5) = 149 AndAlso QDATA(6) = 150 AndAlso QDATA(7) = 151 Then Main.ScannerData1.LO = True

    End Sub

    ''' <summary>
    ''' Saves every setting as one "[KEY]=value" line, in a fixed order, to
    ''' &lt;ProgramDataFilesPath&gt;&lt;ProgramName&gt;.cfg, which ReadConfig and Sub New read back. Keys must
    ''' stay unchanged for settings already saved to be found again. Lists are written as one line
    ''' per item under the same key.
    ''' </summary>
    Private Sub WriteConfig()
        ' Any statement that throws is skipped and the next one runs. A failing setting, such as a
        ' tab control with no selected tab, is left out of the file while the rest is still saved.
        On Error Resume Next
        Dim mSB As New Text.StringBuilder
        mSB.AppendLine(ProgramName & " CONFIGURATION FILE")
        mSB.AppendLine(String.Empty)
        mSB.AppendLine("[WINDOW STATE]=" & Me.WindowState.ToString())
        ' A minimized or maximized window reports its restore bounds, so the normal place is kept.
        Dim B As Rectangle = If(Me.WindowState = FormWindowState.Normal, Me.Bounds, Me.RestoreBounds)
        mSB.AppendLine("[WINDOW BOUNDS]=" & B.Left & "," & B.Top & "," & B.Width & "," & B.Height)
        ' An open graphs window saves its state only when it closes, which is after this.
        If FrmGraphs1 IsNot Nothing Then FrmGraphsWindowState = FrmGraphs1.WindowState
        mSB.AppendLine("[GRAPHS WINDOW STATE]=" & FrmGraphsWindowState.ToString())
        mSB.AppendLine("[GRAPHS WINDOW BOUNDS]=" & FrmGraphsLocation.X & "," & FrmGraphsLocation.Y & "," & FrmGraphsSize.Width & "," & FrmGraphsSize.Height)
        mSB.AppendLine("[PERFORMANCE GRAPHS]=" & Test_CheckBox2.Checked)
        ' Booleans are written as the text True or False.
        mSB.AppendLine("[MILITARY TIME]=" & CheckBox8.Checked)
        mSB.AppendLine("[DATE FORMAT]=" & ComboBox25.Text)
        mSB.AppendLine("[ALWAYS ON TOP]=" & CheckBox9.Checked)
        mSB.AppendLine("[TAB INDEX]=" & Me.TabControl1.SelectedTab.Name)
        mSB.AppendLine("[TAB INDEX2]=" & Me.TabControl2.SelectedTab.Name)
        mSB.AppendLine("[TAB INDEX3]=" & Me.TabControl3.SelectedTab.Name)
        mSB.AppendLine("[TAB INDEX4]=" & Me.DmTabControl1.SelectedTab.Name)
        mSB.AppendLine("[MINIMIZE NOTIFICATION AREA]=" & CheckBox10.Checked)
        mSB.AppendLine("[TEXT NOTIFICATION AREA]=" & CheckBox2.Checked)
        mSB.AppendLine("[CLOSE PROMPT]=" & CheckBox11.Checked)
        mSB.AppendLine("[DONT SHOW CLIENT CONNECTED MESSAGE]=" & CheckBox24.Checked)
        mSB.AppendLine("[SCANNER DATA TO FILE]=" & CheckBox6.Checked)
        mSB.AppendLine("[SHOW PASSWORDS]=" & CheckBox32.Checked)
        mSB.AppendLine("[RSSI S-METER BARS]=" & CheckBox36.Checked)
        mSB.AppendLine("[SYSTEM SITE NAMES]=" & ComboBox15.Text)
        mSB.AppendLine("[START UP SOURCE CLIENT AUTO CONNECT]=" & CheckBox13.Checked)
        mSB.AppendLine("[START UP WEB SERVER AUTO START]=" & CheckBox5.Checked)
        mSB.AppendLine("[START UP WAIT FOR INTERNET CONNECTION]=" & CheckBox35.Checked)
        mSB.AppendLine("[START UP DISPLAY CHECK]=" & CheckBox20.Checked)
        mSB.AppendLine("[CHECK FOR NEWER VERSION]=" & CheckBox14.Checked)
        mSB.AppendLine("[DARK MODE]=" & DarkModeMode)
        mSB.AppendLine("[SELECTED ICON FILE NAME]=" & SelectedIcon)
        mSB.AppendLine("[ICON COLOR]=" & ComboBox21.Text)
        mSB.AppendLine("[SHOW ACTIVITY ICON]=" & CheckBox26.Checked)
        mSB.AppendLine("[DISPLAY ACTIVITY COLOR]=" & ComboBox22.Text)
        mSB.AppendLine("[CUSTOM CAPTION]=" & TextBox17.Text)
        mSB.AppendLine("[SCANNER TYPE]=" & ComboBox11.Text)
        mSB.AppendLine("[COMM PORT]=" & ComboBox12.Text)
        mSB.AppendLine("[BAUD RATE]=" & ComboBox13.Text)
        For Each S As String In URLDataList
            mSB.AppendLine("[URL DATA]=" & S)
        Next
        For Each S As String In URLAudioList
            mSB.AppendLine("[URL AUDIO]=" & S)
        Next
        mSB.AppendLine("[URL AUDIO GAIN]=" & URLAudioGain)
        mSB.AppendLine("[URL AUDIO LOG]=" & URLAudioLog)
        mSB.AppendLine("[URL AUDIO LOSS SHOW RESTART SCANNER]=" & URLAudioLossShowFrmRestartScanner)
        For Each S As String In Test_ComboBox1.Items
            mSB.AppendLine("[PROTOCOL COMMAND]=" & S)
        Next
        mSB.AppendLine("[GET MY IP ADDRESS]=" & GetMyIPAddress)
        mSB.AppendLine("[INTERNET CHECK ADDRESS]=" & InternetCheckAddress)
        mSB.AppendLine("[SOURCE CLIENT DEVICE ID]=" & WaveInIDSC)
        mSB.AppendLine("[SOURCE CLIENT CHANNELS]=" & ChannelsSC)
        mSB.AppendLine("[SOURCE CLIENT SAMPLESPERSEC]=" & SampleRateSC)
        mSB.AppendLine("[SOURCE CLIENT MP3 BITRATE]=" & mp3BitRateSC)
        mSB.AppendLine("[SOURCE CLIENT LEFT LINE LEVEL]=" & LeftLineInLevelSC)
        mSB.AppendLine("[SOURCE CLIENT RIGHT LINE LEVEL]=" & RightLineInLevelSC)
        mSB.AppendLine("[WEB SERVER DEVICE ID]=" & WaveInIDWS)
        mSB.AppendLine("[WEB SERVER CHANNELS]=" & ChannelsWS)
        mSB.AppendLine("[WEB SERVER SAMPLESPERSEC]=" & SampleRateWS)
        mSB.AppendLine("[WEB SERVER MP3 BITRATE]=" & mp3BitRateWS)
        mSB.AppendLine("[WEB SERVER LEFT LINE LEVEL]=" & LeftLineInLevelWS)
        mSB.AppendLine("[WEB SERVER RIGHT LINE LEVEL]=" & RightLineInLevelWS)
        mSB.AppendLine("[SOURCE CLIENT SERVER TYPE]=" & ComboBox1.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER NAME]=" & TextBox1.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER PORT]=" & TextBox2.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER MOUNT]=" & TextBox3.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER STREAM ID]=" & TextBox23.Text)
        mSB.AppendLine("[SOURCE CLIENT SERVER PASSWORD]=" & TextBox4.Text)
        mSB.AppendLine("[SOURCE CLIENT STREAM NAME]=" & TextBox5.Text)
        mSB.AppendLine("[SOURCE CLIENT DESC]=" & TextBox6.Text)
        mSB.AppendLine("[SOURCE CLIENT GENRE]=" & ComboBox2.Text)
        mSB.AppendLine("[SOURCE CLIENT HOMEPAGE]=" & TextBox7.Text)
        mSB.AppendLine("[SOURCE CLIENT AUTOSTART]=" & CheckBox1.Checked)
        mSB.AppendLine("[SOURCE CLIENT METADATAINBAND]=" & MetadataInband)
        mSB.AppendLine("[SOURCE CLIENT FEEDID]=" & Label22.Text)
        mSB.AppendLine("[SOURCE CLIENT PEAK LISTENERS]=" & PeakListenersSC)
        mSB.AppendLine("[WEB SERVER SERVERPORT]=" & TextBox8.Text)
        mSB.AppendLine("[WEB SERVER MAXCONN]=" & TextBox10.Text)
        mSB.AppendLine("[WEB SERVER WEBPAGE TITLE]=" & TextBox9.Text)
        mSB.AppendLine("[WEB SERVER STREAM DESCRIPTION]=" & TextBox11.Text)
        mSB.AppendLine("[WEB SERVER HOMEPAGE]=" & TextBox12.Text)
        mSB.AppendLine("[WEB SERVER COMMENTS]=" & TextBox13.Text)
        mSB.AppendLine("[WEB SERVER STREAM NAME]=" & TextBox22.Text)
        mSB.AppendLine("[WEB SERVER HTML HEAD TITLE]=" & TextBox25.Text)
        mSB.AppendLine("[WEB SERVER SERVE FOLDER]=" & Label112.Text)
        mSB.AppendLine("[WEB SERVER ALWAYS SERVE STREAM DESCRIPTION]=" & CheckBox21.Checked)
        mSB.AppendLine("[WEB SERVER PASSWORD PROTECT AUDIO]=" & TextBox14.Text)
        mSB.AppendLine("[WEB SERVER SERVERPASSWORD]=" & TextBox21.Text)
        mSB.AppendLine("[WEB SERVER ADMINPASSWORD]=" & TextBox20.Text)
        mSB.AppendLine("[WEB SERVER HTTPS]=" & If(RadioButton22.Checked, 2, 1))
        mSB.AppendLine("[WEB SERVER REDIRECT HTTP TO HTTPS]=" & CheckBox15.Checked)
        ' If none of the three buttons is checked, this key is left out of the file.
        If RadioButton23.Checked Then
            mSB.AppendLine("[WEB SERVER CERTIFICATE TYPE]=" & 1)
        ElseIf RadioButton24.Checked Then
            mSB.AppendLine("[WEB SERVER CERTIFICATE TYPE]=" & 2)
        ElseIf RadioButton25.Checked Then
            mSB.AppendLine("[WEB SERVER CERTIFICATE TYPE]=" & 3)
        End If
        mSB.AppendLine("[LETS ENCRYPT DOMAIN]=" & TextBox27.Text)
        mSB.AppendLine("[LETS ENCRYPT AUTO RENEWAL]=" & DmCheckBox1.Checked)
        mSB.AppendLine("[USER CERTIFICATE PUBLIC KEY FILE]=" & MyTextBox3DBorder4.Text)
        mSB.AppendLine("[USER CERTIFICATE PRIVATE KEY FILE]=" & MyTextBox3DBorder5.Text)
        mSB.AppendLine("[USER CERTIFICATE PRIVATE KEY PASSWORD]=" & TextBox123.Text)
        mSB.AppendLine("[SELF-SIGNED DOMAIN]=" & TextBox50.Text)
        mSB.AppendLine("[WEB SERVER PEAK LISTENERS]=" & PeakListenersWS)
        mSB.AppendLine("[METADATA SOURCE]=" & MetaDataSource)
        mSB.AppendLine("[METADATA PROGRAM LOCATION]=" & MetaDataOtherProgramLocation)
        mSB.AppendLine("[METADATA FILE NAME]=" & MetaDataFile)
        mSB.AppendLine("[METADATA FILE OPTION]=" & ComboBox16.SelectedIndex)
        ' A blank or whitespace-only format is saved as the word BLANK rather than an empty value,
        ' so ReadConfig can tell it from a missing one.
        If MetadataCustomFormat.Trim = String.Empty Then
            mSB.AppendLine("[METADATA CUSTOM FORMAT]=" & "BLANK")
        Else
            mSB.AppendLine("[METADATA CUSTOM FORMAT]=" & MetadataCustomFormat)
        End If
        mSB.AppendLine("[METADATA SHOW SCANNING TAG]=" & MetaDataShowScanningTag)
        mSB.AppendLine("[METADATA SCANNING TAG]=" & MetaDataScanningTag)
        mSB.AppendLine("[METADATA REMOVE TEXT]=" & TextBox24.Text)
        mSB.AppendLine("[LEFT SPEAKER OUT]=" & LeftSpeakerOut)
        mSB.AppendLine("[RIGHT SPEAKER OUT]=" & RightSpeakerOut)
        mSB.AppendLine("[AUDIO TEST SERVICE]=" & AudioTestService)
        mSB.AppendLine("[AUDIO TEST TONE TYPE]=" & TestToneType)
        mSB.AppendLine("[AUDIO TEST TONE LEVEL]=" & TestToneLevel)
        mSB.AppendLine("[AUDIO TEST TONE FREQUENCY]=" & TestToneFrequency)
        mSB.AppendLine("[AUDIO TEST AMPLIFY LEVEL]=" & TestAmplifyLevel)
        mSB.AppendLine("[AUDIO MONITOR SOURCE]=" & MonitorSource)
        mSB.AppendLine("[AUDIO MONITOR LONG LEVELS]=" & MonitorLongLevel)
        mSB.AppendLine("[AUDIO MONITOR HOT LEVELS]=" & MonitorHotlevel)
        mSB.AppendLine("[AUDIO MONITOR CLIPPING]=" & MonitorClipping)
        mSB.AppendLine("[AUDIO MONITOR TIME]=" & MonitorTime)
        mSB.AppendLine("[AUDIO METER MODE]=" & LevelMeters)
        mSB.AppendLine("[AUDIO INDICATOR TEXT MODE]=" & LevelIndicators)
        mSB.AppendLine("[AUDIO LOOPBACK]=" & CheckBox16.Checked)
        mSB.AppendLine("[AUDIO CAPTURE TONE]=" & CheckBox17.Checked)
        mSB.AppendLine("[PLAYBACK LEVEL MOVE TOGETHER]=" & CheckBox19.Checked)
        mSB.AppendLine("[AUDIO SCOPE MODE]=" & ScopeMode)
        ' Color.ToString gives "Color [Red]"; stripping the wrapper stores "Red".
        mSB.AppendLine("[AUDIO SCOPE COLOR]=" & AudioScopeColor.ToString.Replace("Color [", String.Empty).Replace("]", String.Empty))
        mSB.AppendLine("[SCALE AMPLITUDE]=" & CheckBox3.Checked)
        mSB.AppendLine("[AUDIO SCOPE SHOW RED PEAK]=" & CheckBox4.Checked)
        mSB.AppendLine("[AUDIO SCOPE FREQUENCY MARKER]=" & TrackBar14.Value)
        For Each S As String In FiltersList
            mSB.AppendLine("[NOTCH FILTERS]=" & S)
        Next
        IO.File.WriteAllText(ProgramDataFilesPath & ProgramName & ".cfg", mSB.ToString())
    End Sub

End Class
