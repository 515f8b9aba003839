' Parses status lines from several scanner protocols into the shared Main.ScannerData1 record, and
' also runs the main form's serial port, caption and tray text, and the process list used to pick
' a metadata source. Two fixed-column parsers, a tab-separated parser and a comma-separated
' STS/GLG parser each set Activity, frequency or talkgroup, names, tone and a UID that is
' translated through Main.UIDLookupList. Form-level keeper fields carry a group, talkgroup,
' channel or frequency from one call to the next, so a line that lacks a value reports the last
' one seen. Process enumeration runs on a BackgroundWorker, and its results come back to
' DataGridView3 in the completion handler. Option Compare Text makes every = and <> string test in
' this file case-insensitive.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports System.Threading
Imports System.Globalization
Imports System.ComponentModel

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region "Functions - Serial Port Communications - Marantz"

    ''' <summary>
    ''' Handles lines of at least 65 characters, since character 64 is read as a flag. The layout
    ''' tests run in order and the first match exits, so a line matching two prefixes is handled by
    ''' the earlier test. Fields that fail validation leave the earlier ScannerData1 values in
    ''' place.
    ''' </summary>
    Private Sub ProcessRXData_GRE_B(ByVal InData As String)

        ' Example: a flag character with code 72 gives 72 And 8 = 8, so the line is parsed, while
        ' code 64 gives 0 and the whole line is ignored.
        If (CByte(Asc(InData(64))) And 8) = 8 Then 'bit 3 indicates new detailed line of data

            ' A channel line carries only the name in columns 32 to 47, so the frequency is left
            ' as it was.
            If InData.Substring(16, 8) = "Channel:" Then
                Main.ScannerData1.Activity = True
                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim
                Exit Sub
            End If
            ' The frequency in columns 53 to 63 is taken only when numeric, so a blank field keeps
            ' the previous frequency.
            If InData.Substring(16, 4) = "CONV" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(53, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim
                Exit Sub
            End If
            If InData.Substring(2, 12) = "NOAA Weather" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                Main.ScannerData1.ChannelName = "NOAA Weather"
                Exit Sub
            End If
            ' The same header covers two search kinds, and the text at column 16 decides which
            ' name is reported.
            If InData.Substring(0, 16) = "-Service Search-" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(37, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                If InData.Substring(16, 12) = "Limit Search" Then
                    Main.ScannerData1.ChannelName = "Limit Search"
                Else
                    Main.ScannerData1.ChannelName = "Service Search"
                End If
                Exit Sub
            End If
            If InData.Substring(0, 14) = "Signal Stalker" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(37, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                Main.ScannerData1.ChannelName = "Signal Stalker"
                Exit Sub
            End If
            ' If the field is numeric once dashes are removed, it is not taken as a name. Example:
            ' "123-45" becomes "12345", which is numeric, so the previous group name is kept,
            ' while "Fire Dispatch" replaces it.
            If InData.Substring(16, 6) = "Group:" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(32, 16).Trim
                If IsNumericStr(TempStr.Replace("-", String.Empty)) = False Then
                    If TempStr <> GroupNameKeeper1 Then
                        GroupNameKeeper1 = TempStr
                    End If
                End If
                Main.ScannerData1.ChannelName = GroupNameKeeper1
                Exit Sub
            End If
            If InData.Substring(16, 4) = "TGRP" Then
                Main.ScannerData1.Activity = True
                Dim TempStr As String = InData.Substring(32, 16).Trim
                ' The hex test separates an ID from a name. Example: "1A2-F" becomes "1A2F", which
                ' is hex, so it is stored as the talkgroup, while a name made only of hex letters
                ' is also treated as an ID.
                If IsNumericHexStr(TempStr.Replace("-", String.Empty)) = False Then
                    If TempStr <> GroupNameKeeper1 Then
                        GroupNameKeeper1 = TempStr
                        ' A new group name clears the stored talkgroup, so an ID from the old
                        ' group is not reported under the new one.
                        TalkGroupKeeper1 = String.Empty
                    End If
                Else
                    If TempStr <> TalkGroupKeeper1 Then
                        TalkGroupKeeper1 = TempStr
                    End If
                End If
                Main.ScannerData1.TalkGroup = TalkGroupKeeper1
                Main.ScannerData1.ChannelName = GroupNameKeeper1
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles wider lines in which the flag is character 80, so at least 81 characters are needed.
    ''' The first seven characters act as a header, and a change of header clears the channel and
    ''' frequency keepers so values from the previous channel do not carry over.
    ''' </summary>
    Private Sub ProcessRXData_GRE_C(ByVal InData As String)

        Dim TempStr As String = String.Empty
        Dim TempStr1 As String = String.Empty
        ' Static keeps its value between calls. The four-character start value can never equal a
        ' seven-character header, so the first call always clears the keepers.
        Static PreviousHeader As String = "AAAA"

        TempStr1 = InData.Substring(0, 7)
        If PreviousHeader <> TempStr1 Then
            ChannelNameKeeper1 = String.Empty
            FreqKeeper1 = String.Empty
        End If
        PreviousHeader = TempStr1

        ' UID is cleared on every call, so only a line with a RadioID field in this same call sets
        ' it.
        Main.ScannerData1.UID = String.Empty

        If (CByte(Asc(InData(80))) And 8) = 8 Then 'bit 3 indicates new detailed line of data

            If InData.Substring(8, 4) = "CONV" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                ' Only the first channel name seen under a header is kept, and later lines with
                ' the same header reuse it.
                If ChannelNameKeeper1 = String.Empty Then
                    ChannelNameKeeper1 = InData.Substring(32, 16).Trim
                End If
                Main.ScannerData1.ChannelName = ChannelNameKeeper1
                Exit Sub
            End If
            If InData.Substring(2, 12) = "NOAA Weather" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                End If
                Main.ScannerData1.ChannelName = "NOAA Weather"
                Exit Sub
            End If
            ' For the search-style layouts, a numeric frequency is also saved in
            ' LimitedFreqKeeper1. Example: one line with "146.5200" sets both values, and a
            ' following line with a blank field still reports 146.5200.
            If InData.Substring(8, 4) = "LMIT" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                    LimitedFreqKeeper1 = TempStr
                Else
                    If IsNumericStr(LimitedFreqKeeper1) = True Then
                        Main.ScannerData1.Frequency = LimitedFreqKeeper1
                    End If
                End If
                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim
                Exit Sub
            End If
            If InData.Substring(8, 3) = "SR-" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                    LimitedFreqKeeper1 = TempStr
                Else
                    If IsNumericStr(LimitedFreqKeeper1) = True Then
                        Main.ScannerData1.Frequency = LimitedFreqKeeper1
                    End If
                End If
                Main.ScannerData1.ChannelName = InData.Substring(32, 16).Trim
                Exit Sub
            End If
            If InData.Substring(8, 4) = "STLK" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                    LimitedFreqKeeper1 = TempStr
                Else
                    If IsNumericStr(LimitedFreqKeeper1) = True Then
                        Main.ScannerData1.Frequency = LimitedFreqKeeper1
                    End If
                End If
                Main.ScannerData1.ChannelName = "Signal Stalker"
                Exit Sub
            End If
            If InData.Substring(0, 4) = "Srch" Then
                Main.ScannerData1.Activity = True
                TempStr = InData.Substring(21, 11).Trim
                If IsNumericStr(TempStr) = True Then
                    Main.ScannerData1.Frequency = TempStr
                    LimitedFreqKeeper1 = TempStr
                Else
                    If IsNumericStr(LimitedFreqKeeper1) = True Then
                        Main.ScannerData1.Frequency = LimitedFreqKeeper1
                    End If
                End If
                ' The reported name is "Search " followed by columns 5 to 12 of the line.
                Main.ScannerData1.ChannelName = "Search " & InData.Substring(5, 8).Trim
                Exit Sub
            End If

            ' For a CC line TempStr is still empty, because every earlier branch that assigns it
            ' exits, so FreqKeeper1 keeps the last VC or DG frequency seen under the same header.
            If InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" OrElse InData.Substring(16, 2) = "CC" Then
                'Valid GRE channel types
                Main.ScannerData1.Activity = True

                If InData.Substring(16, 2) = "VC" OrElse InData.Substring(16, 2) = "DG" Then
                    TempStr = InData.Substring(21, 11).Trim
                End If
                If IsNumericStr(TempStr) = True Then
                    FreqKeeper1 = TempStr
                End If
                If FreqKeeper1 <> String.Empty Then
                    Main.ScannerData1.Frequency = FreqKeeper1
                End If

                If ChannelNameKeeper1 = String.Empty Then
                    ' "*ID:" is removed before "ID:", otherwise a lone "*" would be left behind.
                    ' Example: "*ID:1234" becomes "1234".
                    ChannelNameKeeper1 = InData.Substring(32, 16).Replace("*ID:", String.Empty).Replace("ID:", String.Empty).Trim
                End If
                Main.ScannerData1.ChannelName = ChannelNameKeeper1

                ' The label sits in columns 64 to 71 and the value in columns 72 to 79, and only a
                ' hex value is used.
                If InData.Substring(64, 8) = "RadioID:" Then
                    TempStr = InData.Substring(72, 8).Trim
                    If IsNumericHexStr(TempStr) = True Then
                        Main.ScannerData1.UID = TempStr
                    End If
                    If Main.ScannerData1.UID <> String.Empty Then
                        ' Each lookup entry is an ID, a space, then a display name. The text up to
                        ' the first space, trimmed, is compared with the UID, and the first match
                        ' replaces it. Example: "1A2B Engine 5" turns UID "1A2B" into "Engine 5".
                        ' An entry with no space gives an empty key, which never equals the
                        ' non-empty UID.
                        For Each UIDStr1 In Main.UIDLookupList
                            Dim SpacePosition As Integer = InStr(UIDStr1, " ")
                            If SpacePosition > -1 Then
                                If Main.ScannerData1.UID = Mid(UIDStr1, 1, SpacePosition).Trim Then
                                    Main.ScannerData1.UID = Mid(UIDStr1, SpacePosition + 1).Trim
                                    Exit For
                                End If
                            End If
                        Next UIDStr1
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses one tab-separated line. It needs more than 19 fields, field 12 equal to "0" and field
    ''' 2 not "NG", and empty fields leave the earlier ScannerData1 values unchanged.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_HomePatrol(ByVal InData As String)

        Dim RowItem As String = InData

        Dim TempArray() As String = RowItem.Split(ControlChars.Tab)
        Dim TempStr1 As String
        Dim SpacePosition As Integer
        Dim UIDStr As String

        Main.ScannerData1.UID = String.Empty
        If TempArray.Length > 19 AndAlso TempArray(12) = "0" AndAlso TempArray(2) <> "NG" Then 'A valid Home Patrol channel
            Main.ScannerData1.Activity = True

            ' A dot marks a frequency, and anything else in field 2 is stored as a talkgroup.
            If TempArray(2).Contains(".") = True Then
                Main.ScannerData1.Frequency = TempArray(2)
            Else
                Main.ScannerData1.TalkGroup = TempArray(2)
            End If

            If TempArray(5) <> "0" AndAlso TempArray(5) <> String.Empty Then 'Valid tone
                ' A converted tone containing a dot is prefixed "C " and any other tone "D ",
                ' while "Off" and "Search" are stored as returned. A hex value in field 6 is used
                ' only when field 5 gives no tone, and it is prefixed "N ".
                TempStr1 = ImportValidationToneConversion_B(TempArray(5).Trim)
                If TempStr1 <> "Off" AndAlso TempStr1 <> "Search" Then
                    If TempStr1.Contains(".") = True Then
                        Main.ScannerData1.Tone = "C" & space(1) & TempStr1.Trim
                    Else
                        Main.ScannerData1.Tone = "D" & space(1) & TempStr1.Trim
                    End If
                Else
                    Main.ScannerData1.Tone = TempStr1.Trim
                End If
            ElseIf TempArray(6) <> "NONE" AndAlso TempArray(6) <> String.Empty Then
                If IsNumericHexStr(TempArray(6)) = True Then
                    Main.ScannerData1.Tone = "N" & space(1) & TempArray(6).Trim
                End If
            End If

            If TempArray(8) <> String.Empty Then
                Main.ScannerData1.SystemName = TempArray(8)
            End If

            If TempArray(9) <> String.Empty Then
                Main.ScannerData1.GroupName = TempArray(9)
            End If

            If TempArray(10) <> String.Empty Then
                Main.ScannerData1.ChannelName = TempArray(10)
            End If
            If TempArray(15) <> String.Empty Then
                ' Only the "UID:" marker is removed here. The value is then translated through the
                ' same lookup rule as in the fixed-column parser.
                Main.ScannerData1.UID = TempArray(15).Replace("UID:", String.Empty)
            End If
            If Main.ScannerData1.UID <> String.Empty Then
                For Each UIDStr In Main.UIDLookupList
                    SpacePosition = InStr(UIDStr, " ")
                    If SpacePosition > -1 Then
                        If Main.ScannerData1.UID = Mid(UIDStr, 1, SpacePosition).Trim Then
                            Main.ScannerData1.UID = Mid(UIDStr, SpacePosition + 1).Trim
                            Exit For
                        End If
                    End If
                Next UIDStr
            End If
        End If

    End Sub

    ''' <summary>
    ''' Pulls the STS and GLG replies out of InData with GetData and splits each on commas. GLG must
    ''' have more than 11 fields. Activity is only ever set True here and never reset, so it keeps
    ''' any value it already had.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_X36HP(ByVal InData As String)

        Dim TempArray2() As String
        Dim STSReturn As String
        Dim STSArray() As String
        Dim GLGReturn As String
        Dim GLGArray() As String
        Dim TempStr1 As String
        Dim SpacePosition As Integer
        Dim UIDStr As String

        STSReturn = GetData(InData, "STS,", 5)
        '****************************************************************************************************************
        STSArray = STSReturn.Split(Chr(44))
        '****************************************************************************************************************
        GLGReturn = GetData(InData, "GLG,", 5)
        '****************************************************************************************************************
        GLGArray = GLGReturn.Split(Chr(44))

        If GLGArray Is Nothing = False AndAlso GLGArray.Length > 11 Then

            If GLGArray(7) = "1" Then
                Main.ScannerData1.Activity = True
            End If
            ' After any "ID:" is removed, field 0 with a dot is a frequency and goes through
            ' FormatFreq1; otherwise it is a talkgroup.
            GLGArray(0) = GLGArray(0).Replace("ID:", String.Empty).Trim
            If GLGArray(0).Contains(".") = True Then
                Main.ScannerData1.Frequency = FormatFreq1(GLGArray(0)).Trim
            Else
                Main.ScannerData1.TalkGroup = GLGArray(0).Trim
            End If
            ' The system name is STS field 5 with control characters 6 and 7 removed, and it is
            ' only set when that field exists.
            If STSArray.Length > 5 Then Main.ScannerData1.SystemName = STSArray(5).Replace(Chr(6), String.Empty).Replace(Chr(7), String.Empty).Trim
            Main.ScannerData1.GroupName = GLGArray(5).Trim
            Main.ScannerData1.ChannelName = GLGArray(6).Trim

            TempStr1 = String.Empty
            ' Field 3 gives the tone using the same prefix rules as the tab-separated parser. When
            ' field 3 is 0 or blank, field 11 with "NONE" removed is used, but only if what
            ' remains is hex.
            If GLGArray(3) <> "0" AndAlso GLGArray(3).Trim <> String.Empty Then 'Valid tone
                TempStr1 = ImportValidationToneConversion_B(GLGArray(3).Trim)
                If TempStr1 <> "Off" AndAlso TempStr1 <> "Search" Then
                    If TempStr1.Contains(".") = True Then
                        Main.ScannerData1.Tone = "C" & space(1) & TempStr1.Trim
                    Else
                        Main.ScannerData1.Tone = "D" & space(1) & TempStr1.Trim
                    End If
                Else
                    Main.ScannerData1.Tone = TempStr1.Trim
                End If
            ElseIf GLGArray.Length > 11 Then
                TempStr1 = GLGArray(11).Replace("NONE", String.Empty).Trim
                If TempStr1 <> String.Empty AndAlso IsNumericHexStr(TempStr1) = True Then
                    Main.ScannerData1.Tone = "N" & space(1) & TempStr1.Trim
                End If
            End If
        End If

        ' UID is not cleared at the start of this method. If neither marker below is found, the
        ' previous UID stays.
        If Main.ScannerData1.Activity Then

            SpacePosition = InStr(STSReturn, "UID:", CompareMethod.Text)
            If SpacePosition > 0 Then
                ' Takes seven characters starting one character past the colon of the first "UID:"
                ' in the STS reply.
                Main.ScannerData1.UID = Mid(STSReturn, SpacePosition + 5, 7).Trim
            End If
            If Main.ScannerData1.UID = String.Empty Then
                SpacePosition = InStr(STSReturn, ",%", CompareMethod.Text)
                If SpacePosition > 0 Then
                    ' Fallback: takes up to 15 characters that follow the first ",%" in the STS
                    ' reply.
                    Main.ScannerData1.UID = Mid(STSReturn, SpacePosition + 2, 15).Trim
                End If
            End If

            ' Entries are split on "=". A one-part entry ("ID name") applies to any system, and a
            ' two-part entry ("System=ID name") applies only when its system matches SystemName.
            ' Entries with more than one "=" are skipped. Example: "County=1234 Dispatch" with
            ' system "County" and UID "1234" gives "Dispatch".
            For Each UIDStr In Main.UIDLookupList
                TempArray2 = UIDStr.Split(Chr(61))
                SpacePosition = InStr(TempArray2(TempArray2.Length - 1), " ")
                If SpacePosition > 0 Then
                    If TempArray2.Length = 1 Then
                        If Main.ScannerData1.UID = Mid(TempArray2(0), 1, SpacePosition).Trim Then
                            Main.ScannerData1.UID = Mid(TempArray2(0), SpacePosition + 1).Trim
                            Exit For
                        End If
                    ElseIf TempArray2.Length = 2 AndAlso TempArray2(0).Trim = Main.ScannerData1.SystemName.Trim AndAlso Main.ScannerData1.UID = Mid(TempArray2(1), 1, SpacePosition).Trim Then
                        Main.ScannerData1.UID = Mid(TempArray2(1), SpacePosition + 1).Trim
                        Exit For
                    End If
                End If
            Next UIDStr
        End If

    End Sub

#End Region

#Region "Functions - Flash Data Signal"

    ''' <summary>
    ''' Starts a new thread on every call, so the 100 ms sleep in FlashDataLight1 never blocks the
    ''' caller.
    ''' </summary>
    Private Sub FlashDataLight()
        Dim NewThread1 As New System.Threading.Thread(AddressOf FlashDataLight1)
        NewThread1.Start()
    End Sub

    Private Sub FlashDataLight1()
        ' Passes state 10 to UpdateGUI1, waits 100 ms, then passes state 9. UpdateGUI1 is called
        ' from this worker thread, not the UI thread.
        UpdateGUI1(10, Nothing)
        System.Threading.Thread.Sleep(100)
        UpdateGUI1(9, Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Builds the caption from the TextBox17 template filled in by GetFormatters with the current
    ''' time, and assigns Text only when it differs.
    ''' </summary>
    Public Sub DisplayCustomCaption()
        Dim FormCaption As String = "RadioFeed" & space(1) & GetFormatters(TextBox17.Text, VB.Now).Trim
        If Text <> FormCaption Then Text = FormCaption
        If NotifyIcon1.Visible = True Then
            ' NotifyIcon text is limited to 63 characters. Tag holds the last text applied, so an
            ' unchanged caption does nothing.
            Dim NotifyIconText As String = Mid(Text, 1, 63)
            If NotifyIconText <> CStr(NotifyIcon1.Tag) Then
                ' With CheckBox2 checked, the tooltip is blank and the caption appears as a
                ' balloon only during activity. Clearing Tag while idle makes the next active
                ' caption show again, even if its text is the same.
                If CheckBox2.Checked = False Then
                    NotifyIcon1.Text = NotifyIconText
                    NotifyIcon1.Tag = NotifyIconText
                Else
                    NotifyIcon1.Text = String.Empty
                    If Main.ScannerData1.Activity = False Then
                        NotifyIcon1.Tag = String.Empty
                    Else
                        NotifyIcon1.ShowBalloonTip(0, String.Empty, NotifyIconText, System.Windows.Forms.ToolTipIcon.None)
                        NotifyIcon1.Tag = NotifyIconText
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the program is closing. Otherwise it resets the lights, labels and
    ''' TextBox20, closes any open port (ignoring errors) and reopens it, but only when both the
    ''' port and baud combo boxes hold numbers. If either does not, the port is left closed.
    ''' </summary>
    Public Sub SerialPortConnect()

        If Main.ProgramClosing = True Then Exit Sub

        'Set form icon dynamically here
        ChangeFormIconDynamically()

        Light1.Illuminate = False
        Light2.Illuminate = False
        Light3.Illuminate = False
        Light4.Illuminate = False

        Label128.Visible = False
        Label129.Visible = False
        TextBox20.Text = String.Empty

        With SerialPort1
            Try
                If .IsOpen Then .Close()
            Catch ex As Exception
            End Try

            If IsNumericStr(ComboBox12.Text) AndAlso IsNumericStr(ComboBox13.Text) Then

                Thread.Sleep(50)
                .Port = CInt(ComboBox12.Text)
                .BaudRate = CInt(ComboBox13.Text)
                .DataBits = 8
                .Parity = MySerialPort.DataParity.None
                .StopBits = MySerialPort.DataStopBit.One
                ' This is a single-byte encoding, so each received byte becomes exactly one
                ' character.
                .Encoding = System.Text.Encoding.GetEncoding(28591) '28591 iso-8859-1
                .ReadBufferSize = 1024

                Try
                    .Open()
                    ' RTS and DTR are raised only after Open succeeds. A failed Open skips both
                    ' and shows a message.
                    .RTSEnable = True
                    .DTREnable = True
                Catch ex As Exception
                    General.Message("Unable To Open Comm. Port " & ComboBox12.Text)
                End Try
            End If
        End With

    End Sub

#Region "Form Setup Functions"

    ''' <summary>
    ''' Adds five columns in a fixed order, and other code depends on their indexes: column 1
    ''' (Application Name) is the default sort column, and hidden column 4 holds the handle string
    ''' given to ProgramData.
    ''' </summary>
    Private Sub FormatMetadataGrid()

        Dim IconColumn As New DataGridViewImageColumn
        Dim ApplicationName As New DataGridViewTextBoxColumn
        Dim Caption As New DataGridViewTextBoxColumn
        Dim Folder As New DataGridViewTextBoxColumn
        Dim ProcessId As New DataGridViewTextBoxColumn

        ' Headers and rows are 21 pixels high, which matches the 20-pixel icons built in
        ' GetProcesses.
        DataGridView3.ColumnHeadersHeight = 21 'reduces the vertical height of the column headers
        DataGridView3.RowTemplate.Height = 21 'reduce the rows height as well

        IconColumn.Width = 30
        IconColumn.Resizable = DataGridViewTriState.False
        ApplicationName.Name = "Application Name"
        ApplicationName.HeaderText = "Application Name"
        ApplicationName.Width = 120
        Caption.Name = "Caption"
        Caption.HeaderText = "Caption"
        Caption.Width = 400
        Folder.Name = "Folder"
        Folder.HeaderText = "Folder"
        Folder.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        ProcessId.Name = "Process ID"
        ProcessId.HeaderText = "Process ID"
        ProcessId.Visible = False

        DataGridView3.Columns.Add(IconColumn)
        DataGridView3.Columns.Add(ApplicationName)
        DataGridView3.Columns.Add(Caption)
        DataGridView3.Columns.Add(Folder)
        DataGridView3.Columns.Add(ProcessId)

    End Sub

    ''' <summary>
    ''' MetaDataSource values 1 to 3 select RadioButton1 to RadioButton3, and any other value,
    ''' including 0, selects RadioButton4.
    ''' </summary>
    Private Sub SetupMetadata()
        Select Case Main.MetaDataSource
            Case 1
                RadioButton1.Checked = True
            Case 2
                RadioButton2.Checked = True
            Case 3
                RadioButton3.Checked = True
            Case Else
                RadioButton4.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Enables or disables the serial settings controls together.
    ''' </summary>
    Private Sub Enabled1(ByVal Enabled As Boolean)
        Label43.Enabled = Enabled
        ComboBox11.Enabled = Enabled
        Label44.Enabled = Enabled
        ComboBox12.Enabled = Enabled
        Label45.Enabled = Enabled
        ComboBox13.Enabled = Enabled
        Label47.Enabled = Enabled
        TextBox15.Enabled = Enabled
        Label48.Enabled = Enabled
        Label147.Enabled = Enabled
        Label49.Enabled = Enabled
        CheckBox7.Enabled = Enabled
        'Do an additional check in this case 
        If CheckBox7.Checked = False Then
            ' TextBox16 stays disabled whenever CheckBox7 is unchecked, whatever Enabled is.
            TextBox16.Enabled = False
        Else
            TextBox16.Enabled = Enabled
        End If

        If Main._RadioType <> Main.RadioType.BCT8 AndAlso Main._RadioType <> Main.RadioType.BC898T AndAlso Main._RadioType <> Main.RadioType.PRO2052 Then
            'Available on the BCT8, BC898T and PRO2052 radios only
            Button20.Visible = False
        Else
            Button20.Visible = Enabled
        End If

    End Sub

    Private Sub Enabled3(ByVal Enabled As Boolean)
        'Metadata
        Button9.Enabled = Enabled
    End Sub

    ''' <summary>
    ''' A non-Nothing worker means a scan is already running, so repeat calls are ignored until the
    ''' completion handler sets the field back to Nothing.
    ''' </summary>
    Private Sub GetPrograms()
        If GetProgramsBackgroundWorker Is Nothing = False Then Exit Sub 'Thread is already running
        GetProgramsBackgroundWorker = New BackgroundWorker
        GetProgramsBackgroundWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread, sets the invariant culture for that thread only, and passes the
    ''' list to the completion handler through e.Result.
    ''' </summary>
    Private Sub GetProgramsBackgroundWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles GetProgramsBackgroundWorker.DoWork
        'Retrieve running processes so users can select one and only display data when that Title is active (SmartZone, etc.)

        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture

        Dim T2 As New List(Of ProgramData)
        GetProcesses(T2)
        e.Result = T2
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the scan result and restores the sort. The sort order is read before
    ''' the rows are added. With no sorted column, the grid sorts by application name, ascending.
    ''' </summary>
    Private Sub GetProgramsBackgroundWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles GetProgramsBackgroundWorker.RunWorkerCompleted
        Try
            Dim programs As List(Of ProgramData) = DirectCast(e.Result, List(Of ProgramData))
            DataGridView3.Rows.Clear()

            Dim previousSortOrder As SortOrder
            If DataGridView3.SortedColumn IsNot Nothing Then
                previousSortOrder = DataGridView3.SortOrder
            End If

            For Each program As ProgramData In programs
                DataGridView3.Rows.Add(program.Icon, "  " & program.ProcessName, program.WindowTitle, program.Filename, program.Handle)
            Next

            If DataGridView3.SortedColumn Is Nothing OrElse previousSortOrder = -1 Then
                DataGridView3.Sort(DataGridView3.Columns(1), ListSortDirection.Ascending)
            Else
                If previousSortOrder = SortOrder.Ascending Then
                    DataGridView3.Sort(DataGridView3.Columns(DataGridView3.SortedColumn.Index), ListSortDirection.Ascending)
                Else
                    DataGridView3.Sort(DataGridView3.Columns(DataGridView3.SortedColumn.Index), ListSortDirection.Descending)
                End If
            End If

            ' Reselects the row whose hidden column 4 matches Main.MetaDataProcessId.
            For Each r As DataGridViewRow In DataGridView3.Rows
                If IsNumericStr(r.Cells(4).Value) AndAlso Main.MetaDataProcessId = CInt(r.Cells(4).Value) Then r.Selected = True
            Next
        Catch
        End Try

        ' This runs after the Try block whether or not an exception occurred, so a failed refresh
        ' never blocks later calls to GetPrograms.
        GetProgramsBackgroundWorker = Nothing
    End Sub

    ''' <summary>
    ''' Adds one entry for each process that has a main window title and a visible main window. Any
    ''' exception for a process skips only that process.
    ''' </summary>
    Private Sub GetProcesses(ByVal ProgramList As List(Of ProgramData))

        'Retrieves the current running processes for:
        '    SmartZone feature
        '    Selection of metadata source

        Dim ProcessArray() As Process = Process.GetProcesses()
        Dim ProcessWindowHandle As IntPtr
        Dim ProcessWindow As String
        Dim ProcessName As Process
        Dim ProcessFilename As String
        Dim sFile As Main.SHFILEINFO
        Dim sWinIcon As Icon
        Dim sNewIcon As Bitmap

        For Each ProcessName In ProcessArray
            Try
                If ProcessName.MainWindowTitle <> String.Empty Then
                    ProcessWindowHandle = ProcessName.MainWindowHandle
                    If ProcessWindowHandle <> (IntPtr.Zero) AndAlso Main.IsWindowVisible(ProcessWindowHandle) = True Then
                        ProcessWindow = GetWindowTitle(ProcessWindowHandle)
                        If ProcessWindow <> String.Empty Then
                            ProcessFilename = String.Empty
                            Try
                                ' MainModule can throw for some processes. In that case the path
                                ' comes from a WMI query on Win32_Process, with quote characters
                                ' removed.
                                ProcessFilename = ProcessName.MainModule.FileName
                            Catch MdlFlNmEx As Exception
                                Using query As New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_Process WHERE ProcessId  = " + CStr(ProcessName.Id))
                                    Using results As System.Management.ManagementObjectCollection = query.Get()
                                        For Each mo As System.Management.ManagementObject In results
                                            ProcessFilename = mo("ExecutablePath").ToString.Replace(Chr(34), String.Empty)
                                        Next mo
                                    End Using
                                End Using
                            End Try

                            sWinIcon = Nothing
                            sWinIcon = GetWindowIcon(ProcessWindowHandle)
                            ' Uses the window's own small icon if it has one; otherwise it takes
                            ' the shell icon for the executable.
                            If sWinIcon Is Nothing AndAlso ProcessFilename <> String.Empty Then
                                sFile = New Main.SHFILEINFO()
                                '    Use this to get the small Icon
                                Main.SHGetFileInfo(ProcessFilename, CInt(0), sFile, System.Runtime.InteropServices.Marshal.SizeOf(sFile), &H101) 'SHGFI_ICON Or SHGFI_SMALLICON
                                ' Icon.FromHandle does not own the handle, so the icon is cloned
                                ' before DestroyIcon frees the native handle.
                                sWinIcon = CType(System.Drawing.Icon.FromHandle(sFile.hIcon).Clone(), Icon)
                                Native.DestroyIcon(sFile.hIcon)
                            End If

                            ' Scales the icon to a 20x20 bitmap and turns it back into an icon,
                            ' disposing each intermediate object.
                            Using sourceBitmap As Bitmap = sWinIcon.ToBitmap()
                                sNewIcon = New Bitmap(sourceBitmap, 20, 20)
                            End Using
                            sWinIcon.Dispose()
                            sWinIcon = General.IconFromBitmap(sNewIcon)
                            sNewIcon.Dispose()

                            ' The window handle is stored as a decimal string. This is the value
                            ' later compared with MetaDataProcessId.
                            ProgramList.Add(New ProgramData(sWinIcon, ProcessName.ProcessName, ProcessWindow, ProcessFilename, CStr(CInt(ProcessWindowHandle))))
                        End If
                    End If
                End If
            Catch
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Sends message 127 with wParam 0. A zero reply gives Nothing, so GetProcesses falls back to
    ''' the file icon.
    ''' </summary>
    Private Function GetWindowIcon(ByVal WindowHandle As IntPtr) As Icon
        Dim hIcon As IntPtr = Main.SendMessage(WindowHandle, 127, 0, 0) 'WM_GETICON, ICON_SMALL
        If hIcon <> IntPtr.Zero Then
            GetWindowIcon = System.Drawing.Icon.FromHandle(hIcon)
        Else
            GetWindowIcon = Nothing
        End If
    End Function

#End Region

End Class
