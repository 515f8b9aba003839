Option Compare Text

Imports System.IO
Imports System.Xml
Imports Common_PS_RF

Partial Public Class FrmMain
    Inherits BaseForm

#Region "Utility Routines"

    ''' <summary>
    ''' Parses one scanner status report out of InStr and spreads its values across two outputs.
    ''' Most values go straight into ScannerData1. Mute state, squelch, volume, slot, talkgroup,
    ''' unit name, unit ID and RSSI come back through the ByRef parameters instead. Each ByRef
    ''' output is written only when a matching attribute is seen: UnMute only ever becomes True,
    ''' TGID and U_Id change only when not "0", and Slot changes only when non-empty. So the
    ''' caller's incoming values act as defaults. Several ScannerData1 fields are appended to rather
    ''' than assigned, so their result depends on what they held before the call.
    ''' </summary>
    Private Sub ExtractXMLData(ByVal InStr As String, ByRef UnMute As Boolean, ByRef SQL As String, ByRef VOL As String, ByRef Slot As String, ByRef TGID As String, ByRef UID_Name As String, ByRef U_Id As String, ByRef RSSI As String)
        ' Any exception is caught and dropped, whether from Substring, the XML reader or a numeric
        ' conversion. Fields assigned before the failure keep their new values. The frequency
        ' formatting and the N_Tag cleanup after the loop are then skipped for that report.
        Try
            Dim StartPos As Integer

            ' The report may arrive with other text around it, so the XML prolog marks where the
            ' document starts. This IndexOf is case-sensitive and finds the first occurrence.
            ' Without a prolog nothing is parsed and no output changes.
            StartPos = InStr.IndexOf("<?xml version=")
            If StartPos = -1 Then
                Exit Sub
            End If

            Dim EndPos As Integer
            ' The first closing ScannerInfo tag marks the end of the document. A report cut off
            ' before this tag is ignored entirely rather than parsed in part.
            EndPos = InStr.IndexOf("</ScannerInfo>")
            If EndPos = -1 Then
                Exit Sub
            End If

            ' 14 is the length of "</ScannerInfo>", so the computed length includes the whole
            ' closing tag. For example, StartPos 3 and EndPos 500 give 511 characters starting at
            ' index 3. The check stops Substring from receiving a negative length, which would
            ' throw, when the closing tag appears well before the prolog.
            If EndPos - StartPos + 14 < 0 Then
                Exit Sub
            End If

            Dim Str2 As String
            ' Str2 starts exactly at the prolog, so the XML reader sees the declaration first, as
            ' it requires.
            Str2 = InStr.Substring(StartPos, EndPos - StartPos + 14)
            Str2 = Str2.Trim

            ' Strtmp is shared scratch text for the slot, talkgroup and unit cleanups below; it is
            ' overwritten before every use.
            Dim Strtmp As String

            Dim settings As New XmlReaderSettings
            ' With character checking off, characters outside the XML character range do not make
            ' the reader throw. A report holding such characters is still parsed instead of being
            ' dropped by the Catch.
            settings.CheckCharacters = False

            ' The Using block disposes the reader and its StringReader when parsing ends,
            ' including when an exception leaves the block early.
            Using reader As XmlReader = XmlReader.Create(New StringReader(Str2), settings)
                ' Each Read moves to the next node in document order. When several elements set
                ' the same field, the last one in the report wins. After an attribute walk, Read
                ' carries on from the owning element to the next node.
                While reader.Read()
                    ' Only element nodes are inspected. Text, comments and end tags are passed
                    ' over, so every value comes from an attribute.
                    Select Case reader.NodeType
                        Case XmlNodeType.Element
                            ' Under Option Compare Text, Select Case and the = and <> operators
                            ' compare strings without regard to case. Element and attribute names
                            ' therefore match in any casing. The .NET methods used below
                            ' (Contains, Replace, StartsWith, IndexOf) remain case-sensitive.
                            Select Case reader.Name
                                Case "ScannerInfo"
                                    If reader.HasAttributes Then
                                        ' MoveToNextAttribute walks the element's attributes in
                                        ' written order and returns False after the last one.
                                        ' While the reader sits on an attribute, reader.Name and
                                        ' reader.Value refer to that attribute.
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Mode"
                                                    ' Quick Search is recognised by substring, so any
                                                    ' mode text containing it sets SystemName. A later
                                                    ' System, SearchBanks, WxMode or similar element in
                                                    ' the same report overwrites it.
                                                    If reader.Value.Contains("Quick Search") Then
                                                        ScannerData1.SystemName = "Quick Search"
                                                    End If

                                                    ' This is a whole-value comparison, case-insensitive
                                                    ' under Option Compare Text. FTOMode is only ever
                                                    ' set to True here and never cleared.
                                                    If reader.Value = "Tone-Out" Then
                                                        ScannerData1.FTOMode = True
                                                    End If

                                                    ' InfoMode is appended to, not replaced. With Mode
                                                    ' "Scan Mode" and V_Screen "conventional_scan" it
                                                    ' gains "Scan Mode, conventional_scan" after
                                                    ' whatever it already held. If V_Screen came before
                                                    ' Mode, the added text would begin with ", ".
                                                    ScannerData1.InfoMode &= reader.Value.Trim

                                                Case "V_Screen"
                                                    ScannerData1.InfoMode &= ", " & reader.Value.Trim

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "MonitorList"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.FavoriteName = reader.Value.Trim
                                                Case "N_Tag"
                                                    ' The MonitorList tag starts the NumberTagTune chain
                                                    ' with no separator. System, ConvFrequency and TGID
                                                    ' tags each add " - " and their value, so tags "1",
                                                    ' "2" and "15" build "1 - 2 - 15".
                                                    ScannerData1.NumberTagTune &= reader.Value.Trim
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' System supplies the system name and type. Its N_Tag continues
                                ' the NumberTagTune chain begun by MonitorList.
                                Case "System"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.SystemName = reader.Value.Trim
                                                Case "SystemType"
                                                    ScannerData1.DisplayedSystemType = reader.Value.Trim
                                                Case "N_Tag"
                                                    ' A "None" tag first adds " - None". The Replace
                                                    ' after the loop reduces that to " - ", so the
                                                    ' separator stays: "1", "None" and "15" end as "1 -
                                                    ' - 15".
                                                    ScannerData1.NumberTagTune &= " - " & reader.Value.Trim
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "Department"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ' The department name is stored as GroupName; no
                                                    ' other element in this method writes that field.
                                                    ScannerData1.GroupName = reader.Value.Trim
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' ConvFrequency describes the conventional channel now shown: its
                                ' name, frequency, slot, modulation, tone, IDs, lockout state,
                                ' service type and tag.
                                Case "ConvFrequency"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.ChannelName = reader.Value.Trim
                                                Case "Freq"
                                                    ' Only the unit text is stripped here. The number
                                                    ' keeps its written precision until the Format step
                                                    ' after the loop pads it to six decimals.
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "RecSlot"
                                                    ' "Slot 2" reduces to "2" and "None" to empty text.
                                                    ' Slot then becomes "/2", ready to be appended to
                                                    ' other display text. An empty result leaves the
                                                    ' caller's Slot untouched.
                                                    Strtmp = reader.Value.Replace("Slot", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> String.Empty Then
                                                        Slot = "/" & Strtmp
                                                    End If
                                                Case "Mod"
                                                    ' Modulation is stored raw, without the Trim most
                                                    ' other fields get.
                                                    ScannerData1.Modulation = reader.Value
                                                Case "SAD"
                                                    ' Shortens the tone to a compact code. The
                                                    ' case-sensitive Replace calls run left to right:
                                                    ' "CTCSS 100.0Hz" becomes "C 100.0", "NAC 293h"
                                                    ' becomes "N 293", "Color Code 1" becomes "CC 1",
                                                    ' and "None" becomes empty. Lowercase "h" is removed
                                                    ' wherever it appears in the value, not only at the
                                                    ' end.
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim

                                                Case "TGID"
                                                    ' Strips the label, colon and placeholders, so
                                                    ' "TGID:1234" gives "1234". A value of "0" keeps the
                                                    ' caller's TGID. "None" or "---" reduce to empty
                                                    ' text, which is not "0", so they overwrite TGID
                                                    ' with an empty string.
                                                    Strtmp = reader.Value.Replace("TGID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Replace("---", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        TGID = Strtmp
                                                    End If

                                                Case "U_Id"
                                                    ' Uses the same cleaning as TGID but without the
                                                    ' "---" removal. "UID:5678" gives "5678", and "0"
                                                    ' leaves U_Id as passed in.
                                                    Strtmp = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Trim

                                                    If Strtmp <> "0" Then
                                                        U_Id = Strtmp
                                                    End If

                                                Case "Avoid"
                                                    ' Contains is case-sensitive, so only text including
                                                    ' "Avoid" with a capital A sets the lockout flag. LO
                                                    ' is never set back to False by this method.
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case "SvcType"
                                                    ScannerData1.ServiceType = reader.Value
                                                Case "N_Tag"
                                                    ScannerData1.NumberTagTune &= " - " & reader.Value.Trim

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' Site sets SiteName and may overwrite Modulation. A SiteFrequency
                                ' element later in the report then supplies the frequency and
                                ' tone.
                                Case "Site"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.SiteName = reader.Value.Trim
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' SiteFrequency has no slot, talkgroup or unit attributes handled
                                ' here, so those ByRef outputs keep their earlier values.
                                Case "SiteFrequency"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "SAD"
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim
                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "SearchBanks"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ' Bank names starting with "Nt " (case-sensitive,
                                                    ' trailing space included) leave SystemName
                                                    ' unchanged. An earlier value, such as the Quick
                                                    ' Search text, therefore survives.
                                                    If Not reader.Value.StartsWith("Nt ") Then
                                                        ScannerData1.SystemName = reader.Value.Trim
                                                    End If
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' SrchFrequency follows ConvFrequency but has no Name, SvcType or
                                ' N_Tag handling. ChannelName, ServiceType and NumberTagTune keep
                                ' whatever earlier elements set.
                                Case "SrchFrequency"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "RecSlot"
                                                    Strtmp = reader.Value.Replace("Slot", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> String.Empty Then
                                                        Slot = "/" & Strtmp
                                                    End If
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case "SAD"
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim
                                                Case "TGID"
                                                    Strtmp = reader.Value.Replace("TGID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Replace("---", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        TGID = Strtmp
                                                    End If

                                                Case "U_Id"
                                                    Strtmp = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Trim

                                                    If Strtmp <> "0" Then
                                                        U_Id = Strtmp
                                                    End If
                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "WxMode"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Mode"
                                                    ' The weather mode text replaces SystemName
                                                    ' outright.
                                                    ScannerData1.SystemName = reader.Value.Trim
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "WxChannel"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "CH_No"
                                                    ' The channel number gets a prefix, so "7" becomes
                                                    ' "CH 7".
                                                    ScannerData1.ChannelName = "CH " & reader.Value.Trim
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "ToneOutChannel"
                                    ' SystemName is set before the attributes are read, so a
                                    ' ToneOutChannel element always shows "Tone Out", even with no
                                    ' attributes.
                                    ScannerData1.SystemName = "Tone Out"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.ChannelName = reader.Value.Trim
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case "ToneA"
                                                    ' Removes " 0.0" and the unit, so "600.0Hz" becomes
                                                    ' "600.0".
                                                    ScannerData1.FTOA = reader.Value.Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim
                                                Case "ToneB"
                                                    ScannerData1.FTOB = reader.Value.Replace(" 0.0", String.Empty).Replace("Hz", String.Empty).Trim
                                                    ' Tone is built only when ToneB is read, using FTOA
                                                    ' as it stands at that moment. ToneA must come
                                                    ' before ToneB in the element for the pair to match.
                                                    ' "600.0" and "900.0" give "600.0 \ 900.0", while a
                                                    ' lone ToneB pairs with an FTOA left from earlier.
                                                    ScannerData1.Tone = (ScannerData1.FTOA & " \ " & ScannerData1.FTOB).Trim

                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' A TGID element puts the talkgroup name into ChannelName. It
                                ' overrides a channel name from an earlier ConvFrequency in the
                                ' same report.
                                Case "TGID"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.ChannelName = reader.Value.Trim
                                                Case "TGID"
                                                    Strtmp = reader.Value.Replace("TGID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Replace("---", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        TGID = Strtmp
                                                    End If

                                                Case "RecSlot"
                                                    Strtmp = reader.Value.Replace("Slot", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> String.Empty Then
                                                        Slot = "/" & Strtmp
                                                    End If
                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case "SvcType"
                                                    ScannerData1.ServiceType = reader.Value
                                                Case "N_Tag"
                                                    ScannerData1.NumberTagTune &= " - " & reader.Value.Trim

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "UnitID"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ' The unit name loses "UID" and colons but is not
                                                    ' trimmed, so surrounding spaces reach the caller.
                                                    ' Unlike U_Id, it is assigned even when the result
                                                    ' is empty.
                                                    UID_Name = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty)
                                                Case "U_Id"
                                                    Strtmp = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        U_Id = Strtmp
                                                    End If
                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "Property"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "P25Status"
                                                    ' A "None" status becomes empty text.
                                                    ScannerData1.DigitalStatus = reader.Value.Replace("None", String.Empty).Trim
                                                Case "Mute"
                                                    ' UnMute is only ever set to True. The caller must
                                                    ' pass False for a report without "Unmute" to read
                                                    ' as muted; any other Mute value leaves the flag as
                                                    ' passed.
                                                    If reader.Value = "Unmute" Then
                                                        UnMute = True
                                                    End If
                                                Case "SQL"
                                                    ' SQL and VOL pass through as raw, untrimmed text.
                                                    SQL = reader.Value
                                                Case "VOL"
                                                    VOL = reader.Value
                                                ' A_Led is matched, but nothing is stored.
                                                Case "A_Led"
                                                Case "Sig"
                                                    ' Sig goes to ScannerData1.RSSI2, while Rssi goes to
                                                    ' the RSSI parameter. Both stay trimmed text rather
                                                    ' than numbers.
                                                    ScannerData1.RSSI2 = reader.Value.Trim
                                                Case "Dir"
                                                    ' Any value other than "Down" (compared
                                                    ' case-insensitively), including empty text, sets
                                                    ' the direction to up.
                                                    If reader.Value.Trim = "Down" Then
                                                        ScannerData1.ScanSearchDownDirection = True
                                                    Else
                                                        ScannerData1.ScanSearchDownDirection = False
                                                    End If
                                                Case "Rssi"
                                                    RSSI = reader.Value.Trim
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "ConventionalDiscovery"
                                    ' As with ToneOutChannel, SystemName is fixed before the
                                    ' attributes are read, so it shows even when the element has
                                    ' none.
                                    ScannerData1.SystemName = "Conventional Discovery"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "RecSlot"
                                                    Strtmp = reader.Value.Replace("Slot", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> String.Empty Then
                                                        Slot = "/" & Strtmp
                                                    End If
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case "SAD"
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim
                                                Case "TGID"
                                                    Strtmp = reader.Value.Replace("TGID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Replace("---", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        TGID = Strtmp
                                                    End If

                                                Case "U_Id"
                                                    Strtmp = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        U_Id = Strtmp
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' Trunking discovery takes system and site names from its own
                                ' attributes. It puts the talkgroup name into ChannelName, and has
                                ' no Freq attribute handled here.
                                Case "TrunkingDiscovery"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "SystemName"
                                                    ScannerData1.SystemName = reader.Value.Trim
                                                Case "SiteName"
                                                    ScannerData1.SiteName = reader.Value.Trim
                                                Case "SAD"
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim
                                                Case "RecSlot"
                                                    Strtmp = reader.Value.Replace("Slot", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> String.Empty Then
                                                        Slot = "/" & Strtmp
                                                    End If
                                                Case "TGID"
                                                    Strtmp = reader.Value.Replace("TGID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Replace("---", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        TGID = Strtmp
                                                    End If

                                                Case "TgidName"
                                                    ScannerData1.ChannelName = reader.Value.Trim
                                                Case "U_Id"
                                                    Strtmp = reader.Value.Replace("UID", String.Empty).Replace(":", String.Empty).Replace("None", String.Empty).Trim
                                                    If Strtmp <> "0" Then
                                                        U_Id = Strtmp
                                                    End If
                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' A control-channel hit can change the name, frequency,
                                ' modulation, tone and lockout flag. It leaves slot, talkgroup and
                                ' unit outputs alone.
                                Case "CcHitsChannel"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                Case "Name"
                                                    ScannerData1.ChannelName = reader.Value.Trim
                                                Case "Freq"
                                                    ScannerData1.Frequency = reader.Value.Replace("MHz", String.Empty).Trim
                                                Case "Mod"
                                                    ScannerData1.Modulation = reader.Value
                                                Case "SAD"
                                                    ScannerData1.Tone = reader.Value.Replace("Color Code", "CC").Replace("CTCSS", "C").Replace("DCS", "D").Replace("Hz", String.Empty).Replace("NAC", "N").Replace("h", String.Empty).Replace("None", String.Empty).Replace("RAN", "R").Replace("Area", "A").Trim

                                                Case "Avoid"
                                                    If reader.Value.Contains("Avoid") Then
                                                        ScannerData1.LO = True
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                ' Band edges, span and step are converted from scanner text into
                                ' hertz, stored as Double.
                                Case "WaterfallBand"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name

                                                Case "Lower"
                                                    ' Only values carrying "MHz" or "kHz" are converted.
                                                    ' "154.5MHz" passes "154.5" to IsNumericStr and
                                                    ' stores 154.5 × 1,000,000 = 154,500,000. "12.5kHz"
                                                    ' stores 12,500. A value with neither suffix, or
                                                    ' text IsNumericStr rejects, leaves
                                                    ' WaterfallBand_Lower unchanged.
                                                    Dim MyStr As String = String.Empty
                                                    ' MHz is tested first. "MHz" does not contain "kHz",
                                                    ' so the ElseIf only ever sees kilohertz values.
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Lower = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Lower = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If
                                                ' Same conversion as Lower. "155.0MHz" stores
                                                ' 155,000,000 Hz.
                                                Case "Center"
                                                    Dim MyStr As String = String.Empty
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Center = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Center = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If
                                                ' Same conversion. "155.5MHz" stores 155,500,000 Hz.
                                                ' Each band field is set independently, so Upper is
                                                ' not checked against Lower or Center.
                                                Case "Upper"
                                                    Dim MyStr As String = String.Empty
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Upper = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Upper = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If
                                                ' Same conversion. A span of "1MHz" stores 1,000,000
                                                ' Hz.
                                                Case "Span"
                                                    Dim MyStr As String = String.Empty
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Span = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Span = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If
                                                ' Same conversion. A step of "6.25kHz" stores 6,250
                                                ' Hz.
                                                Case "Step"
                                                    Dim MyStr As String = String.Empty
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Step = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallBand_Step = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If

                                                Case Else
                                            End Select
                                        End While
                                    End If

                                Case "WaterfallSettings"
                                    If reader.HasAttributes Then
                                        While reader.MoveToNextAttribute()
                                            Select Case reader.Name
                                                ' MF uses the same MHz/kHz-to-hertz conversion, so
                                                ' "0.5MHz" stores 500,000.
                                                Case "MF"
                                                    Dim MyStr As String = String.Empty
                                                    If reader.Value.Contains("MHz") Then
                                                        MyStr = reader.Value.Replace("MHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallSettings_MF = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000000.0
                                                        End If

                                                    ElseIf reader.Value.Contains("kHz") Then
                                                        MyStr = reader.Value.Replace("kHz", String.Empty)
                                                        If IsNumericStr(MyStr) Then
                                                            ScannerData1.WaterfallSettings_MF = Double.Parse(MyStr, System.Globalization.CultureInfo.InvariantCulture) * 1000.0
                                                        End If
                                                    End If
                                                Case Else
                                            End Select
                                        End While
                                    End If
                                ' These element names carry nothing this method reads. Matching
                                ' them does nothing, just as Case Else does.
                                Case "RfPowerPlot"

                                Case "ScannerInfo"

                                Case "MonitorList"

                                Case "SearchRange"

                                Case "AGC"

                                Case "DualWatch"

                                Case "ViewDescription"

                                Case "InfoArea1"

                                Case "InfoArea2"

                                Case "OverWrite"

                                Case "MenuSummary"

                                Case "PlainText"

                                Case "PopupScreen"

                                Case "Analyze"

                                Case "CC_Bands"

                                Case "CC_Counters"

                                Case Else
                            End Select
                    End Select
                End While
            End Using

            ' An empty Frequency stays empty, so the display shows no frequency rather than zero.
            If ScannerData1.Frequency <> String.Empty Then
                ' Val reads the leading number with a period as the decimal point and stops at the
                ' first character it cannot use. "154.4300" becomes "154.430000", and text with no
                ' leading digits becomes "0.000000".
                ScannerData1.Frequency = Format(Val(ScannerData1.Frequency), "0.000000")
            End If

            ' Removes "None" anywhere in the accumulated tag text, including any that came from
            ' the MonitorList tag, which was appended without cleaning.
            ScannerData1.NumberTagTune = ScannerData1.NumberTagTune.Replace("None", String.Empty)

        Catch ex As Exception
        End Try

    End Sub

#End Region
End Class
