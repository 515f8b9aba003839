' Supports the main form with helpers that turn scanner data into display text, screen activity
' log lines, track minimize and maximize clicks on the window frame, and maintain a text file of
' unit ID tags. CreateUIDLookupFile writes a default lookup file or adds a missing example line to
' an existing one. ReadUIDLookupFile loads that file's non-comment lines into UIDLookupList.
' Events from the source client, web server, both wave inputs and playback all pass into one
' UpdateGUI method. Option Compare Text makes the plain string comparisons here, such as Select
' Case and <>, ignore case.
Option Compare Text

Imports System.IO

Partial Public Class FrmMain
    Inherits Form

    Private t As Boolean
    Private an As String

    ''' <summary>
    ''' Its parameters match those of the UpdateGUI events handled at the end of this class.
    ''' </summary>
    Private Delegate Sub UpdateUIDelegate(ByVal Code As Integer, ByVal Data As Object)

#Region "Miscellaneous Support Methods"

#Region "Misc. Support Methods"
    ''' <summary>
    ''' Maps a validation tone index to its display value after left-padding the input to three
    ''' digits, so "5" becomes "005" and returns "79.7". Indices 001 to 038 give decimal values with
    ''' a point, and 039 to 142 give three-digit strings without one. Anything else falls to Case
    ''' Else and returns "OFF". That includes input longer than three characters, such as "0005",
    ''' because PadLeft never truncates.
    ''' </summary>
    Private Function ImportValidationToneConversion_A(ByVal instr1 As String) As String

        '   CONVERT FROM SCANNER VALIDATION TONE INDEX NUMBER TO HERTZ (HZ) TONE OR 3 DIGIT OCTAL VALUE. 

        instr1 = instr1.PadLeft(3, "0"c)

        Select Case instr1

            Case "001" : Return "67.0"
            Case "002" : Return "71.9"
            Case "003" : Return "74.4"
            Case "004" : Return "77.0"
            Case "005" : Return "79.7"
            Case "006" : Return "82.5"
            Case "007" : Return "85.4"
            Case "008" : Return "88.5"
            Case "009" : Return "91.5"
            Case "010" : Return "94.8"
            Case "011" : Return "97.4"
            Case "012" : Return "100.0"
            Case "013" : Return "103.5"
            Case "014" : Return "107.2"
            Case "015" : Return "110.9"
            Case "016" : Return "114.8"
            Case "017" : Return "118.8"
            Case "018" : Return "123.0"
            Case "019" : Return "127.3"
            Case "020" : Return "131.8"
            Case "021" : Return "136.5"
            Case "022" : Return "141.3"
            Case "023" : Return "146.2"
            Case "024" : Return "151.4"
            Case "025" : Return "156.7"
            Case "026" : Return "162.2"
            Case "027" : Return "167.9"
            Case "028" : Return "173.8"
            Case "029" : Return "179.9"
            Case "030" : Return "186.2"
            Case "031" : Return "192.8"
            Case "032" : Return "203.5"
            Case "033" : Return "210.7"
            Case "034" : Return "218.1"
            Case "035" : Return "225.7"
            Case "036" : Return "233.6"
            Case "037" : Return "241.8"
            Case "038" : Return "250.3"
            Case "039" : Return "023"
            Case "040" : Return "025"
            Case "041" : Return "026"
            Case "042" : Return "031"
            Case "043" : Return "032"
            Case "044" : Return "036"
            Case "045" : Return "043"
            Case "046" : Return "047"
            Case "047" : Return "051"
            Case "048" : Return "053"
            Case "049" : Return "054"
            Case "050" : Return "065"
            Case "051" : Return "071"
            Case "052" : Return "072"
            Case "053" : Return "073"
            Case "054" : Return "074"
            Case "055" : Return "114"
            Case "056" : Return "115"
            Case "057" : Return "116"
            Case "058" : Return "122"
            Case "059" : Return "125"
            Case "060" : Return "131"
            Case "061" : Return "132"
            Case "062" : Return "134"
            Case "063" : Return "143"
            Case "064" : Return "145"
            Case "065" : Return "152"
            Case "066" : Return "155"
            Case "067" : Return "156"
            Case "068" : Return "162"
            Case "069" : Return "165"
            Case "070" : Return "172"
            Case "071" : Return "174"
            Case "072" : Return "205"
            Case "073" : Return "212"
            Case "074" : Return "223"
            Case "075" : Return "225"
            Case "076" : Return "226"
            Case "077" : Return "243"
            Case "078" : Return "244"
            Case "079" : Return "245"
            Case "080" : Return "246"
            Case "081" : Return "251"
            Case "082" : Return "252"
            Case "083" : Return "255"
            Case "084" : Return "261"
            Case "085" : Return "263"
            Case "086" : Return "265"
            Case "087" : Return "266"
            Case "088" : Return "271"
            Case "089" : Return "274"
            Case "090" : Return "306"
            Case "091" : Return "311"
            Case "092" : Return "315"
            Case "093" : Return "325"
            Case "094" : Return "331"
            Case "095" : Return "332"
            Case "096" : Return "343"
            Case "097" : Return "346"
            Case "098" : Return "351"
            Case "099" : Return "356"
            Case "100" : Return "364"
            Case "101" : Return "365"
            Case "102" : Return "371"
            Case "103" : Return "411"
            Case "104" : Return "412"
            Case "105" : Return "413"
            Case "106" : Return "423"
            Case "107" : Return "431"
            Case "108" : Return "432"
            Case "109" : Return "445"
            Case "110" : Return "446"
            Case "111" : Return "452"
            Case "112" : Return "454"
            Case "113" : Return "455"
            Case "114" : Return "462"
            Case "115" : Return "464"
            Case "116" : Return "465"
            Case "117" : Return "466"
            Case "118" : Return "503"
            Case "119" : Return "506"
            Case "120" : Return "516"
            Case "121" : Return "523"
            Case "122" : Return "526"
            Case "123" : Return "532"
            Case "124" : Return "546"
            Case "125" : Return "565"
            Case "126" : Return "606"
            Case "127" : Return "612"
            Case "128" : Return "624"
            Case "129" : Return "627"
            Case "130" : Return "631"
            Case "131" : Return "632"
            Case "132" : Return "654"
            Case "133" : Return "662"
            Case "134" : Return "664"
            Case "135" : Return "703"
            Case "136" : Return "712"
            Case "137" : Return "723"
            Case "138" : Return "731"
            Case "139" : Return "732"
            Case "140" : Return "734"
            Case "141" : Return "743"
            Case "142" : Return "754"
            Case Else
                '   INVALID
                Return "OFF"

        End Select

    End Function

    ''' <summary>
    ''' Formats a string with dashes. Input that already holds a dash is returned unchanged only
    ''' when it is exactly 8 characters long; any other dashed input returns an empty string.
    ''' Undashed input is padded to at least six characters, then a dash goes after the first
    ''' character and another after the next two: "1234" becomes "001234", then "0-01234", then
    ''' "0-01-234". Longer input is not cut to fit, so "1234567" gives "1-23-4567".
    ''' </summary>
    Public Function FormatTGID_LTR(ByVal Str1 As String) As String

        If Str1.Contains("-") AndAlso Str1.Length = 8 Then
            '   ALREADY FORMATTED
            Return Str1
        ElseIf Str1.Contains("-") Then
            '   NOT NUMBER
            Return String.Empty
        End If

        Str1 = Str1.PadLeft(6, "0"c)
        ' The second Insert position of 4 counts the dash added by the first Insert, which is why
        ' the middle group is two characters long.
        Return Str1.Insert(1, "-").Insert(4, "-").Trim

    End Function

    ''' <summary>
    ''' Returns True when the line begins with one of nine prefixes. InStr is 1-based, so a result
    ''' of 1 means a match at the very start, and a prefix found later in the line does not count.
    ''' CompareMethod.Text makes the match ignore case. The trailing spaces in "Bank  ", "Range "
    ''' and "List  " are part of each prefix, so "Banks" does not match. An empty line makes InStr
    ''' return 0, and the result is False.
    ''' </summary>
    Private Function ActivityDetFilter_A(ByVal Instr1 As String) As Boolean

        '   THIS FUNCTION IS CALLED TO DETERMINE IF AN ACTIVITY FILE ENTRY IS TO BE PROCESSED. 
        '   IF ACTIVITY CAN'T BE DETERMINED RETURN FALSE OTHERWISE RETURN TRUE.

        If (InStr(Instr1, "> SCANNING", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "> SEARCHING", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "> ID SCANNING", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "> ID SEARCHING", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "MOT ID:------", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "ACT ID:", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "Bank  ", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "Range ", CompareMethod.Text) = 1) OrElse (InStr(Instr1, "List  ", CompareMethod.Text) = 1) Then

            Return True

        End If

        Return False

    End Function

#End Region

#Region "Window Messages"

    ''' <summary>
    ''' Watches for left clicks on the window frame. For hit-test codes 8 and 9, it copies the
    ''' form's current WindowState into WindowState1 before the base class acts on the click.
    ''' WindowState1 therefore holds the state from before the minimize or maximize takes effect.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg

            Case 161
                '   WM_NCLBUTTONDOWN
                Select Case m.WParam.ToInt32

                    Case 8, 9
                        '   MINIMIZE OR MAXIMIZE BUTTON
                        WindowState1 = WindowState

                End Select

        End Select

        ' Runs for every message, including the ones inspected above, so normal window behaviour
        ' is kept.
        MyBase.WndProc(m)

    End Sub

#End Region

#Region "Unit Id Lookup File"

    ''' <summary>
    ''' Both branches use the same path under AppPath(). Any I/O error is caught and ignored, so the
    ''' caller gets no sign that the file was not created or updated.
    ''' </summary>
    Public Sub CreateUIDLookupFile()

        '   THIS SUB CHECKS TO SEE IF THE
        '   UID LOOKUP FILE EXISTS. IF NOT, CREATE IT AND THEN RETURN.

        '   IF THE UID LOOKUP FILE EXISTS MAKE SURE IT CONTAINS A COMMENT
        '   LINE STARTING WITH "# Site Name"

        Try

            Dim strFileContents As String

            If Not File.Exists(AppPath() & "UID Lookup.txt") Then

                'CREATE DEFAULT FILE

                '   DON'T NEED COMMENT LINES, DELETE IF YOU WANT

                strFileContents = "# UID LOOKUP FILE" & vbCrLf & vbCrLf & _
                                    "# This file is for logging UID(Unit ID) text tags if the scanner channels " & _
                                    "don't contain UID Text Tags and logging UID Text Tags longer then 15 characters." & vbCrLf & vbCrLf & _
                                    "# Add the UID followed by a space and Text Tag for lookup." & vbCrLf & _
                                    "# To program a UID Text Tag in the scanner, program an UID is just like an I-Call ID by prepend a lower case ""i"" to the UID." & vbCrLf & _
                                    "# Prepend a ""%"" character to the Text Tag so ProScan can recognize it as an UID text Tag." & vbCrLf & _
                                    "# Don't use # pound character.  Lines starting with the pound character are comment lines and are ignored." & vbCrLf & vbCrLf & _
                                    "# EXAMPLES:" & vbCrLf & _
                                    "# 61464 Dispatch 1" & vbCrLf & _
                                    "# 41800 Radio 1" & vbCrLf & _
                                    "# ScannerTextTag This Text Tag Is Longer Then 15 Characters" & vbCrLf & _
                                    "# Site Name=61464 Dispatch 1" & vbCrLf & vbCrLf

                'WRITE FILE
                File.WriteAllText(AppPath() & "UID Lookup.txt", strFileContents)

            Else

                'CHECK FILE FOR LINE CONTAINING "# Site Name" AND IF NOT PRESENT
                'INSERT IT AFTER THE "# ScannerTextTag" EXAMPLE LINE.

                'READ FILE INTO STRING
                strFileContents = File.ReadAllText(AppPath() & "UID Lookup.txt")

                ' An existing file that is completely empty is left as it is, without the default
                ' text being added.
                If Not strFileContents = String.Empty Then

                    Dim MyLine1 As String = "# Site Name=61464 Dispatch 1"

                    Dim MyLine2 As String = "# ScannerTextTag This Text Tag Is Longer Then 15 Characters"

                    ' Case-sensitive search. A differently cased Site Name line counts as missing,
                    ' and the block is inserted. A file without the example line is left unchanged.
                    If strFileContents.IndexOf(MyLine1) < 0 AndAlso strFileContents.IndexOf(MyLine2) >= 0 Then

                        ' The insert point is one character past the end of the example line,
                        ' which is the CR of its line break.
                        strFileContents = strFileContents.Insert((strFileContents.IndexOf(MyLine2) + MyLine2.Length + 1), vbCrLf & vbCrLf & MyLine1 & vbCrLf & vbCrLf)

                        'WRITE FILE
                        File.WriteAllText(AppPath() & "UID Lookup.txt", strFileContents)


                    End If

                End If


            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds UIDLookupList from the lookup file. The list is cleared first, so a missing file
    ''' leaves it empty. Because errors are swallowed, an exception partway through leaves only the
    ''' lines read up to that point.
    ''' </summary>
    Private Sub ReadUIDLookupFile()

        Try

            Dim UID As Integer
            Dim strFileLine As String

            UIDLookupList.Clear()

            If File.Exists(AppPath() & "UID Lookup.txt") Then

                Dim strFileContents() As String = File.ReadAllLines(AppPath() & "UID Lookup.txt")

                For Each strFileLine In strFileContents

                    If strFileLine <> String.Empty Then

                        'FIND AND ELIMINATE ANY COMMENTS
                        UID = InStr(strFileLine, "#")
                        ' UID holds the 1-based position of the first "#" here, not a unit ID.
                        ' Everything from that character on is dropped: "41800 Radio 1 # note"
                        ' becomes "41800 Radio 1". A line starting with "#" becomes empty and is
                        ' skipped by the next check.
                        If UID > 0 Then strFileLine = Mid(strFileLine, 1, UID - 1).Trim

                        If strFileLine <> String.Empty Then

                            ' Each entry is stored as the whole trimmed line, with ID and tag kept
                            ' together rather than split here.
                            UIDLookupList.Add(strFileLine.Trim)

                        End If

                    End If

                Next

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#End Region

    Private Sub Button19_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click
    End Sub

    ''' <summary>
    ''' Each of the five handlers at the end of this class passes its event's code and data
    ''' unchanged to UpdateGUI, so all these components share one update path.
    ''' </summary>
    Private Sub SourceClient1_UpdateGUI(ByVal Code As Integer, ByVal Data As Object) Handles SourceClient1.UpdateGUI
        UpdateGUI(Code, Data)
    End Sub

    Private Sub WebServer1_UpdateGUI(ByVal Code As Integer, ByVal Data As Object) Handles WebServer1.UpdateGUI
        UpdateGUI(Code, Data)
    End Sub

    Private Sub WaveInSC_UpdateGUI(ByVal Code As Integer, ByVal Data As Object) Handles WaveInSC.UpdateGUI
        UpdateGUI(Code, Data)
    End Sub

    Private Sub WaveInWS_UpdateGUI(ByVal Code As Integer, ByVal Data As Object) Handles WaveInWS.UpdateGUI
        UpdateGUI(Code, Data)
    End Sub

    Private Sub PlaybackProcessing1_UpdateGUI(ByVal Code As Integer, ByVal Data As Object) Handles PlaybackProcessing1.UpdateGUI
        UpdateGUI(Code, Data)
    End Sub

End Class
