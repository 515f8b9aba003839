' Simulates a radio scanner's remote-control replies from a channel list, either built by the
' caller or read by LoadChannels from comma-separated lines, where blank lines and lines starting
' with # are skipped. The constructor picks the reply family from the model name and throws for
' unknown names. It also starts a stopwatch that Current uses to step through the channels, one
' per Hold plus Gap seconds, with the squelch open for the first Hold seconds of each step. For
' example, with Hold 5 and Gap 2, at 15.5 s the scanner shows channel 2 (wrapped by the list
' length) and is active, because 1.5 is less than 5. Answer calls Current on every command, so
' each reply describes the channel at that moment, formatted by the helper for the family.
Option Compare Binary

''' <summary>
''' A stand-in for a radio scanner: one channel of a channel list, changing over time, answered in
''' the remote-control formats of the scanner families (older Uniden display models, BC898T family,
''' STS/GLG/PWR models, GSI XML models, HomePatrol and GRE display-dump models).
''' </summary>
Public Class Scanner

    ''' <summary>One channel of the list.</summary>
    Public Class Channel
        Public Frequency As Double
        Public TalkGroup As String = String.Empty
        Public SystemName As String = String.Empty
        Public GroupName As String = String.Empty
        Public ChannelName As String = String.Empty
        Public Tone As String = String.Empty
        Public Modulation As String = "FM"
        Public UID As String = String.Empty

        Public ReadOnly Property Trunked As Boolean
            Get
                Return TalkGroup <> String.Empty
            End Get
        End Property
    End Class

    Public Enum Family
        Display780     ' BC780XLT: LINE1/LINE2 display
        Display785     ' BC250D, BC296D, BC785D, BC796D: LCD1-LCD4 display
        BC898T         ' BC898T, BCT8, PRO2052
        StsGlg         ' STS/GLG/PWR models
        GsiXml         ' STS/GLG/PWR plus GSI XML models
        HomePatrol
        GreDisplay     ' GRE 4-line display dump (70 characters)
    End Enum

    ''' <summary>The 50 standard CTCSS tones in code order (STS family codes 64-113).</summary>
    Private Shared ReadOnly Ctcss50 As Double() = {67.0, 69.3, 71.9, 74.4, 77.0, 79.7, 82.5, 85.4, 88.5, 91.5, 94.8, 97.4, 100.0, 103.5, 107.2, 110.9, 114.8, 118.8, 123.0, 127.3, 131.8, 136.5, 141.3, 146.2, 151.4, 156.7, 159.8, 162.2, 165.5, 167.9, 171.3, 173.8, 177.3, 179.9, 183.5, 186.2, 189.9, 192.8, 196.6, 199.5, 203.5, 206.5, 210.7, 218.1, 225.7, 229.1, 233.6, 241.8, 250.3, 254.1}
    ''' <summary>The 38-tone table of the older display models (codes 001-038).</summary>
    Private Shared ReadOnly Ctcss38 As Double() = {67.0, 71.9, 74.4, 77.0, 79.7, 82.5, 85.4, 88.5, 91.5, 94.8, 97.4, 100.0, 103.5, 107.2, 110.9, 114.8, 118.8, 123.0, 127.3, 131.8, 136.5, 141.3, 146.2, 151.4, 156.7, 162.2, 167.9, 173.8, 179.9, 186.2, 192.8, 203.5, 210.7, 218.1, 225.7, 233.6, 241.8, 250.3}

    Public ReadOnly Model As String
    Public ReadOnly Kind As Family
    Public ReadOnly Channels As List(Of Channel)
    Private ReadOnly _Hold As Double
    Private ReadOnly _Gap As Double
    Private ReadOnly _Clock As Stopwatch = Stopwatch.StartNew

    ''' <summary>Each channel is active for Hold seconds, then the scanner scans for Gap seconds.</summary>
    Public Sub New(ByVal Model As String, ByVal Channels As List(Of Channel), ByVal Hold As Double, ByVal Gap As Double)
        Me.Model = Model
        Me.Channels = Channels
        _Hold = Hold
        _Gap = Gap
        Kind = FamilyOf(Model)
    End Sub

    Public Shared Function FamilyOf(ByVal Model As String) As Family
        Select Case Model.ToUpperInvariant
            Case "BC780XLT" : Return Family.Display780
            Case "BC250D", "BC296D", "BC785D", "BC796D" : Return Family.Display785
            Case "BC898T", "BCT8", "PRO2052" : Return Family.BC898T
            Case "BC125AT", "UBC125XLT", "UBC126AT", "BC346XT", "BC346XTC", "BCD160DN", "BCD260DN", "UBCD160DN", "UBCD260DN", "BCD325P2", "BCD396T", "BCD396XT", "BCD996P2", "BCD996T", "BCD996XT", "BCT15", "BCT15X", "BR330T"
                Return Family.StsGlg
            Case "BCD436HP", "BCD536HP", "UBCD436PT", "UBCD536PT", "SDS100", "SDS100E", "SDS150", "SDS200", "SDS200E", "USDS100", "UBCD3600XLT"
                Return Family.GsiXml
            Case "HOMEPATROL1", "HOMEPATROL2" : Return Family.HomePatrol
            Case "PRO106", "PRO197", "PRO651", "PRO652", "PSR500", "PSR600", "WS1040", "WS1065" : Return Family.GreDisplay
        End Select
        Throw New ArgumentException("Model not simulated: " & Model)
    End Function

    ''' <summary>Reads "Frequency,TalkGroup,System,Group,Channel,CTCSS,Modulation,UID" lines.</summary>
    Public Shared Function LoadChannels(ByVal FileName As String) As List(Of Channel)
        Dim List As New List(Of Channel)
        For Each Line As String In File.ReadAllLines(FileName)
            Dim s As String = Line.Trim
            If s = String.Empty OrElse s.StartsWith("#") Then Continue For
            Dim f As String() = s.Split(","c)
            Dim c As New Channel
            c.Frequency = Double.Parse(f(0), Globalization.CultureInfo.InvariantCulture)
            If f.Length > 1 Then c.TalkGroup = f(1).Trim
            If f.Length > 2 Then c.SystemName = f(2).Trim
            If f.Length > 3 Then c.GroupName = f(3).Trim
            If f.Length > 4 Then c.ChannelName = f(4).Trim
            If f.Length > 5 Then c.Tone = f(5).Trim
            If f.Length > 6 AndAlso f(6).Trim <> String.Empty Then c.Modulation = f(6).Trim
            If f.Length > 7 Then c.UID = f(7).Trim
            List.Add(c)
        Next
        If List.Count = 0 Then Throw New InvalidDataException("No channels in " & FileName)
        Return List
    End Function

    ''' <summary>The channel now on the display and whether its squelch is open.</summary>
    Public Sub Current(ByRef Ch As Channel, ByRef Active As Boolean)
        Dim Period As Double = _Hold + _Gap
        Dim t As Double = _Clock.Elapsed.TotalSeconds
        Ch = Channels(CInt(Math.Floor(t / Period)) Mod Channels.Count)
        Active = (t Mod Period) < _Hold
    End Sub

#Region " Formatting "

    Private Shared Function Inv(ByVal d As Double, ByVal Fmt As String) As String
        Return d.ToString(Fmt, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Frequency as eight digits of 100 Hz: 154.43 MHz = "01544300".</summary>
    Private Shared Function Freq8(ByVal MHz As Double) As String
        Return CLng(Math.Round(MHz * 10000)).ToString("00000000")
    End Function

    Private Shared Function Pad(ByVal s As String, ByVal n As Integer) As String
        If s.Length > n Then Return s.Substring(0, n)
        Return s.PadRight(n)
    End Function

    Private Shared Function ToneIndex(ByVal Table As Double(), ByVal Tone As String) As Integer
        If Tone = String.Empty Then Return -1
        Dim v As Double = Double.Parse(Tone, Globalization.CultureInfo.InvariantCulture)
        For i As Integer = 0 To Table.Length - 1
            If Math.Abs(Table(i) - v) < 0.05 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>CTCSS code of the STS family (64-113), or "0".</summary>
    Private Shared Function ToneCode50(ByVal Tone As String) As String
        Dim i As Integer = ToneIndex(Ctcss50, Tone)
        Return If(i < 0, "0", CStr(64 + i))
    End Function

    Private Shared Function Checksum(ByVal s As String) As String
        Dim Sum As Integer
        For Each ch As Char In s
            Sum = (Sum + AscW(ch)) And &HFFFF
        Next
        Return s & Sum
    End Function

#End Region

#Region " Answers "

    ''' <summary>
    ''' The answer to one command (without its CR); answers end with a CR, except the GRE display
    ''' frame. Nothing for a command the family does not know but "ERR".
    ''' </summary>
    Public Function Answer(ByVal Command As String) As String
        Dim Ch As Channel = Nothing
        Dim Active As Boolean
        Current(Ch, Active)

        If Kind = Family.GreDisplay Then
            If Command = Chr(2) & "L" & Chr(3) & "O" Then Return GreFrame(Ch, Active)
            Return String.Empty
        End If
        If Kind = Family.HomePatrol Then
            If Command.StartsWith("RMT" & vbTab & "STATUS") Then Return HomePatrolStatus(Ch, Active) & vbCr
            If Command = "MDL" Then Return "MDL," & Model & vbCr
            Return "ERR" & vbCr
        End If

        Dim Name As String = Command.Split(","c)(0).Trim
        Select Case Kind
            Case Family.Display780, Family.Display785, Family.BC898T
                Return DisplayModelAnswer(Name, Ch, Active)
            Case Else
                Select Case Name
                    Case "MDL" : Return "MDL," & Model & vbCr
                    Case "VER" : Return "VER,Version 1.00.00" & vbCr
                    Case "STS" : Return Sts(Ch, Active) & vbCr
                    Case "GLG" : Return Glg(Ch, Active) & vbCr
                    Case "PWR" : Return "PWR," & If(Active, "512", "0") & "," & Freq8(Ch.Frequency) & vbCr
                    Case "GSI"
                        If Kind = Family.GsiXml Then Return "GSI,<XML>," & vbCr & GsiXml(Ch, Active) & vbCr
                End Select
        End Select
        Return "ERR" & vbCr
    End Function

    ''' <summary>The older Uniden models: one line per command of the poll.</summary>
    Private Function DisplayModelAnswer(ByVal Name As String, ByVal Ch As Channel, ByVal Active As Boolean) As String
        Dim Line As String
        Select Case Name
            Case "SI" : Line = "SI " & Model & ",0000000000,102"
            Case "IDN"
                Line = If(Active AndAlso Ch.Trunked, "ID S " & Ch.TalkGroup.PadLeft(6, "0"c) & " " & Freq8(Ch.Frequency), "ID S ------ --------")
            Case "RIF"
                ' Radio information: model and a block of settings the program does not read.
                Line = Pad("RIF " & Model & " " & String.Join(" ", Enumerable.Repeat("00", 80)), 240)
            Case "QUF", "DMF" : Line = "OK"
            Case "MD" : Line = "MD" & If(Ch.Trunked, "12", "02")
            Case "SQ" : Line = If(Active, "+", "-")
            Case "SG" : Line = If(Active, "S200 F" & Freq8(Ch.Frequency), "S000")
            Case "WI" : Line = If(Active, "WI00 F" & Freq8(Ch.Frequency), "WI00")
            Case "TB" : Line = "TB A " & If(Ch.Trunked, "MO", "CV")
            Case "AW" : Line = "AW 0"
            Case "AR" : Line = "AR 0"
            Case "CDN"
                Dim i As Integer = ToneIndex(Ctcss38, Ch.Tone)
                Line = If(i < 0, "CDOT OFF", "CD" & (i + 1).ToString("000"))
            Case "LCD"
                Dim Chan As String = If(Active, Ch.ChannelName, "> SCANNING <")
                If Kind = Family.Display780 Then
                    Return "LINE1 [" & Pad(Chan, 16) & "][" & Pad("", 16) & "]" & vbCr &
                           "LINE2 [" & Pad(Ch.SystemName, 16) & "][" & Pad("", 16) & "]" & vbCr
                End If
                Return "LCD1 [" & Pad(Inv(Ch.Frequency, "0.0000"), 16) & "][" & Pad("", 16) & "]" & vbCr &
                       "LCD2 [" & Pad(Ch.GroupName, 16) & "][" & Pad("", 16) & "]" & vbCr &
                       "LCD3 [" & Pad(Chan, 16) & "][" & Pad("", 16) & "]" & vbCr &
                       "LCD4 [" & Pad(Ch.SystemName, 16) & "][" & Pad("", 16) & "]" & vbCr
            Case Else : Line = "ERR"
        End Select
        Return Line & vbCr
    End Function

    ''' <summary>STS: display form, six 16-character lines with their modes, then squelch and the rest.</summary>
    Private Function Sts(ByVal Ch As Channel, ByVal Active As Boolean) As String
        Dim Lines As String() = {
            Ch.SystemName,
            Ch.GroupName,
            If(Active, If(Ch.Trunked, "ID:" & Ch.TalkGroup, Ch.ChannelName), "Scanning..."),
            Inv(Ch.Frequency, "0000.0000") & " " & Ch.Modulation,
            If(Active AndAlso Ch.UID <> String.Empty, "UID: " & Ch.UID, ""),
            If(Array.IndexOf(ScanIconModels, Model.ToUpperInvariant) > -1, ChrW(&HCD) & ChrW(&HCE) & ChrW(&HCF), "")}
        Dim SB As New StringBuilder("STS," & If(Kind = Family.StsGlg, "011000", "0111110"))
        For Each L As String In Lines
            SB.Append("," & Pad(L, 16) & "," & Pad("", 16))
        Next
        SB.Append("," & If(Active, "1", "0") & ",0,0,0,3,BLUE,2")
        Return SB.ToString
    End Function

    ''' <summary>Models whose sixth display line carries the scan-mode icon (three graphic characters).</summary>
    Private Shared ReadOnly ScanIconModels As String() = {"BC125AT", "UBC125XLT", "UBC126AT", "BCD160DN", "BCD260DN", "UBCD160DN", "UBCD260DN"}

    ''' <summary>GLG: frequency or talkgroup, modulation, attenuator, tone code, names, squelch, mute, tags, NAC.</summary>
    Private Function Glg(ByVal Ch As Channel, ByVal Active As Boolean) As String
        If Not Active Then Return "GLG,,,,,,,,,,,"
        Return "GLG," & If(Ch.Trunked, Ch.TalkGroup, Freq8(Ch.Frequency)) & "," & Ch.Modulation & ",0," & ToneCode50(Ch.Tone) & "," &
            Ch.SystemName & "," & Ch.GroupName & "," & Ch.ChannelName & ",1,0,NONE,NONE,NONE"
    End Function

    ''' <summary>GSI: the scanner's state as XML.</summary>
    Private Function GsiXml(ByVal Ch As Channel, ByVal Active As Boolean) As String
        Dim E As Func(Of String, String) = Function(s) Security.SecurityElement.Escape(s)
        Dim SB As New StringBuilder
        SB.Append("<?xml version=""1.0"" encoding=""utf-8""?>" & vbCr)
        SB.Append("<ScannerInfo Mode=""Scan Mode"" V_Screen=""" & If(Ch.Trunked, "trunk_scan", "conventional_scan") & """>" & vbCr)
        SB.Append("<MonitorList Name=""Full Database"" Index=""4294967295"" ListType=""FullDb"" Q_Key=""None"" N_Tag=""None"" />" & vbCr)
        SB.Append("<System Name=""" & E(Ch.SystemName) & """ Index=""1"" Avoid=""Off"" SystemType=""" & If(Ch.Trunked, "Motorola", "Conventional") & """ Q_Key=""None"" N_Tag=""None"" Hold=""Off"" />" & vbCr)
        SB.Append("<Department Name=""" & E(Ch.GroupName) & """ Index=""2"" Avoid=""Off"" Q_Key=""None"" Hold=""Off"" />" & vbCr)
        Dim Sad As String = If(Ch.Tone = String.Empty, "None", "CTCSS " & Ch.Tone & "Hz")
        If Ch.Trunked Then
            SB.Append("<Site Name=""" & E(Ch.SystemName) & " Site 1"" Index=""3"" Avoid=""Off"" Q_Key=""None"" Hold=""Off"" Mod=""" & Ch.Modulation & """ />" & vbCr)
            SB.Append("<TGID Name=""" & E(Ch.ChannelName) & """ Index=""4"" Avoid=""Off"" TGID=""TGID:" & Ch.TalkGroup & """ SetSlot=""Any"" RecSlot=""None"" N_Tag=""None"" Hold=""Off"" SvcType=""Law Dispatch"" />" & vbCr)
            SB.Append("<SiteFrequency Freq=""" & Inv(Ch.Frequency, "0.0000") & "MHz"" IFX=""Off"" SAD=""" & Sad & """ />" & vbCr)
            If Active AndAlso Ch.UID <> String.Empty Then SB.Append("<UnitID Name="""" U_Id=""UID:" & Ch.UID & """ />" & vbCr)
        Else
            SB.Append("<ConvFrequency Name=""" & E(Ch.ChannelName) & """ Index=""4"" Avoid=""Off"" Freq=""" & Inv(Ch.Frequency, "0.0000") & "MHz"" Mod=""" & Ch.Modulation & """ N_Tag=""None"" Hold=""Off"" SvcType=""Fire Dispatch"" SAD=""" & Sad & """ LVL=""0"" IFX=""Off"" />" & vbCr)
        End If
        SB.Append("<Property F=""Off"" VOL=""10"" SQL=""3"" Sig=""" & If(Active, "4", "0") & """ Att=""Off"" Rec=""Off"" KeyLock=""Off"" P25Status=""None"" Mute=""" & If(Active, "Unmute", "Mute") & """ Backlight=""100"" A_Led=""Off"" Dir=""Up"" Rssi=""" & If(Active, "512", "0") & """ />" & vbCr)
        SB.Append("<ViewDescription />" & vbCr)
        SB.Append("</ScannerInfo>")
        Return SB.ToString
    End Function

    ''' <summary>HomePatrol status: tab-separated fields and a checksum.</summary>
    Private Function HomePatrolStatus(ByVal Ch As Channel, ByVal Active As Boolean) As String
        Dim f(19) As String
        For i As Integer = 0 To f.Length - 1 : f(i) = String.Empty : Next
        f(0) = "RMT" : f(1) = "STATUS"
        f(2) = If(Ch.Trunked, Ch.TalkGroup, Inv(Ch.Frequency, "0.0000"))
        f(3) = "0" : f(4) = Ch.Modulation
        f(5) = ToneCode50(Ch.Tone) : f(6) = "NONE" : f(7) = "0"
        f(8) = Ch.SystemName : f(9) = Ch.GroupName : f(10) = Ch.ChannelName
        f(11) = "0" : f(12) = If(Active, "0", "1") : f(13) = "0" : f(14) = "0"
        f(15) = If(Active AndAlso Ch.UID <> String.Empty, "UID:" & Ch.UID, "")
        f(16) = "0" : f(17) = "0" : f(18) = "0" : f(19) = "0"
        Return Checksum(String.Join(vbTab, f) & vbTab)
    End Function

    ''' <summary>GRE display frame: STX "L", four 16-character lines, a status byte (8 = signal) and three more bytes.</summary>
    Private Function GreFrame(ByVal Ch As Channel, ByVal Active As Boolean) As String
        Dim L1 As String = Pad(Ch.SystemName, 8) & "CONV    "
        Dim L2 As String = Pad(Ch.Modulation, 5) & Inv(Ch.Frequency, "0.0000").PadLeft(11)
        Dim L3 As String = Pad(Ch.ChannelName, 16)
        Dim L4 As String = Pad(If(Ch.Tone = String.Empty, "", "CT:" & Ch.Tone), 16)
        Return Chr(2) & "L" & L1 & L2 & L3 & L4 & If(Active, "H", "@") & "   "
    End Function

#End Region

End Class
