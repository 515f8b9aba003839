Option Compare Text
Option Explicit On

Imports System.Management
Imports System.IO.Ports
Imports System.Media
Imports Certes
Imports System.Security.Cryptography

Imports BouncyCastle = Org.BouncyCastle

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Called once per status line from the scanner. Every step writes into Main.ScannerData1, so
    ''' later steps read what earlier steps set in the same call.
    ''' </summary>
    Private Sub ProcessRXData_Uniden_Common_HP(ByVal InData As String)

        ' Static values persist between calls. A Nothing value compares equal to an empty string
        ' under VB's = and <>, so an unset value does not count as a change.
        Static PreviousFrequency As String
        Static PreviousTalkGroup As String
        Static LastTalkGroup As String = String.Empty
        Static PreviousUID1 As String
        Static PreviousUID3 As String

        Dim PWRData() As String
        Dim TempString As String
        Dim ToneOutFound As Boolean
        Dim IsActive As Boolean
        Dim LastFrequency As String
        Dim CustomFilter As String
        Dim SlotData As String
        Dim TGID As String
        Dim UID1Data As String
        Dim UID3Data As String
        Dim RSSIData As String
        Dim GLGData() As String
        Dim STSString As String
        Dim STSData() As String
        Dim AlertColor As String
        Dim FoundUID As String
        Dim UIDPos As Integer

        TempString = String.Empty
        LastFrequency = String.Empty
        CustomFilter = String.Empty
        SlotData = String.Empty
        TGID = String.Empty
        UID1Data = String.Empty
        UID3Data = String.Empty
        RSSIData = String.Empty

        ' ExtractXMLData supplies the tone-out flag, frequency, slot, talkgroup, unit ID and RSSI
        ' values used below.
        ExtractXMLData(InData, ToneOutFound, LastFrequency, CustomFilter, SlotData, TGID, UID1Data, UID3Data, RSSIData)

        GLGData = GetData(InData, "GLG,", 5).Split(","c)
        ' Needs at least twelve comma-separated GLG fields. With twelve fields, the activity flag
        ' is read from index 7, the fifth field from the end.
        If GLGData IsNot Nothing AndAlso GLGData.Length > 11 Then
            If GLGData(GLGData.Length - 5) = "1" Then
                IsActive = True
            End If
        End If
        Main.ScannerData1.Activity = IsActive

        'Signal strength
        PWRData = GetData(InData, "PWR,", 5).Split(","c)
        ' Only a two-field PWR reply is used, and -999 is skipped. Otherwise RSSI1 keeps the value
        ' from an earlier call.
        If PWRData IsNot Nothing AndAlso PWRData.Length = 2 Then
            If PWRData(0) <> "-999" Then
                Main.ScannerData1.RSSI1 = PWRData(0).Trim()
            End If
        End If
        ' The RSSI value from the XML is used only when RSSI1 is still empty.
        If Main.ScannerData1.RSSI1 = String.Empty AndAlso RSSIData <> String.Empty AndAlso RSSIData <> "-999" Then
            Main.ScannerData1.RSSI1 = RSSIData
        End If

        'Close Call hits
        If Main.ScannerData1.Activity = False AndAlso InData.Contains("GLG,,,,,") AndAlso InData.Contains(",Close Call") Then
            ' A Close Call line counts as activity unless it also carries STS,1111.
            If InData.Contains("STS,1111") = False Then
                Main.ScannerData1.Activity = True
                Main.ScannerData1.SystemName = "Close Call"
            End If
        End If

        'Talkgroup
        If Main.ScannerData1.Activity = False OrElse PreviousFrequency <> Main.ScannerData1.Frequency Then
            LastTalkGroup = String.Empty
        End If
        If TGID <> String.Empty Then
            LastTalkGroup = TGID
        End If
        ' TalkGroup is written only when a value is known, so an empty result leaves the displayed
        ' talkgroup as it was.
        If LastTalkGroup <> String.Empty Then
            Main.ScannerData1.TalkGroup = LastTalkGroup
        End If

        'Clear the unit IDs when the frequency or talkgroup changes
        If Main.ScannerData1.Activity = False OrElse PreviousFrequency <> Main.ScannerData1.Frequency OrElse PreviousTalkGroup <> Main.ScannerData1.TalkGroup Then
            Main.ScannerData1.UID1 = String.Empty
            Main.ScannerData1.UID2 = String.Empty
            Main.ScannerData1.UID3 = String.Empty
        End If
        ' These are updated only after both checks above, so each check compares against the
        ' previous call's values.
        PreviousFrequency = Main.ScannerData1.Frequency
        PreviousTalkGroup = Main.ScannerData1.TalkGroup

        'Unit IDs
        If Main.ScannerData1.Activity = True Then
            Main.ScannerData1.UID1 = UID1Data.Trim()
            Main.ScannerData1.UID3 = UID3Data.Trim()
            FoundUID = String.Empty
            ' When no UID3 came from the XML, the eight characters after ",UID:" are used instead,
            ' with "---" removed. For example, ",UID:---" gives an empty result and is ignored.
            If Main.ScannerData1.UID3 = String.Empty Then
                UIDPos = InStr(InData, ",UID:")
                If UIDPos > 0 Then
                    TempString = Mid(InData, UIDPos + 5, 8).Replace("---", String.Empty).Trim()
                    If TempString <> String.Empty Then
                        FoundUID = TempString
                        Main.ScannerData1.UID1 = TempString
                        Main.ScannerData1.UID3 = TempString
                    End If
                End If
            End If
            If Main.ScannerData1.UID1 = String.Empty Then
                Main.ScannerData1.UID1 = Main.ScannerData1.UID3
            End If
            ' UIDLookup runs only when a non-empty ID differs from the last call's ID, so a
            ' continuing transmission does not repeat the lookup on every line.
            If (PreviousUID1 <> Main.ScannerData1.UID1 AndAlso Main.ScannerData1.UID1 <> String.Empty) OrElse (PreviousUID3 <> Main.ScannerData1.UID3 AndAlso Main.ScannerData1.UID3 <> String.Empty) Then
                UIDLookup()
            End If
            PreviousUID1 = Main.ScannerData1.UID1
            PreviousUID3 = Main.ScannerData1.UID3
        End If

        'DMR time slot
        If SlotData <> String.Empty Then
            Main.ScannerData1.DMRSlot = SlotData.Trim()
        End If

        'Fire tone out
        If Main.ScannerData1.Activity = True Then
            ' FTOActivity is only ever set to True here. Both tone values must already be present.
            If ToneOutFound = True AndAlso Main.ScannerData1.FTOA <> String.Empty AndAlso Main.ScannerData1.FTOB <> String.Empty Then
                Main.ScannerData1.FTOActivity = True
            End If
        End If

        If Main.ScannerData1.Activity = True Then
            ' A system name already set, such as "Close Call", is kept. Otherwise the fifth GLG
            ' field is used.
            If Main.ScannerData1.SystemName = String.Empty Then
                Main.ScannerData1.SystemName = GLGData(4).Trim()
            End If
        End If

        'Alert color
        STSString = GetData(InData, "STS,", 5)
        STSData = STSString.Split(","c)
        AlertColor = String.Empty
        TempString = String.Empty
        ' The alert colour is the second-to-last STS field. Only the seven listed colours are
        ' kept, and an upper-case GREEN is stored as LIME.
        If STSData.Length > 1 Then
            TempString = STSData(STSData.Length - 2)
        End If
        Select Case TempString.ToUpper()
            Case "BLUE", "RED", "MAGENTA", "GREEN", "CYAN", "YELLOW", "WHITE"
                AlertColor = TempString.Replace("GREEN", "LIME")
        End Select
        Main.ScannerData1.AlertColor = AlertColor

        ' The colour needs its own previous values, because PreviousFrequency and
        ' PreviousTalkGroup were already overwritten above.
        Static PreviousColorFrequency As String
        Static PreviousColorTalkGroup As String = String.Empty

        If Main.ScannerData1.AlertColor <> String.Empty Then
            Main.ScannerData1.AlertColor1 = Main.ScannerData1.AlertColor
        End If
        ' This clearing runs after the colour is set, so a colour that arrives on the same line as
        ' a frequency or talkgroup change is dropped until the next line.
        If Main.ScannerData1.Activity = False OrElse PreviousColorFrequency <> Main.ScannerData1.Frequency OrElse PreviousColorTalkGroup <> Main.ScannerData1.TalkGroup Then
            Main.ScannerData1.AlertColor1 = String.Empty
        End If
        PreviousColorFrequency = Main.ScannerData1.Frequency
        PreviousColorTalkGroup = Main.ScannerData1.TalkGroup
    End Sub

End Class
