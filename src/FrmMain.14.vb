Option Compare Text

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Holds the caption template that DisplayCustomCaption passes to GetFormatters together with
    ''' the current time to build the window title.
    ''' </summary>
    Public WithEvents TextBox17 As DMTextBox

#Region "RX Data Processing"
    ''' <summary>
    ''' Parses a frame of four 16-character display lines followed by a status character at index
    ''' 64, so InData shorter than 65 characters makes Substring throw. Nothing is updated unless
    ''' bit value 8 of that status character is set. Under Option Compare Text the = and &lt;&gt;
    ''' tests below ignore case, but StartsWith and Contains do not. The Static locals keep their
    ''' values between calls, so the frequency, tone and talkgroup names can stay on screen while
    ''' the display briefly shows something else.
    ''' </summary>
    Private Sub ProcessRXData_GRE_A(ByVal InData As String)

        Static TGIDChannel As String
        Static TGIDSystem As String
        Static LimitSearchFreq As String
        Static LimitSearchTone As String
        Dim TempStr As String = String.Empty
        Dim LineData1 As String = InData.Substring(0, 16) 'System
        Dim LineData2 As String = InData.Substring(16, 16) 'Talkgroup
        Dim LineData3 As String = InData.Substring(32, 16) 'Group
        Dim LineData4 As String = InData.Substring(48, 16) 'Tone
        Dim BC1 As Byte = Asc(InData.Chars(64))

        If (BC1 And 8) = 8 Then
            If LineData1.Substring(8, 4) = "CONV" Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Conventional"
                TempStr = LineData3.Trim
                ' A "Scan List" line is not stored, so the last real group name stays as the
                ' channel name.
                If Not TempStr.Contains("Scan List") Then TGIDSystem = TempStr
                ScannerData1.ChannelName = TGIDSystem
                TempStr = LineData2.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                ' Only the five characters after the three-character prefix are read as the tone,
                ' and they are stored only if numeric.
                If LineData4.StartsWith("CT:") OrElse LineData4.StartsWith("DS:") OrElse LineData4.StartsWith("NA:") Then 'DS and NA for amateur radio
                    TempStr = LineData4.Substring(3, 5).Trim
                    If IsNumericStr(TempStr) Then ScannerData1.Tone = TempStr
                End If
            ElseIf LineData1.Substring(2, 12) = "NOAA Weather" Then
                ScannerData1.Activity = True
                TempStr = LineData2.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                ScannerData1.SystemName = "NOAA Weather"
                ScannerData1.ChannelName = LineData2.Substring(0, 4).Trim
            ElseIf LineData1.Substring(8, 4) = "LMIT" Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = LineData3.Trim
                ' The same field shows either the frequency (columns 5-15) or "CT:" plus a tone
                ' (columns 11-15). A new frequency clears the cached tone. A tone frame keeps the
                ' cached frequency, so a frequency frame followed by a CT frame shows both values
                ' together.
                If LineData2.Substring(7, 3) <> "CT:" Then
                    If LimitSearchFreq <> LineData2.Substring(5, 11).Trim Then
                        If IsNumericStr(LineData2.Substring(5, 11).Trim) Then LimitSearchFreq = LineData2.Substring(5, 11).Trim
                        LimitSearchTone = String.Empty
                    End If
                Else
                    LimitSearchTone = LineData2.Substring(11, 5).Trim
                End If
                ' The cached values are forwarded only when numeric, so a non-numeric field leaves
                ' the previous ScannerData1 values in place.
                If IsNumericStr(LimitSearchFreq) Then ScannerData1.Frequency = LimitSearchFreq
                If IsNumericStr(LimitSearchTone) Then ScannerData1.Tone = LimitSearchTone
            ElseIf LineData1.Substring(8, 3) = "SR-" Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = LineData3.Trim
                If LineData2.Substring(7, 3) <> "CT:" Then
                    If LimitSearchFreq <> LineData2.Substring(5, 11).Trim Then
                        LimitSearchFreq = LineData2.Substring(5, 11).Trim
                        LimitSearchTone = String.Empty
                    End If
                Else
                    LimitSearchTone = LineData2.Substring(11, 5).Trim
                End If
                If IsNumericStr(LimitSearchFreq) Then ScannerData1.Frequency = LimitSearchFreq
                If IsNumericStr(LimitSearchTone) Then ScannerData1.Tone = LimitSearchTone
            ElseIf LineData1.Substring(8, 4) = "STLK" Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Signal Stalker"
                If LineData2.Substring(7, 3) <> "CT:" Then
                    If LimitSearchFreq <> LineData2.Substring(5, 11).Trim Then
                        LimitSearchFreq = LineData2.Substring(5, 11).Trim
                        LimitSearchTone = String.Empty
                    End If
                Else
                    LimitSearchTone = LineData2.Substring(11, 5).Trim
                End If
                If IsNumericStr(LimitSearchFreq) Then ScannerData1.Frequency = LimitSearchFreq
                If IsNumericStr(LimitSearchTone) Then ScannerData1.Tone = LimitSearchTone
            ElseIf LineData1.StartsWith("Srch") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Search " & LineData1.Substring(5, 8).Trim
                If LineData2.Substring(7, 3) <> "CT:" Then
                    If LimitSearchFreq <> LineData2.Substring(5, 11).Trim Then
                        LimitSearchFreq = LineData2.Substring(5, 11).Trim
                        LimitSearchTone = String.Empty
                    End If
                Else
                    LimitSearchTone = LineData2.Substring(11, 5).Trim
                End If
                If IsNumericStr(LimitSearchFreq) Then ScannerData1.Frequency = LimitSearchFreq
                If IsNumericStr(LimitSearchTone) Then ScannerData1.Tone = LimitSearchTone
            ElseIf LineData1.Substring(8, 4) = "TGRP" Then
                ScannerData1.Activity = True

                If LineData2.Substring(0, 2) = "VC" OrElse LineData2.Substring(0, 2) = "DG" OrElse LineData2.Substring(0, 2) = "CC" Then
                    If LineData2.Substring(0, 2) = "VC" OrElse LineData2.Substring(0, 2) = "DG" Then
                        If LimitSearchFreq <> LineData2.Substring(5, 11).Trim Then
                            If IsNumericStr(LineData2.Substring(5, 11).Trim) Then LimitSearchFreq = LineData2.Substring(5, 11).Trim
                            TGIDSystem = LineData3.Trim
                            TGIDChannel = String.Empty
                        End If
                    End If
                    If TGIDSystem <> LineData3.Trim Then TGIDChannel = LineData3.Trim
                End If

                If LineData3.Substring(0, 4) = "*ID:" Then
                    ScannerData1.TalkGroup = LineData3.Substring(4).Trim
                End If

                ScannerData1.SystemName = TGIDChannel
                ScannerData1.ChannelName = TGIDSystem
                ' Written without a numeric check, so it may be empty or hold a value cached by a
                ' search branch, because the static is shared.
                ScannerData1.Frequency = LimitSearchFreq
                If LineData4.StartsWith("RadioID:") Then
                    ' The radio ID occupies the eight characters after the "RadioID:" prefix.
                    ScannerData1.UID1 = LineData4.Substring(8, 8).Trim
                End If
            End If
        End If
    End Sub

    Private Sub ProcessRXData_GRE_B(ByVal InData As String)

        Static ProScanSystemTemp As String
        Static TGIDSystem As String
        Static ProScanGroupTemp As String
        Static TGIDChannel As String
        Dim TempStr As String
        Dim LineData1 As String = InData.Substring(0, 16) 'System
        Dim LineData2 As String = InData.Substring(16, 16) 'Talkgroup
        Dim LineData3 As String = InData.Substring(32, 16) 'Group
        Dim LineData4 As String = InData.Substring(48, 16) 'Tone
        Dim BC1 As Byte = Asc(InData.Chars(64))

        If (BC1 And 8) = 8 Then
            If LineData2.StartsWith("CONV") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Conventional"
                ScannerData1.ChannelName = LineData3.Trim
                TempStr = LineData4.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData4.StartsWith("CTCSS") OrElse LineData4.StartsWith("DSC") Then
                    ' The "CTCSS" or "DSC" label and any DEL characters are removed, and the rest
                    ' is stored as the tone without a numeric check.
                    ScannerData1.Tone = LineData4.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim ' Chr(127) = DEL
                End If
            ElseIf LineData2.StartsWith("Channel:") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Conventional"
                ScannerData1.ChannelName = LineData3.Trim
            ElseIf LineData1.Substring(2, 12) = "NOAA Weather" Then
                ScannerData1.Activity = True
                TempStr = LineData2.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                ScannerData1.SystemName = "NOAA Weather"
                ScannerData1.ChannelName = LineData2.Substring(0, 4).Trim
            ElseIf LineData1.StartsWith("-Service Search-") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Service Search"
                If LineData3.StartsWith("Limit Search") Then
                    ScannerData1.ChannelName = "Limit Search"
                Else
                    ScannerData1.ChannelName = LineData2.Trim
                End If
                TempStr = LineData3.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData4.StartsWith("CTCSS") OrElse LineData4.StartsWith("DSC") Then
                    ScannerData1.Tone = LineData4.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim ' Chr(127) = DEL
                End If
            ElseIf LineData1.StartsWith("Signal Stalker") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Signal Stalker"
                ScannerData1.ChannelName = "Signal Stalker"
                TempStr = LineData3.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData4.StartsWith("CTCSS") OrElse LineData4.StartsWith("DSC") Then
                    ScannerData1.Tone = LineData4.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim ' Chr(127) = DEL
                End If
            ElseIf LineData2.StartsWith("Group:") Then
                ScannerData1.Activity = True
                TempStr = LineData3.Trim
                If Not IsNumericStr(TempStr.Replace("-", String.Empty)) Then
                    If ProScanGroupTemp <> TempStr Then
                        ProScanSystemTemp = LineData4.Trim
                        ProScanGroupTemp = TempStr
                    End If
                End If
                ScannerData1.ChannelName = ProScanGroupTemp
                ScannerData1.SystemName = ProScanSystemTemp
            ElseIf LineData2.StartsWith("TGRP") Then
                ScannerData1.Activity = True
                TempStr = LineData3.Trim
                If Not IsNumericHexStr(TempStr.Replace("-", String.Empty)) Then
                    If ProScanSystemTemp <> LineData4.Trim OrElse ProScanGroupTemp <> TempStr Then
                        ProScanSystemTemp = LineData4.Trim
                        ProScanGroupTemp = TempStr
                        TGIDSystem = String.Empty
                        TGIDChannel = String.Empty
                    End If
                Else
                    If TGIDChannel <> TempStr Then
                        TGIDChannel = TempStr
                        TGIDSystem = LineData4.Trim
                    End If
                End If
                ScannerData1.SystemName = ProScanSystemTemp
                ScannerData1.GroupName = TGIDSystem
                ScannerData1.ChannelName = ProScanGroupTemp
                ScannerData1.TalkGroup = TGIDChannel
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses a single string by absolute offsets, with the status character at index 80, so InData
    ''' needs at least 81 characters. The first seven characters identify the display mode. When
    ''' they change, the cached group and frequency are cleared so stale values from the previous
    ''' mode are not shown.
    ''' </summary>
    Private Sub ProcessRXData_GRE_C(ByVal InData As String)

        ' The four-character start value can never equal the seven-character mode string, so the
        ' first call always clears the caches.
        Static TempType As String = "AAAA"
        Static ProScanGroupTemp As String
        Static ProScanFreqTemp As String
        Static ServiceSearchFreq As String
        Static TGIDTemp As String
        Dim TempStr1 As String = String.Empty
        Dim TempStr2 As String = String.Empty
        Dim BC1 As Byte

        TempStr2 = InData.Substring(0, 7)
        If TempType <> TempStr2 Then
            ProScanGroupTemp = String.Empty
            ProScanFreqTemp = String.Empty
        End If
        TempType = TempStr2

        BC1 = Asc(InData.Chars(80))
        If (BC1 And 8) = 8 Then
            If InData.Substring(8, 4) = "CONV" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr1) Then ScannerData1.Frequency = TempStr1
                ' The channel name is captured only on the first CONV frame after a reset and then
                ' held until the mode string changes.
                If ProScanGroupTemp = String.Empty Then ProScanGroupTemp = InData.Substring(32, 16).Trim
                ScannerData1.ChannelName = ProScanGroupTemp
            ElseIf InData.Substring(2, 12) = "NOAA Weather" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr1) Then ScannerData1.Frequency = TempStr1
                ScannerData1.ChannelName = "NOAA Weather"
            ElseIf InData.Substring(8, 4) = "LMIT" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                ' In the search branches a non-numeric frequency field falls back to
                ' ServiceSearchFreq, the last numeric search frequency, which all four search
                ' modes share.
                If IsNumericStr(TempStr1) Then
                    ScannerData1.Frequency = TempStr1
                    ServiceSearchFreq = TempStr1
                Else
                    If IsNumericStr(ServiceSearchFreq) Then ScannerData1.Frequency = ServiceSearchFreq
                End If
                ScannerData1.ChannelName = InData.Substring(32, 16).Trim
            ElseIf InData.Substring(8, 3) = "SR-" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr1) Then
                    ScannerData1.Frequency = TempStr1
                    ServiceSearchFreq = TempStr1
                Else
                    If IsNumericStr(ServiceSearchFreq) Then ScannerData1.Frequency = ServiceSearchFreq
                End If
                ScannerData1.ChannelName = InData.Substring(32, 16).Trim
            ElseIf InData.Substring(8, 4) = "STLK" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr1) Then
                    ScannerData1.Frequency = TempStr1
                    ServiceSearchFreq = TempStr1
                Else
                    If IsNumericStr(ServiceSearchFreq) Then ScannerData1.Frequency = ServiceSearchFreq
                End If
                ScannerData1.ChannelName = "Signal Stalker"
            ElseIf InData.Substring(0, 4) = "Srch" Then
                ScannerData1.Activity = True
                TempStr1 = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr1) Then
                    ScannerData1.Frequency = TempStr1
                    ServiceSearchFreq = TempStr1
                Else
                    If IsNumericStr(ServiceSearchFreq) Then ScannerData1.Frequency = ServiceSearchFreq
                End If
                ScannerData1.ChannelName = "Search " & InData.Substring(5, 8).Trim
            ElseIf InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" OrElse InData.Substring(16, 2) = "CC" Then
                ScannerData1.Activity = True
                If InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" Then
                    TempStr1 = InData.Substring(21, 11).Trim
                End If
                If IsNumericStr(TempStr1) Then ProScanFreqTemp = TempStr1
                If ProScanFreqTemp <> String.Empty Then ScannerData1.Frequency = ProScanFreqTemp
                ' The "*ID:" or "ID:" prefix is stripped from columns 32-47. As with CONV, the
                ' group is only captured when the cache is empty.
                If ProScanGroupTemp = String.Empty Then ProScanGroupTemp = InData.Substring(32, 16).Replace("*ID:", String.Empty).Replace("ID:", String.Empty).Trim
                ScannerData1.ChannelName = ProScanGroupTemp
                Dim CurrentState As String = GetFreqTGID()
                ' Activity was set True just above, so UID1 is cleared whenever the GetFreqTGID
                ' result differs from the previous frame's. This keeps an old radio ID from being
                ' shown against a new call.
                If Not ScannerData1.Activity OrElse TGIDTemp <> CurrentState Then ScannerData1.UID1 = String.Empty
                TGIDTemp = CurrentState

                ' The radio ID is read from columns 72-79 after the "RadioID:" label and is
                ' accepted only if it is hex.
                If InData.Substring(64, 8) = "RadioID:" Then
                    TempStr1 = InData.Substring(72, 8).Trim
                    If IsNumericHexStr(TempStr1) Then
                        ScannerData1.UID1 = TempStr1
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses a six-line frame of 16-character lines with the status character at index 96, so
    ''' InData needs at least 97 characters. Like the B layout, it tells names from numeric or hex
    ''' IDs and caches text names in Static locals across frames.
    ''' </summary>
    Private Sub ProcessRXData_GRE_D(ByVal InData As String)

        Static ProScanGroupTemp1 As String
        Static ProScanChannelTemp As String
        Static TGIDSystem As String
        Static TGIDFreq As String
        Dim TempStr As String
        Dim LineData1 As String = InData.Substring(0, 16) 'System
        Dim LineData2 As String = InData.Substring(16, 16) 'Talkgroup
        Dim LineData3 As String = InData.Substring(32, 16) 'Group
        Dim LineData4 As String = InData.Substring(48, 16) 'Tone
        Dim LineData5 As String = InData.Substring(64, 16) 'Tone
        Dim LineData6 As String = InData.Substring(80, 16) 'Tone
        Dim BC1 As Byte = Asc(InData.Chars(96))

        If (BC1 And 8) = 8 Then
            ScannerData1.UID1 = String.Empty
            If LineData3.StartsWith("CONV") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = LineData2.Trim
                ScannerData1.ChannelName = LineData4.Trim
                TempStr = LineData5.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData6.StartsWith("CTCSS") OrElse LineData6.StartsWith("DSC") Then
                    ScannerData1.Tone = LineData6.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim
                End If
            ElseIf LineData3.StartsWith("Channel:") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Conventional"
                ScannerData1.ChannelName = LineData5.Trim
            ElseIf LineData1.Substring(2, 12) = "NOAA Weather" Then
                ScannerData1.Activity = True
                TempStr = LineData3.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                ScannerData1.SystemName = "NOAA Weather"
                ScannerData1.ChannelName = "NOAA Weather"
            ElseIf LineData1.StartsWith("-Service Search-") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Service Search"
                If LineData3.StartsWith("Limit Search") Then
                    ScannerData1.ChannelName = "Limit Search"
                Else
                    ScannerData1.ChannelName = LineData3.Trim
                End If
                TempStr = LineData4.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData6.StartsWith("CTCSS") OrElse LineData6.StartsWith("DSC") Then
                    ScannerData1.Tone = LineData6.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim ' Chr(127) = DEL
                End If
            ElseIf LineData1.StartsWith("Signal Stalker") Then
                ScannerData1.Activity = True
                ScannerData1.SystemName = "Signal Stalker"
                ScannerData1.ChannelName = "Signal Stalker"
                TempStr = LineData5.Substring(5, 11).Trim
                If IsNumericStr(TempStr) Then ScannerData1.Frequency = TempStr
                If LineData6.StartsWith("CTCSS") OrElse LineData6.StartsWith("DSC") Then
                    ScannerData1.Tone = LineData6.Replace("CTCSS", String.Empty).Replace("DSC", String.Empty).Replace(Chr(127), String.Empty).Trim ' Chr(127) = DEL
                End If
            ElseIf LineData3.StartsWith("Group:") Then
                ScannerData1.Activity = True
                TempStr = LineData5.Trim
                If Not IsNumericStr(TempStr.Replace("-", String.Empty)) Then
                    If ProScanGroupTemp1 <> LineData4.Trim OrElse ProScanChannelTemp <> TempStr Then
                        ProScanGroupTemp1 = LineData4.Trim
                        ProScanChannelTemp = TempStr
                    End If
                End If
                ScannerData1.ChannelName = ProScanChannelTemp
                ScannerData1.SystemName = ProScanGroupTemp1
            ElseIf LineData3.StartsWith("TGRP") Then
                ScannerData1.Activity = True
                TempStr = LineData4.Trim
                If Not IsNumericHexStr(TempStr.Replace("-", String.Empty)) Then
                    If ProScanGroupTemp1 <> LineData2.Trim OrElse ProScanChannelTemp <> TempStr Then
                        ProScanGroupTemp1 = LineData2.Trim
                        ProScanChannelTemp = TempStr
                        TGIDSystem = String.Empty
                        TGIDFreq = String.Empty
                    End If
                Else
                    If TGIDSystem <> TempStr Then
                        TGIDSystem = TempStr
                        If LineData6.StartsWith("CC:") Then
                            If IsNumericStr(LineData6.Substring(5, 11).Trim) Then TGIDFreq = LineData6.Substring(5, 11).Trim
                        End If
                    End If
                End If
                ScannerData1.SystemName = ProScanGroupTemp1
                ScannerData1.ChannelName = ProScanChannelTemp
                ScannerData1.TalkGroup = TGIDSystem
                ' Written without a check, so it is empty after a name change until a "CC:" frame
                ' supplies a frequency.
                ScannerData1.Frequency = TGIDFreq
            End If
            ' This check runs for every branch above, not only for talkgroup frames.
            If LineData6.StartsWith("RadioID:") Then
                ScannerData1.UID1 = LineData6.Substring(8, 8).Trim
            End If

        End If

    End Sub

    ''' <summary>
    ''' Parses a tab-separated record and needs more than 19 fields, so at least 20. Field 12 must
    ''' be "0" and field 2 must not be "NG". Field 2 becomes the frequency when it contains a dot
    ''' and the talkgroup otherwise.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_HomePatrol_1(ByVal InData As String)

        Static UnidenHPFreqTGIDTemp As String
        Dim SplitData() As String = InData.Split(ControlChars.Tab)
        Dim FreqTGID As String
        Dim TempStr As String

        If SplitData.Length > 19 Then
            If SplitData(12) = "0" AndAlso SplitData(2) <> "NG" Then
                ScannerData1.Activity = True
                If SplitData(2).Contains(".") Then ScannerData1.Frequency = SplitData(2) Else ScannerData1.TalkGroup = SplitData(2)

                ' A non-zero field 5 is converted by ImportValidationToneConversion_B. Results
                ' with a dot get a "C " prefix and other results get "D ". "Off" and "Search" are
                ' stored unprefixed. Only when field 5 is empty or "0" is a hex field 6 used, with
                ' an "N " prefix.
                If SplitData(5) <> "0" AndAlso SplitData(5) <> String.Empty Then
                    TempStr = ImportValidationToneConversion_B(SplitData(5).Trim)
                    If TempStr <> "Off" AndAlso TempStr <> "Search" Then
                        If TempStr.Contains(".") Then
                            ScannerData1.Tone = "C " & TempStr.Trim
                        Else
                            ScannerData1.Tone = "D " & TempStr.Trim
                        End If
                    Else
                        ScannerData1.Tone = TempStr.Trim
                    End If
                ElseIf SplitData(6) <> "NONE" AndAlso SplitData(6) <> String.Empty Then
                    If IsNumericHexStr(SplitData(6)) Then
                        ScannerData1.Tone = "N " & SplitData(6).Trim
                    End If
                End If

                ' Empty name fields do not overwrite, so the previous system, group and channel
                ' names stay shown.
                If SplitData(8) <> String.Empty Then ScannerData1.SystemName = SplitData(8).Trim
                If SplitData(9) <> String.Empty Then ScannerData1.GroupName = SplitData(9).Trim
                If SplitData(10) <> String.Empty Then ScannerData1.ChannelName = SplitData(10).Trim

                FreqTGID = GetFreqTGID()
                ' The radio ID is cleared when the GetFreqTGID value changes between records. Then
                ' it is taken from field 15 with "UID:" removed, so "UID:12345" gives "12345".
                If Not ScannerData1.Activity OrElse UnidenHPFreqTGIDTemp <> FreqTGID Then ScannerData1.UID1 = String.Empty
                UnidenHPFreqTGIDTemp = FreqTGID
                If SplitData(15) <> String.Empty Then ScannerData1.UID1 = SplitData(15).Replace("UID:", String.Empty).Trim
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each call starts a new thread, so the 100 ms sleep in FlashDataLight1 does not block the
    ''' caller. Calls closer than 100 ms apart run overlapping threads.
    ''' </summary>
    Private Sub FlashDataLight()

        RadioResponding = True
        Dim DataLightThread As New System.Threading.Thread(AddressOf FlashDataLight1)
        DataLightThread.Start()

    End Sub

    Private Sub FlashDataLight1()

        ' Two UpdateGUI calls 100 ms apart make the flash. Both run on the background thread.
        UpdateGUI(10, Nothing)
        System.Threading.Thread.Sleep(100)
        UpdateGUI(9, Nothing)

    End Sub

    ''' <summary>
    ''' Sets UID2 to the name of the first UIDLookupList entry whose system filter matches and whose
    ''' key matches UID1 or UID3. UID2 is emptied first, so no match leaves it empty. Each entry is
    ''' split on the "LOGTEXT=" and "SYSTEM=" markers: the text before the first marker is the key,
    ''' the next piece is the name, and the third piece is the system filter. The filter is compared
    ''' after ReplaceNoSpacesToLower, the same normalisation applied to the current system name.
    ''' </summary>
    Private Sub UIDLookup()

        Dim Temp1() As String
        Dim LogText As String
        Dim DataItem1 As String
        Dim DataItem2 As String
        Dim Found As Boolean
        Dim SystemName1 As String
        Test.d("UIDLookup: " & ScannerData1.SystemName & " - " & ScannerData1.UID1 & " - " & ScannerData1.UID2 & " - " & ScannerData1.UID3)

        SystemName1 = ReplaceNoSpacesToLower(ScannerData1.SystemName)
        ScannerData1.UID2 = String.Empty

        For Each UIDEntry As String In UIDLookupList
            LogText = String.Empty
            DataItem1 = String.Empty
            DataItem2 = String.Empty
            Found = False
            ' Quote-comma-quote sequences (Chr 34, 44, 34) become a single comma before splitting.
            UIDEntry = UIDEntry.Replace(Chr(34) & Chr(44) & Chr(34), Chr(44))
            Temp1 = UIDEntry.Split(New String() {"LOGTEXT=", "SYSTEM="}, StringSplitOptions.None)
            If Temp1.Length > 0 Then LogText = Temp1(0).Trim
            If Temp1.Length > 1 Then DataItem1 = Temp1(1).Trim
            If Temp1.Length > 2 Then DataItem2 = ReplaceNoSpacesToLower(Temp1(2))
            ' An entry with "SYSTEM=" but no value gets a fixed non-empty filter, so it does not
            ' fall into the match-any-system branch below.
            If UIDEntry.Contains("SYSTEM=") AndAlso DataItem2 = String.Empty Then DataItem2 = "eavsfdhncln24qaedzckz"
            If DataItem2 = String.Empty Then
                Found = True
            ElseIf (DataItem2.Contains("*") OrElse DataItem2.Contains("?")) AndAlso SystemName1 <> String.Empty AndAlso SystemName1 Like DataItem2 Then
                Found = True
            ElseIf SystemName1 <> String.Empty AndAlso SystemName1 = DataItem2 Then
                Found = True
            End If

            If Found Then
                If LogText <> String.Empty Then
                    ' A key without " TO " must equal UID1 or UID3 exactly. Otherwise it is an
                    ' inclusive numeric range: "100 TO 199" with UID1 "150" matches because 100 <=
                    ' 150 <= 199.
                    If Not LogText.Contains(" TO ") Then
                        If ScannerData1.UID1 <> String.Empty AndAlso ScannerData1.UID1 = LogText OrElse
                            ScannerData1.UID3 <> String.Empty AndAlso ScannerData1.UID3 = LogText Then
                            ScannerData1.UID2 = DataItem1
                            Exit For
                        End If
                    Else
                        Dim Temp3() As String = LogText.Split(New String() {" TO "}, StringSplitOptions.None)
                        If IsNumericStr(Temp3(0)) AndAlso IsNumericStr(Temp3(1)) Then
                            ' UID1 is tested when non-empty and numeric. UID3 is tested only when
                            ' UID1 fails that check, not when UID1 is outside the range. CInt
                            ' throws OverflowException for values beyond the Int32 range.
                            If ScannerData1.UID1 <> String.Empty AndAlso IsNumericStr(ScannerData1.UID1) Then
                                If CInt(ScannerData1.UID1) >= CInt(Temp3(0)) AndAlso CInt(ScannerData1.UID1) <= CInt(Temp3(1)) Then
                                    ScannerData1.UID2 = DataItem1
                                    Exit For
                                End If
                            ElseIf ScannerData1.UID3 <> String.Empty AndAlso IsNumericStr(ScannerData1.UID3) Then
                                If CInt(ScannerData1.UID3) >= CInt(Temp3(0)) AndAlso CInt(ScannerData1.UID3) <= CInt(Temp3(1)) Then
                                    ScannerData1.UID2 = DataItem1
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the title from ProgramName and the formatted TextBox17 template, and assigns it
    ''' only when it changes so an unchanged title is not set again.
    ''' </summary>
    Private Sub DisplayCustomCaption()

        Dim TempStr As String = ProgramName & " " & GetFormatters(TextBox17.Text, Now).Trim

        If Text <> TempStr Then Text = TempStr

        If NotifyIcon1.Visible Then
            ' The tray text is limited to the first 63 characters, because NotifyIcon.Text in .NET
            ' Framework rejects longer strings.
            Dim TempStr1 As String = Mid(Text, 1, 63)
            ' The Tag holds the last text shown. CStr turns an unset Tag into an empty string, so
            ' the first caption always counts as changed.
            If TempStr1 <> CStr(NotifyIcon1.Tag) Then
                If Not CheckBox2.Checked Then
                    NotifyIcon1.Text = TempStr1
                    NotifyIcon1.Tag = TempStr1
                Else
                    NotifyIcon1.Text = String.Empty
                    ' In balloon mode the tooltip is blanked. While idle, the Tag is reset so the
                    ' next active caption raises a balloon even if its text matches the last one.
                    If Not ScannerData1.Activity Then
                        NotifyIcon1.Tag = String.Empty
                    Else
                        NotifyIcon1.ShowBalloonTip(0, String.Empty, TempStr1, ToolTipIcon.None)
                        NotifyIcon1.Tag = TempStr1
                    End If
                End If
            End If
        End If

    End Sub
#End Region

End Class
