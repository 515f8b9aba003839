Option Compare Text

Imports System.Text.RegularExpressions
Imports System.Threading
Imports System
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Management
Imports System.Environment
Imports System.Text
Imports System.Net.Sockets
Imports System.Xml
Imports System.IO.Ports
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms
Imports System.Windows.Forms.ListViewItem
Imports Microsoft.Win32
Imports System.Collections.Generic

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Parses one buffered reply for this model. The STS, GLG and PWR lines are pulled out with
    ''' GetData and split on commas, and their fields are copied into ScannerData1. Only the fields
    ''' that are found get set; apart from Frequency in trunk mode, nothing here clears
    ''' ScannerData1.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_125(ByVal InData As String)
        ' Replies shorter than 100 characters are ignored, so a partial read leaves ScannerData1
        ' as this method found it.
        If InData.Length < 100 Then Exit Sub

        ' Both STS and GLG must be present; PWR is optional and is only checked by its length
        ' below.
        If Not InData.Contains("STS,") OrElse Not InData.Contains("GLG,") Then Exit Sub

        Dim MyString As String
        ' MyString keeps the raw STS text, because the signal bars below are read from it by
        ' character position.
        MyString = GetData(InData, "STS,", 5)

        Dim StatusSplit As String() = MyString.Split(",")
        Dim GLGSplit As String() = GetData(InData, "GLG,", 5).Split(",")
        Dim PWRSplit As String() = GetData(InData, "PWR,", 5).Split(",")
        Dim Tone As String
        Dim ToneLetter As Integer
        Dim BufferArray() As Byte

        ' More than 10 fields are needed because GLG indices up to 10 are read in this block.
        ' StatusSplit has no such check, so the STS reply must carry at least 12 fields for the
        ' icon lookup below.
        If Not GLGSplit Is Nothing AndAlso GLGSplit.Length > 10 Then
            If GLGSplit(0) <> "00000000" Then
                ' Activity is set only when field 0 is not the all-zero value, field 7 is "1" and
                ' field 8 is "0"; nothing here sets it back to False.
                If GLGSplit(7) = "1" AndAlso GLGSplit(8) = "0" Then
                    'Squelch open, likely to be next stage
                    ScannerData1.Activity = True
                End If
            End If


            'formats correctly if formatted as nnn.nnn
            If PWRSplit.Length = 2 Then
                'Make sure the frequency isn't all 0's
                If PWRSplit(1) <> "00000000" Then
                    ' PWR must have exactly two fields: field 0 feeds RSSI1 below and field 1 is
                    ' the frequency passed to FormatFreq.
                    ScannerData1.Frequency = FormatFreq(PWRSplit(1)).Trim
                End If
            End If

            If StatusSplit.Length > 0 Then
                'Trunk tracking mode does not return a frequency in the GLG string, so check here
                If StatusSplit(0) = "1111" Then
                    ' This runs after the PWR step, so in this mode any frequency taken from PWR
                    ' is discarded.
                    ScannerData1.Frequency = String.Empty
                End If
            End If

            ScannerData1.Modulation = GLGSplit(1).Trim

            Tone = String.Empty
            ' A tone code of "0" or a blank code leaves ScannerData1.Tone untouched.
            If GLGSplit(3) <> "0" AndAlso GLGSplit(3).Trim <> String.Empty Then
                Tone = ImportValidationToneConversion_B(GLGSplit(3).Trim)
                ' "Off" and "Search" are shown as returned. Any other result gets a letter prefix:
                ' a value with a decimal point, such as "123.4", becomes "C 123.4", and one
                ' without becomes "D " plus the code.
                If Tone <> "Off" AndAlso Tone <> "Search" Then
                    If Tone.Contains(".") Then
                        ScannerData1.Tone = "C " & Tone.Trim
                    Else
                        ScannerData1.Tone = "D " & Tone.Trim
                    End If
                Else
                    ScannerData1.Tone = Tone.Trim
                End If
            End If

            'Icons at end of STS string indicate HPD/ SKY or search
            BufferArray = Encoding.GetEncoding(28591).GetBytes(StatusSplit(11))
            ' Code page 28591 maps each character to one byte of the same value, so the three
            ' leading bytes of STS field 11 are compared exactly. Each byte sequence selects one
            ' display mode.
            If BufferArray.Length > 2 AndAlso BufferArray(0) = &HCD AndAlso BufferArray(1) = &HCE AndAlso BufferArray(2) = &HCF Then
                ScannerData1.SystemName = "Scan"
                ' In this mode the GLG channel name wins, and the STS field 3 text is the
                ' fallback.
                If GLGSplit(6).Trim <> String.Empty Then
                    ScannerData1.ChannelName = GLGSplit(6).Trim
                Else
                    ScannerData1.ChannelName = StatusSplit(3).Trim
                End If

                If GLGSplit(10).Trim <> String.Empty Then
                    ScannerData1.NumberTagTune = GLGSplit(10).Trim
                End If
            ElseIf BufferArray.Length > 2 AndAlso BufferArray(0) = &HD4 AndAlso BufferArray(1) = &HD5 AndAlso BufferArray(2) = &HD6 Then
                ' Field 3 is matched against fixed name lists. Text that is in no list and does
                ' not start with "AAR" leaves SystemName unchanged.
                Dim tempSysName As String = StatusSplit(3).Trim
                If tempSysName = "Police" OrElse tempSysName = "Fire/Emergency" OrElse tempSysName = "HAM Radio" OrElse tempSysName = "Civil Air" OrElse tempSysName = "Military Air" OrElse tempSysName = "Racing" Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                ElseIf tempSysName = "Marine" OrElse tempSysName = "CB Radio" OrElse tempSysName = "FRS/GMRS/MURS" Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                    'CB/FRRS/GMRS  ToneOut Search
                    If StatusSplit(5).Length > 4 Then
                        If StatusSplit(5).StartsWith("CH") Then
                            ' Length > 4 keeps Substring(2, 3) in range. For "CH04  ZC 1500" it
                            ' yields "04 ", so the channel name becomes "04".
                            If StatusSplit(5).Substring(2, 3).Trim <> String.Empty Then
                                ScannerData1.ChannelName = StatusSplit(5).Substring(2, 3).Trim
                            End If
                        End If
                    End If

                ElseIf StatusSplit(3).StartsWith("AAR") Then
                    'Rail road
                    ScannerData1.SystemName = "Railroad"
                    'Check for the channel from the status line
                    If StatusSplit(5).Length > 4 Then
                        'CH04  ZC 1500
                        If StatusSplit(5).StartsWith("CH") Then
                            If StatusSplit(5).Substring(2, 3).Trim <> String.Empty Then
                                ScannerData1.ChannelName = StatusSplit(5).Substring(2, 3).Trim
                            End If
                        End If
                    End If
                End If
            ElseIf BufferArray.Length > 2 AndAlso BufferArray(0) = &HC5 AndAlso BufferArray(1) = &HC6 AndAlso BufferArray(2) = &HC7 Then
                ' String.Replace is case-sensitive, so only upper-case "SEARCH BANK" is rewritten.
                ' The added trailing space separates the bank number, e.g. "SEARCH BANK1" becomes
                ' "Search Bank 1".
                ScannerData1.SystemName = StatusSplit(3).Replace("SEARCH BANK", "Search Bank ").Trim
            ElseIf BufferArray.Length > 2 AndAlso BufferArray(0) = &HCD AndAlso BufferArray(1) = &HCE AndAlso BufferArray(2) = &HD7 Then
                ScannerData1.SystemName = "Close Call"
            Else
                ' When no icon sequence is recognised, only field 3 text starting with "WX" or
                ' "Quick Search" sets a system name. The WX case takes its channel from field 5 in
                ' the same way as above.
                If StatusSplit(3).StartsWith("WX") Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                    If StatusSplit(5).Length > 4 Then
                        If StatusSplit(5).StartsWith("CH") Then
                            If StatusSplit(5).Substring(2, 3).Trim <> String.Empty Then
                                ScannerData1.ChannelName = StatusSplit(5).Substring(2, 3).Trim
                            End If
                        End If
                    End If
                ElseIf StatusSplit(3).StartsWith("Quick Search") Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                End If
            End If
        End If

        'Check RSSI Legacy
        If Not PWRSplit Is Nothing AndAlso PWRSplit.Length = 2 Then
            ' PWR field 0 is the primary signal reading; it is written even when the GLG block
            ' above was skipped.
            ScannerData1.RSSI1 = PWRSplit(0).Trim
        End If

        'RSSI
        Dim point As String = "0"

        ' Mid is 1-based, so this reads characters 18 and 19 of the raw STS text, and the length
        ' check keeps both positions inside the string. Codes 166 and 167 alone give 1 and 2,
        ' while 3 to 5 need a matching pair, e.g. 170 then 171 gives "4". Anything else leaves
        ' "0".
        If MyString.Length > 19 Then
            If Asc(Mid(MyString, 18, 1)) = 166 Then
                point = "1"
            ElseIf Asc(Mid(MyString, 18, 1)) = 167 Then
                point = "2"
            ElseIf Asc(Mid(MyString, 18, 1)) = 168 AndAlso Asc(Mid(MyString, 19, 1)) = 169 Then
                point = "3"
            ElseIf Asc(Mid(MyString, 18, 1)) = 170 AndAlso Asc(Mid(MyString, 19, 1)) = 171 Then
                point = "4"
            ElseIf Asc(Mid(MyString, 18, 1)) = 172 AndAlso Asc(Mid(MyString, 19, 1)) = 173 Then
                point = "5"
            End If
        End If
        ' RSSI2 is always written, so an unmatched reply resets it to "0".
        ScannerData1.RSSI2 = point

        'Sometimes the STS RSSI fails, so if the legacy fails, use the signal strength value
        If ScannerData1.RSSI1 = String.Empty Then
            ' When PWR gave no usable first field, the STS bar reading fills RSSI1 instead.
            ScannerData1.RSSI1 = ScannerData1.RSSI2
        End If

        'Stat String LO Detection
        BufferArray = Encoding.GetEncoding(28591).GetBytes(StatusSplit(1))
        ' Bytes 6 to 8 of STS field 1 must be present. Byte 6 may be either of two values, and LO
        ' is only ever set True here, never cleared.
        If BufferArray.Length > 8 Then
            If (BufferArray(6) = &H94 OrElse BufferArray(6) = &H95) AndAlso BufferArray(7) = &H96 AndAlso BufferArray(8) = &H97 Then
                ScannerData1.LO = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same flow as the 125 handler, using this model's icon bytes. It adds a fallback
    ''' tone decoder, tone-out capture, DMR slot, digital status and a backlight alert colour. Its
    ''' Static locals keep their values between calls, so results depend on earlier replies.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_160_260(ByVal InData As String)
        If InData.Length < 100 Then Exit Sub

        If Not InData.Contains("STS,") OrElse Not InData.Contains("GLG,") Then Exit Sub

        Dim MyString As String
        MyString = GetData(InData, "STS,", 5)

        Dim StatusSplit As String() = MyString.Split(",")
        Dim GLGSplit As String() = GetData(InData, "GLG,", 5).Split(",")
        Dim PWRSplit As String() = GetData(InData, "PWR,", 5).Split(",")
        Dim Tone As String
        Dim ToneLetter As Integer
        Dim BufferArray() As Byte
        ' These hold the last tone code read from STS field 9 and the frequency it was seen on, so
        ' user-defined tone text can reuse that code while the frequency stays the same.
        Static StoredCTCSSCode As String
        Static StoredCTCSSFrequency As String
        ' These hold the A and B tones of a tone-out alert, kept across calls while the scanner
        ' stays in Tone-Out Hold.
        Static UnidenToneOutA As String
        Static UnidenToneOutB As String

        If Not GLGSplit Is Nothing AndAlso GLGSplit.Length > 10 Then
            If GLGSplit(0) <> "00000000" Then
                If GLGSplit(7) = "1" AndAlso GLGSplit(8) = "0" Then
                    'Squelch open, likely to be next stage
                    ScannerData1.Activity = True
                End If
            End If

            'formats correctly if formatted as nnn.nnn
            If PWRSplit.Length = 2 Then
                'Make sure the frequency isn't all 0's
                If PWRSplit(1) <> "00000000" Then
                    ScannerData1.Frequency = FormatFreq(PWRSplit(1)).Trim
                End If
            End If

            If StatusSplit.Length > 0 Then
                'Trunk tracking mode does not return a frequency in the GLG string, so check here
                If StatusSplit(0) = "1111" Then
                    ScannerData1.Frequency = String.Empty
                End If
            End If

            ScannerData1.Modulation = GLGSplit(1).Trim

            Tone = String.Empty
            If GLGSplit(3) <> "0" AndAlso GLGSplit(3).Trim <> String.Empty Then
                Tone = ImportValidationToneConversion_B(GLGSplit(3).Trim)
                If Tone <> "Off" AndAlso Tone <> "Search" Then
                    If Tone.Contains(".") Then
                        ScannerData1.Tone = "C " & Tone.Trim
                    Else
                        ScannerData1.Tone = "D " & Tone.Trim
                    End If
                Else
                    ScannerData1.Tone = Tone.Trim
                End If
            ElseIf GLGSplit.Length > 11 Then
                'Use the CSQ value in position 11 (or 12 when split), if the plain tone code is not available (saves use of methods below)
                Tone = GLGSplit(11).Replace("NONE", String.Empty).Trim
                ' "NONE" has already been removed from the CSQ text. Only text that
                ' IsNumericHexStr accepts is decoded, and only the 4-character forms produce a
                ' tone.
                If Tone <> String.Empty AndAlso IsNumericHexStr(Tone) Then
                    If Tone.Length = 1 OrElse Tone.Length = 2 Then
                        'Nothing to do
                    ElseIf Tone.Length = 3 Then
                        'Likely leading zeros have been stripped, should not normally happen
                    ElseIf Tone.Length = 4 Then
                        ' For "10" plus two hex digits, the last digit is turned to decimal, e.g.
                        ' "100B" gives "CC 11". The replacements cannot chain because the input is
                        ' a single character.
                        If Tone.StartsWith("10") Then
                            'QT
                            ScannerData1.Tone = "CC " & Tone.Substring(3, 1).Replace("A", "10").Replace("B", "11").Replace("C", "12").Replace("D", "13").Replace("E", "14").Replace("F", "15")
                        ElseIf Tone.StartsWith("8")
                            'DPL
                            Dim ToneCSQ As Integer
                            ' Only all-decimal codes reach the integer conversion. Codes 8192 to
                            ' 8255 give "R " plus the offset, e.g. 8200 gives "R 8". Codes 8190
                            ' and 8256 give "A 0", and 8191 and 8257 give "A 1"; other numbers set
                            ' nothing.
                            If IsNumericStr(Tone) Then
                                ToneCSQ = Tone
                                If ToneCSQ > 8191 AndAlso ToneCSQ < 8256 Then
                                    ScannerData1.Tone = "R " & ToneCSQ - 8192
                                ElseIf ToneCSQ = 8190 OrElse ToneCSQ = 8256 Then
                                    ScannerData1.Tone = "A " & 0
                                ElseIf ToneCSQ = 8191 OrElse ToneCSQ = 8257 Then
                                    ScannerData1.Tone = "A " & 1
                                End If
                            End If
                        End If
                    End If
                End If
                ' When no tone has been set, STS field 9 is read instead. For example, "CC 5"
                ' gives "CC 5", "RAN12" gives "R 12" and "Area 1" gives "A 1". Each match also
                ' records the frequency it came with.
                If ScannerData1.Tone = String.Empty Then
                    If StatusSplit(9).StartsWith("CC") Then
                        StoredCTCSSCode = "CC " + StatusSplit(9).Substring(2, 2).Trim
                        ScannerData1.Tone = StoredCTCSSCode
                        StoredCTCSSFrequency = ScannerData1.Frequency
                    ElseIf StatusSplit(9).StartsWith("RAN") Then
                        StoredCTCSSCode = "R " + StatusSplit(9).Substring(3, 2).Trim
                        ScannerData1.Tone = StoredCTCSSCode
                        StoredCTCSSFrequency = ScannerData1.Frequency
                    ElseIf StatusSplit(9).StartsWith("Area") Then
                        StoredCTCSSCode = "A " & StatusSplit(9).Substring(4, 2).Trim
                        ScannerData1.Tone = StoredCTCSSCode
                        StoredCTCSSFrequency = ScannerData1.Frequency
                    ElseIf StatusSplit(9).Trim <> String.Empty Then
                        If Not (StatusSplit(9).StartsWith("CC") OrElse StatusSplit(9).StartsWith("RAN") OrElse StatusSplit(9).StartsWith("Area")) Then
                            'From User defined tones
                            If StoredCTCSSFrequency = ScannerData1.Frequency Then
                                ' Any other non-empty text reuses the stored code, but only on the
                                ' frequency it was recorded on.
                                ScannerData1.Tone = StoredCTCSSCode
                            End If
                        End If
                    End If
                    ' This applies after every case above, so a stored code never shows after a
                    ' frequency change. When this reply set a new code, StoredCTCSSFrequency
                    ' already equals the frequency, so nothing is cleared.
                    If StoredCTCSSFrequency <> ScannerData1.Frequency Then
                        ScannerData1.Tone = String.Empty
                    End If
                End If
            End If

            ' GLG field 5 is taken as the group name for this model.
            ScannerData1.GroupName = GLGSplit(5).Trim


            'Icons at end of STS string indicate HPD/ SKY or search
            BufferArray = Encoding.GetEncoding(28591).GetBytes(StatusSplit(11))
            ' Different byte sequences from those in the 125 handler select the modes here.
            If BufferArray.Length > 2 AndAlso BufferArray(0) = &HDB AndAlso BufferArray(1) = &HDC AndAlso BufferArray(2) = &HDD Then
                'Scan
                ScannerData1.SystemName = "Scan"
                If GLGSplit(6).Trim <> String.Empty Then
                    ScannerData1.ChannelName = GLGSplit(6).Trim
                Else
                    ScannerData1.ChannelName = StatusSplit(3).Trim
                End If
                'Look for tag number
                Dim chanNumStr As String = GLGSplit(10).Trim
                ' A numeric GLG field 10 is the tag number. Otherwise the first five characters of
                ' STS field 5 are tried: "CH04 " gives "04", which CInt turns into "4". Text
                ' starting with " 1000" passes without the CH prefix and gives "1000".
                If IsNumericStr(chanNumStr) Then
                    ScannerData1.NumberTagTune = GLGSplit(10).Trim
                Else
                    'Check for another way
                    If (StatusSplit(5).Length > 4 AndAlso StatusSplit(5).StartsWith("CH") AndAlso StatusSplit(5).Substring(2, 3).Trim <> String.Empty) _
                    Or StatusSplit(5).StartsWith(" 1000") Then
                        chanNumStr = StatusSplit(5).Substring(0, 5).Replace("CH", String.Empty).Trim
                        If IsNumericStr(chanNumStr) Then ScannerData1.NumberTagTune = CInt(chanNumStr).ToString
                    End If
                End If
            ElseIf BufferArray.Length > 2 AndAlso BufferArray(0) = &HE3 AndAlso BufferArray(1) = &HE4 AndAlso BufferArray(2) = &HE5 Then
                'CB/FRS/GMRS Tone-out search
                ScannerData1.SystemName = StatusSplit(3).Trim
                ' The channel for CB, FRS/GMRS/MURS and Marine comes from the "CH" text, while the
                ' railroad modes show field 5 with "AAR" removed.
                If StatusSplit(3).StartsWith("CB") OrElse StatusSplit(3).StartsWith("FRS/GMRS/MURS") OrElse StatusSplit(3).StartsWith("Marine") Then
                    If StatusSplit(5).Length > 4 Then
                        If StatusSplit(5).StartsWith("CH") Then
                            If StatusSplit(5).Substring(2, 3).Trim <> String.Empty Then
                                ScannerData1.ChannelName = StatusSplit(5).Substring(2, 3).Trim
                            End If
                        End If
                    End If
                ElseIf StatusSplit(3).StartsWith("Railroad STD") OrElse StatusSplit(3).StartsWith("Railroad SPLT")
                    'Check for the channel from the status line
                    ScannerData1.ChannelName = StatusSplit(5).Replace("AAR", String.Empty).Trim
                End If

            ElseIf BufferArray.Length > 2 AndAlso BufferArray(0) = &HE0 AndAlso BufferArray(1) = &HE1 AndAlso BufferArray(2) = &HE2 Then
                'Custom Search search
                ScannerData1.SystemName = "Custom Search"
            Else
                ' Unlike the 125 handler, field 3 text starting with "Weather" is also accepted
                ' here.
                If StatusSplit(3).StartsWith("WX") OrElse StatusSplit(3).StartsWith("Weather") Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                    If StatusSplit(5).Length > 4 Then
                        If StatusSplit(5).StartsWith("CH") Then
                            If StatusSplit(5).Substring(2, 3).Trim <> String.Empty Then
                                ScannerData1.ChannelName = StatusSplit(5).Substring(2, 3).Trim
                            End If
                        End If
                    End If
                ElseIf StatusSplit(3).StartsWith("Quick Search") Then
                    ScannerData1.SystemName = StatusSplit(3).Trim
                ElseIf StatusSplit(3).Contains("Tone-Out ")   'Second match (Common Paging mode 2) contains the number and channel name
                    ScannerData1.SystemName = StatusSplit(3).Trim
                    ScannerData1.ChannelName = StatusSplit(5).Trim
                End If
            End If
        End If

        'Check RSSI Legacy
        If Not PWRSplit Is Nothing AndAlso PWRSplit.Length = 2 Then
            ScannerData1.RSSI1 = PWRSplit(0).Trim
        End If

        'RSSI
        Dim point As String = "0"

        If MyString.Length > 19 Then
            If Asc(Mid(MyString, 18, 1)) = 166 Then
                point = "1"
            ElseIf Asc(Mid(MyString, 18, 1)) = 167 Then
                point = "2"
            ElseIf Asc(Mid(MyString, 18, 1)) = 168 AndAlso Asc(Mid(MyString, 19, 1)) = 169 Then
                point = "3"
            ElseIf Asc(Mid(MyString, 18, 1)) = 170 AndAlso Asc(Mid(MyString, 19, 1)) = 171 Then
                point = "4"
            ElseIf Asc(Mid(MyString, 18, 1)) = 172 AndAlso Asc(Mid(MyString, 19, 1)) = 173 Then
                point = "5"
            End If
        End If
        ScannerData1.RSSI2 = point

        'Sometimes the STS RSSI fails, so if the legacy fails, use the signal strength value
        If ScannerData1.RSSI1 = String.Empty Then
            ScannerData1.RSSI1 = ScannerData1.RSSI2
        End If

        'Remove the first stage in Tone-Out code
        If StatusSplit(3).Contains("Tone-Out Hold") Then
            ' Tone-out values are captured only while squelch is open. Outside Tone-Out Hold both
            ' stored tones are cleared, so a later hold starts fresh.
            If ScannerData1.Activity Then
                Dim ATone As String = String.Empty
                Dim BTone As String = String.Empty
                If StatusSplit(9).Contains("A :") Then
                    ' The label, " 0.0" and "Hz" are stripped, so "A : 0.0Hz" becomes empty and
                    ' does not overwrite the stored pair.
                    ATone = StatusSplit(9).Replace("A :", String.Empty).Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim
                End If
                If StatusSplit(11).Contains("B :") Then
                    BTone = StatusSplit(11).Replace("B :", String.Empty).Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim
                End If
                ' The pair is replaced only when both halves were read in this reply, so a reply
                ' with one blank half keeps showing the previous pair.
                If ATone <> String.Empty AndAlso BTone <> String.Empty Then
                    UnidenToneOutA = ATone
                    UnidenToneOutB = BTone
                End If
                If UnidenToneOutA <> String.Empty AndAlso UnidenToneOutB <> String.Empty Then
                    ScannerData1.SystemName = "Tone Out"
                    ScannerData1.ChannelName = StatusSplit(5).Trim
                    ScannerData1.FTOA = UnidenToneOutA
                    ScannerData1.FTOB = UnidenToneOutB
                    ' Tone shows both tones joined with " \ ".
                    ScannerData1.Tone = ScannerData1.FTOA & " \ " & ScannerData1.FTOB
                    ScannerData1.FTOActivity = True
                End If
            End If
        Else
            UnidenToneOutA = String.Empty
            UnidenToneOutB = String.Empty
        End If

        ' FTOMode is set for any tone-out state, held or not, and is never set False here.
        If StatusSplit(3).Contains("Tone-Out ") Then
            ScannerData1.FTOMode = True
        End If

        'Stat String LO Detection
        BufferArray = Encoding.GetEncoding(28591).GetBytes(StatusSplit(1))
        If BufferArray.Length > 8 Then
            If (BufferArray(6) = &H94 OrElse BufferArray(6) = &H95) AndAlso BufferArray(7) = &H96 AndAlso BufferArray(8) = &H97 Then
                ScannerData1.LO = True
            End If
        End If

        'DMR Slot
        Static StoreSlot As String = String.Empty
        Static StoreSlotFrequency As String = String.Empty
        ' The stored slot is dropped when squelch is closed or the frequency changed since the
        ' previous call. The current frequency is then remembered for the next comparison.
        If Not ScannerData1.Activity OrElse StoreSlotFrequency <> ScannerData1.Frequency Then
            StoreSlot = String.Empty
        End If
        StoreSlotFrequency = ScannerData1.Frequency

        If ScannerData1.Activity Then
            Dim TempSlot As String = StatusSplit(7).Trim
            ' "Slot1" and "Slot2" become "/1" and "/2". A reply without slot text keeps the slot
            ' last seen on this frequency while activity continues.
            If TempSlot = "Slot1" OrElse TempSlot = "Slot2" Then
                StoreSlot = "/" & TempSlot.Replace("Slot", String.Empty)
            End If
            If StoreSlot <> String.Empty Then
                ScannerData1.DMRSlot = StoreSlot.Trim
            End If
        End If

        'DMR Link - partial monitor and no monitor
        If StatusSplit.Length > 9 Then
            If StatusSplit(9).Length > 10 Then
                'Check that the DMR lock icon is in place
                If StatusSplit(9).Substring(5, 1).Trim = String.Empty AndAlso StatusSplit(9).Substring(6, 3).Trim <> String.Empty AndAlso StatusSplit(9).Substring(9, 1).Trim = String.Empty Then
                    ScannerData1.DigitalStatus = StatusSplit(9).Substring(6, 3)
                End If
            End If
        End If

        Dim B_DispColor As String
        Dim StatusColor As String = String.Empty
        Dim NewColor As String = String.Empty
        ' This holds the frequency from the previous call, used below to clear AlertColor1 when
        ' the frequency changes.
        Static NoCustomColor As String
        'Show the most prominent color capture, if more than one backlight setting occurs
        'The color code is the second last item of the status string
        NewColor = StatusSplit(StatusSplit.Length - 2)

        ' Only the seven listed colours count. Any other value leaves StatusColor empty, so
        ' nothing is counted for this reply.
        Select Case NewColor.ToUpper
            Case "BLUE", "RED", "MAGENTA", "GREEN", "CYAN", "YELLOW", "WHITE"
                'Show GREEN as LIME
                StatusColor = NewColor.Replace("GREEN", "LIME")
        End Select

        ' The counts live as long as this form and are never reset here, so the leading colour is
        ' the one seen most often over every call so far.
        Static BackLightArray As New Dictionary(Of String, Long)

        'Count each color setting
        If StatusColor <> String.Empty Then
            If Not BackLightArray.ContainsKey(StatusColor) Then
                BackLightArray.Add(StatusColor, 0)
            End If
            BackLightArray(StatusColor) += 1
        End If

        'Color with the most matches
        B_DispColor = GetBackLightColor(BackLightArray)

        'If the current color is not the leading one (and there is more than one color setting)
        If B_DispColor <> StatusColor AndAlso BackLightArray.Count > 1 Then
            ' An alert comes only from a colour that is not the most frequent, and only after at
            ' least two colours have been seen. For example, BLUE counted 50 times and RED counted
            ' now once gives AlertColor "RED". If this reply had no colour, StatusColor is empty
            ' and AlertColor is set empty.
            ScannerData1.AlertColor = StatusColor
        End If

        If ScannerData1.AlertColor <> String.Empty Then
            ' AlertColor1 copies any non-empty alert, including one set earlier in the same
            ' update.
            ScannerData1.AlertColor1 = ScannerData1.AlertColor
        End If

        ' AlertColor1 is cleared when squelch is closed or the frequency differs from the last
        ' call, so a colour alert lasts only while the same active frequency continues.
        If Not ScannerData1.Activity OrElse NoCustomColor <> ScannerData1.Frequency Then
            ScannerData1.AlertColor1 = String.Empty
        End If
        NoCustomColor = ScannerData1.Frequency

    End Sub

    ''' <summary>
    ''' Checks that the reply is complete enough for this model, then hands it to
    ''' ProcessRXData_Uniden_Common_HP.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_536HP(ByVal InData As String)

        ' When XMLPresentSerialPort is set, the reply must also carry the GSI block, which is the
        ' stricter check.
        If Not XMLPresentSerialPort Then

            If Not InData.Contains("STS,") OrElse Not InData.Contains("GLG,") Then Exit Sub

        Else

            If InData.Contains("STS,") AndAlso InData.Contains("GLG,") Then
                ' AndAlso binds tighter than OrElse, so the reply passes when it has both the
                ' opening GSI XML marker and the closing ScannerInfo tag, or when it has GSI,OK
                ' alone; otherwise it is ignored.
                If InData.Contains("GSI,<XML>,") AndAlso InData.Contains("</ScannerInfo>") OrElse InData.Contains("GSI,OK") Then
                    'collect the XML data and process
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        End If

        Dim DataSplit As String() = Nothing
        Dim MyString As String
        MyString = GetData(InData, "STS,", 5)
        Dim StatusSplit As String() = MyString.Split(",")

        'USE COMMON SECTION
        ProcessRXData_Uniden_Common_HP(InData)

    End Sub

    ''' <summary>
    ''' Applies the same gate as the 536HP handler, then runs the same common processing.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_436HP_SDS100(ByVal InData As String)


        If Not XMLPresentSerialPort Then

            If Not InData.Contains("STS,") OrElse Not InData.Contains("GLG,") Then Exit Sub


        Else

            If InData.Contains("STS,") AndAlso InData.Contains("GLG,") Then
                If InData.Contains("GSI,<XML>,") AndAlso InData.Contains("</ScannerInfo>") OrElse InData.Contains("GSI,OK") Then
                    'collect the XML data and process
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        End If

        'USE COMMON SECTION
        ProcessRXData_Uniden_Common_HP(InData)

    End Sub

End Class
