Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Threading
Imports ProScan1

Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' Interval in milliseconds, so this timer is set to fire every 100 ms once it is started.
    ''' </summary>
    Private TimerGeneral As New System.Timers.Timer(100)
    ''' <summary>
    ''' 3600000 ms is one hour between elapsed events.
    ''' </summary>
    Private TimerGeneral1 As New System.Timers.Timer(3600000)

    ''' <summary>
    ''' Interval in milliseconds, so this timer fires every 250 ms when enabled.
    ''' </summary>
    Public TimerPollSerial As New System.Timers.Timer(250)
    ''' <summary>
    ''' Holds ProgramData entries whose Icon handles are released and the list emptied in
    ''' DestroyIcons.
    ''' </summary>
    Private _ProgramList As New List(Of ProgramData)

    'Required by the Windows Form Designer

    Public WithEvents Test_ComboBox1 As DMComboBox

    ''' <summary>
    ''' Normalises an ID to the form X-XX-XXX. For example, "1234" pads to "001234", the first
    ''' Insert gives "0-01234" and the second gives "0-01-234". Input that already contains a dash
    ''' is returned unchanged only when it is exactly 8 characters; any other dashed input returns
    ''' an empty string. Str1 must not be Nothing, because Contains is called on it.
    ''' </summary>
    Public Function FormatTGID_LTR(Str1 As String) As String

        If Str1.Contains("-"c) AndAlso Str1.Length = 8 Then
            'OK
            Return Str1

        ElseIf Str1.Contains("-"c) Then
            'Invalid
            Return String.Empty

        Else
            'Format
            Str1 = Str1.PadLeft(6, "0"c)
            Return Str1.Insert(1, "-"c).Insert(4, "-"c).Trim

        End If

    End Function

    ''' <summary>
    ''' True means the display shows no channel (scanning, searching, an empty ID, a bank, range or
    ''' list name), so the poll counts as idle. InStr is 1-based, so "= 1" means "starts with", and
    ''' Option Compare Text makes these tests case-insensitive. For example, "Bank  3" and "List  2"
    ''' return True and "Ontario PD" returns False.
    ''' </summary>
    Private Function ActivityDetFilter_A(Instr1 As String) As Boolean

        If Not (InStr(Instr1, "> SCANNING") <> 1 AndAlso InStr(Instr1, "> SEARCHING") <> 1 AndAlso InStr(Instr1, "> ID SCANNING") <> 1 AndAlso InStr(Instr1, "> ID SEARCHING") <> 1 AndAlso InStr(Instr1, "MOT ID:------") <> 1 AndAlso InStr(Instr1, "ACT ID:") <> 1 AndAlso InStr(Instr1, "Bank  ") <> 1 AndAlso InStr(Instr1, "Range ") <> 1) OrElse InStr(Instr1, "List  ") = 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' For message 161 with WParam 8 or 9, the current WindowState is copied into Main.WindowState1
    ''' before the base class handles the message. The value stored is therefore the state from
    ''' before that click takes effect.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg
            Case = 161
                Select Case m.WParam.ToInt32
                    Case 8
                        Main.WindowState1 = WindowState
                    Case 9
                        Main.WindowState1 = WindowState
                End Select
        End Select

        ' Every message, including 161, must still reach the base handler, or normal window
        ' behaviour would stop.
        MyBase.WndProc(m)

    End Sub


    ''' <summary>
    ''' Creates the template when the file is missing. Otherwise it upgrades an existing file in
    ''' place: it renames keys, inserts the range help block and the range example if they are
    ''' absent, and writes the file only if something changed. If the file has fewer than 13 lines,
    ''' Insert throws and the empty Catch leaves the file unwritten.
    ''' </summary>
    Private Sub CreateUIDLookupFile()

        Try

            Dim ss As New StringBuilder
            Dim tList As List(Of String)
            ss.Append("# UID LOOKUP FILE" & vbCrLf)
            ss.Append(vbCrLf)
            ss.Append("# This file is for looking up the UID # or text tag received from the scanner and if a match, it will show the text tag in the UID After Lookup column" & vbCrLf)
            ss.Append("#" & vbTab & "Useful if the scanner channels doesn't contain UID text tags or the logging UID text tags are longer than 15 characters" & vbCrLf)
            ss.Append(vbCrLf)
            ss.Append("# ""LOGTEXT=[text]"" text to substitute for the UID" & vbCrLf)
            ss.Append(vbCrLf)
            ss.Append("# Optional ""SYSTEM=[see the examples]""" & vbCrLf)
            ss.Append("# DMA Scanners: Use System Name for conventional systems and Site Name for trunking systems" & vbCrLf)
            ss.Append("# HP & SDS Scanners: Use System Name for conventional systems and trunking systems" & vbCrLf)
            ss.Append(vbCrLf)
            ss.Append("# Wildcards * and ? are accepted in the System and Site Names" & vbCrLf)
            ss.Append("# Text after # (Pound) characters are ignored" & vbCrLf & vbCrLf)

            ' With no line break here, the two that follow produce this line and then one blank
            ' line once the text is split.
            ss.Append("# Range of UIDs accepted. Use the keyword TO")
            ss.Append(vbCrLf & vbCrLf)

            ss.Append("# EXAMPLES:" & vbCrLf)
            ss.Append("# 41800 LOGTEXT=Radio 1" & vbCrLf)
            ss.Append("# 61464 LOGTEXT=Dispatch 1 SYSTEM=West Valley" & vbCrLf)
            ss.Append("# Scanner Text Tag LOGTEXT=This Text Tag Is Longer Than 15 Characters SYSTEM=Santiago*" & vbCrLf)
            ' No trailing line break, so the split produces no empty last element.
            ss.Append("# 40000 TO 64000 LOGTEXT=Central Division")

            If Not File.Exists(ProgramDataFilesPath & "UID Lookup.txt") Then
                tList = New List(Of String)(ss.ToString.Split(New String() {vbCrLf}, StringSplitOptions.None))
                File.WriteAllLines(ProgramDataFilesPath & "UID Lookup.txt", tList)
            Else
                tList = New List(Of String)(File.ReadAllLines(ProgramDataFilesPath & "UID Lookup.txt"))

                Dim UIDLookup_iList As New List(Of String)(tList)

                Dim i1 As Integer = -1
                Dim i2 As Integer = -1
                Dim s1 As String

                'Change SYS= and SITE= to SYSTEM= in file
                For s As Integer = 0 To tList.Count - 1
                    ' Comment lines are skipped so the template text is untouched. Entry lines are
                    ' also trimmed. "SYSTEM=" does not contain "SYS=", so existing SYSTEM= keys
                    ' are left as they are.
                    If Not tList(s).Trim.StartsWith("#") Then tList(s) = tList(s).Replace("SYS=", "SYSTEM=").Replace("SITE=", "SYSTEM=").Trim
                Next

                s1 = tList.Find(Function(s) s.Contains("# Range of UID"))
                If s1 Is Nothing Then
                    ' These indices match the template layout, where index 13 is blank, 14 is the
                    ' range line and 15 is blank.
                    tList.Insert(13, String.Empty)
                    tList.Insert(14, "# Range of UIDs accepted. Use the keyword TO")
                    tList.Insert(15, String.Empty)
                End If

                s1 = tList.Find(Function(s) s.Contains("# 40000 TO 64000"))
                If s1 Is Nothing Then
                    ' After the three inserted lines, the fourth example in the template sits at
                    ' index 20, which is where this line goes.
                    tList.Insert(20, "# 40000 TO 64000 LOGTEXT=Central Division")
                End If

                ' The comparison is against the untouched copy, so the file is rewritten only when
                ' a rename or insertion happened.
                If Not UIDLookup_iList.SequenceEqual(tList) Then
                    File.WriteAllLines(ProgramDataFilesPath & "UID Lookup.txt", tList)
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds UIDLookupList from the file. Everything from the first # onward is dropped, and
    ''' blank results are skipped. For example, "41800 LOGTEXT=Radio 1 # old" becomes "41800
    ''' LOGTEXT=Radio 1". A # inside the text tag also cuts it short. A missing file leaves the list
    ''' empty.
    ''' </summary>
    Private Sub ReadUIDLookupFile()

        Try

            ' Clearing first keeps repeated calls from adding duplicates.
            UIDLookupList.Clear()

            If File.Exists(ProgramDataFilesPath & "UID Lookup.txt") Then

                Dim ia As Integer
                Dim sa As String
                Dim sa1() As String = File.ReadAllLines(ProgramDataFilesPath & "UID Lookup.txt")

                For Each s In sa1
                    sa = s.Trim

                    If sa <> String.Empty Then
                        ia = sa.IndexOf("#")

                        If ia > -1 Then sa = sa.Substring(0, ia).Trim

                        If sa <> String.Empty Then
                            UIDLookupList.Add(sa)
                        End If
                    End If

                Next

            End If

        Catch ex As Exception
        End Try

    End Sub


    Private Sub CustomFormatterChange()

        ' The fixed token list comes first, and whatever Label132 holds is appended after it.
        Label50.Text = "%ST = Scanner Type" & vbCrLf &
                       "%DT = Date / Time" & vbCrLf &
                       "%D = Date" & vbCrLf &
                       "%TT = Time" & vbCrLf &
                       "%H = Hour (24)" & vbCrLf &
                       "%P = Port" & vbCrLf &
                       "%DD = Day" & vbCrLf &
                       "%M = Month (Number)" & vbCrLf &
                       "%MM = Month (Name)" & vbCrLf &
                       "%Y = Year (2 Digit)" & vbCrLf &
                       "%YY = Year (4 Digit)" & vbCrLf &
                       "%SC = Server && Client Status" & vbCrLf &
                       "%AF1 = Application Folder (Full)" & vbCrLf &
                       "%AF2 = Application Folder (Partial)" & vbCrLf & Label132.Text

    End Sub


    ''' <summary>
    ''' ProgramPath must already be set. For example, "C:\Program Files\App\" becomes
    ''' LocalApplicationData plus "\VirtualStore\Program Files\App\". ProgramPath is used instead if
    ''' that folder does not exist or if building the path throws. The UID lookup methods read from
    ''' ProgramDataFilesPath, so this must run before them.
    ''' </summary>
    Private Sub GetPaths()
        'Get program data path

        Try

            ProgramDataFilesPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\" & ProgramPath.Substring(3)

            If Not Directory.Exists(ProgramDataFilesPath) Then ProgramDataFilesPath = ProgramPath

        Catch ex As Exception
            ProgramDataFilesPath = ProgramPath

        End Try

    End Sub


    Public Sub WindowsShutdown()

        ' Resume Next lets each step run even if an earlier one throws, so the port is still
        ' closed if WriteConfig fails.
        On Error Resume Next

        WriteConfig()

        If SerialPort1 IsNot Nothing Then SerialPort1.Close()

        ' End stops the process at once without running Dispose, so saving and closing must happen
        ' before it.
        Thread.Sleep(100)

        End

    End Sub


    ''' <summary>
    ''' Releases native icon handles held by column 0 of DataGridView3 and by _ProgramList. Both
    ''' collections are then cleared, so no destroyed handle remains reachable or is destroyed
    ''' twice.
    ''' </summary>
    Private Sub DestroyIcons()
        Dim ico As Icon

        For Each R As DataGridViewRow In DataGridView3.Rows
            ico = DirectCast(R.Cells(0).Value, Icon)
            If ico IsNot Nothing Then Native.DestroyIcon(ico.Handle)
        Next

        DataGridView3.Rows.Clear()

        'Application Formatter Delete Icons
        For Each pd In _ProgramList
            If pd.Icon IsNot Nothing Then Native.DestroyIcon(pd.Icon.Handle)
        Next
        _ProgramList.Clear()

    End Sub


    ''' <summary>
    ''' An event can only be raised inside its declaring class, so other code uses this method to
    ''' raise it.
    ''' </summary>
    Public Sub RaiseEvent_DarkModeChangeEvent()

        RaiseEvent DarkModeChangeEvent()

    End Sub

    Private Sub ComboBox45_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox45.SelectedIndexChanged

        ' Ignores selection changes made while the form is loading, so the value read from the
        ' config file is not overwritten.
        If Not ProgramFinishedLoading Then Exit Sub

        DarkModeMode = ComboBox45.SelectedIndex

    End Sub


    ''' <summary>
    ''' Logs the button text, then moves the command to the top of the combo history without
    ''' duplicating it. FindStringExact ignores case. For example, history [A, B] becomes [B, A]
    ''' when B is sent. An empty command still sends a lone carriage return.
    ''' </summary>
    Private Sub Test_Button21_Click(sender As Object, e As EventArgs) Handles Test_Button21.Click
        'Test 1
        Test.d(Chr(13) & CType(sender, Button).Text.ToUpper & Chr(13))
        Dim sCommand As String = Test_ComboBox1.Text

        If sCommand <> String.Empty Then
            Dim i = Test_ComboBox1.FindStringExact(sCommand)
            If i > -1 Then Test_ComboBox1.Items.RemoveAt(i)
            Test_ComboBox1.Items.Insert(0, sCommand)
            Test_ComboBox1.SelectedIndex = 0
        End If

        SendToScannerOneTime(sCommand & Chr(13))

    End Sub

    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        'Test 1
        Test.d("Test 1")

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        ' Finally ensures the base Dispose runs even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Any failed library check ends the process before the form is built. The dark mode setting is
    ''' read before InitializeComponent, so the controls are created in the chosen theme.
    ''' </summary>
    Public Sub New()

        Main.dmMain = Me
        Main.fMain = Me
        Main.ProgramPath = Application.StartupPath
        ' A trailing backslash lets file names be appended directly.
        If Not Main.ProgramPath.EndsWith("\") Then Main.ProgramPath &= "\"

        Dim sFile As String = "ProScan1.dll"
        If Not File.Exists(Main.ProgramPath & sFile) Then
            Common_PS_RF.Message(Me, "Can Not Find The File: " & sFile & " In The Application Folder." & vbCr & vbCr & "Check For The File Or Install The Complete Package.", False)
            End
        Else
            Try
                Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(Main.ProgramPath & sFile)
                ' This is an exact string match on the file version (case-insensitive under Option
                ' Compare Text), so any other version string stops the program.
                If fvi.FileVersion <> "3.4.0.0" Then
                    Common_PS_RF.Message(Me, sFile & " Is Not Compatible." & vbCr & vbCr & "Reinstall " & Main.ProgramName & " To Insure The Correct DLL Version.", False)
                    End
                End If
            Catch ex As Exception
                Common_PS_RF.Message(Me, "Invalid " & sFile & " In The Application Folder." & vbCr & vbCr & "Check For The File Or Install The Complete Package.", False)
                End
            End Try
        End If

        sFile = "lame_enc.dll"
        If Not File.Exists(Main.ProgramPath & sFile) Then
            Common_PS_RF.Message(Me, "Can Not Find The File: " & sFile & " In The Application Folder." & vbCr & vbCr & "Check For The File Or Install The Complete Package.", False)
            End
        End If

        'Read the dark mode setting before the controls are created
        Try
            Dim sPath As String = Application.StartupPath
            If Not sPath.EndsWith("\") Then sPath &= "\"
            Dim sDataPath As String = String.Empty

            Try
                ' Repeats the path logic of GetPaths using local variables, because it runs before
                ' the controls are created.
                sDataPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\VirtualStore\" & sPath.Substring(3)
                If Not Directory.Exists(sDataPath) Then sDataPath = sPath
            Catch ex As Exception
                sDataPath = sPath
            End Try

            If File.Exists(sDataPath & Main.ProgramName & ".cfg") Then
                Dim sLines() As String = File.ReadAllLines(sDataPath & Main.ProgramName & ".cfg")
                Dim sValue As String
                Dim iPos As Integer

                For Each sLine As String In sLines
                    ' For "[DARK MODE]=1", iPos is 11, the key is Mid(sLine, 2, 9) = "DARK MODE",
                    ' and the value is Mid(sLine, 13) = "1". The key comparison ignores case, and
                    ' only 0 or 1 is accepted; any other value leaves DarkModeMode unchanged.
                    iPos = InStr(sLine, "]=")
                    If iPos > 1 Then
                        sValue = Mid(sLine, iPos + 2)
                        Dim sKey As String = Mid(sLine, 2, iPos - 2).Trim
                        If sKey = "DARK MODE" Then
                            If Common_PS_RF.IsNumericStr(sValue) AndAlso CInt(sValue) > -1 AndAlso CInt(sValue) < 2 Then Main.DarkModeMode = CInt(sValue)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

        ' The theme must be set before InitializeComponent creates the controls.
        DarkMode.SetDarkMode()
        InitializeComponent()

    End Sub

End Class
