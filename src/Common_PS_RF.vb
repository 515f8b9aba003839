' Shared helpers for the scanner-streaming program. They cover message boxes, numeric and
' byte-array utilities, time formatting, HTTP download/upload, network and process queries,
' metadata building and drawing. `Option Compare Text` makes `=`, `<>` and `Like` on strings
' case-insensitive throughout this module; `String.Replace` stays case-sensitive. `GetMetaData` is
' the central path: it builds a title from scanner data, another program's window title or a file.
' It then filters and truncates that title and hands it to `GetMetaDataBytes` for both outputs.
' `SendMonitorIssues` and `LimitShort*` report errors through `HTTPUploadString`, which swallows
' failures and returns an empty string.
Option Compare Text

Imports System.Text
Imports Certes.Pkcs
Imports System.Drawing.Drawing2D
Imports System.IO.Ports
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Text.RegularExpressions

Module Common_PS_RF
    ''' <summary>
    ''' Shows an information box owned by `owner`, or by the main form when `owner` is Nothing. A
    ''' Nothing message is ignored, and the `Unused` flag is never read.
    ''' </summary>
    Public Sub Message(ByVal owner As IWin32Window, ByVal Message As String, Optional ByVal Unused As Boolean = False)
        If Message Is Nothing Then Exit Sub
        If owner Is Nothing Then owner = Main.fMain

        ' Removes a fixed local folder prefix so paths inside exception text shrink before
        ' display.
        Message = Message.Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty)

        ' When the main form exists and the caller is on another thread, the box is shown through
        ' `Invoke` on the form's thread. When the main form is Nothing, it falls through and shows
        ' directly.
        If Not Main.fMain Is Nothing Then
            If Main.fMain.InvokeRequired Then
                Main.fMain.Invoke(New MethodInvoker(Sub() MyMessageBox.Show(owner, Message, Main.ProgramName, MessageBoxButtons.OK, MessageBoxIcon.Information)))
                Exit Sub
            End If
        End If
        MyMessageBox.Show(owner, Message, Main.ProgramName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Function IsNumericStr(Expression As String) As Boolean
        ' Uses `NumberStyles.Any` with the invariant culture, so "1,234.5", "1e3" and "(5)" all
        ' count as numeric. A Nothing input yields False.
        Return Double.TryParse(Convert.ToString(Expression), Globalization.NumberStyles.Any, Globalization.NumberFormatInfo.InvariantInfo, Nothing)
    End Function

    ''' <summary>
    ''' Accepts an optional trailing h/H suffix: "1Fh" becomes "1F" and returns True, while "h"
    ''' alone leaves nothing and returns False. A Nothing input throws at `Trim`.
    ''' </summary>
    Public Function IsNumericHexStr(Expression As String) As Boolean
        Expression = Expression.Trim
        If Expression.EndsWith("h") OrElse Expression.EndsWith("H") Then Expression = Expression.Remove(Expression.Length - 1)
        If Expression.Length = 0 Then Return False
        For i = 1 To Expression.Length
            ' Checks one character at a time against the hex class. Any other character, including
            ' inner spaces, rejects the string.
            If Not Mid(Expression, i, 1) Like "[0-9a-fA-F]" Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Each header is a "Name,Value" string split at commas, so "Accept,a,b" adds only "a" as the
    ''' value. A header with no comma throws inside the Try and goes straight to the retry.
    ''' </summary>
    Public Function HTTPDownloadString(URL As String, Headers As String(), Optional Encoding As Encoding = Nothing) As String
        Dim WC As New MyWebClient
        Dim Data As String

        Try
            If Not Headers Is Nothing Then
                For Each Header As String In Headers
                    Dim HeaderArray As String() = Header.Split(","c)
                    WC.Headers.Add(HeaderArray(0), HeaderArray(1))
                Next
            End If

            If Encoding Is Nothing Then
                ' Defaults to code page 28591 unless the caller passes an encoding.
                WC.Encoding = Text.Encoding.GetEncoding(28591)
            Else
                WC.Encoding = Encoding
            End If

            Data = WC.DownloadString(URL)
            Return Data
        Catch ex As Exception
            ' Any failure retries once with every "https" in the URL replaced by "http", including
            ' any in the path or query. If both attempts fail, the empty string at the end is
            ' returned, so callers cannot tell failure from an empty body.
            URL = URL.Replace("https", "http")

            Try
                Data = WC.DownloadString(URL)
                Return Data
            Catch ex2 As Exception
            End Try
        Finally
            ' Runs after the return value is taken, so the client is disposed on every path.
            WC.Dispose()
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Posts `Data` as a form-urlencoded body and returns the response text. On failure it repeats
    ''' the identical request once, and returns an empty string if that also fails.
    ''' </summary>
    Public Function HTTPUploadString(URL As String, Data As String, Optional Encoding As Encoding = Nothing) As String
        Dim WC As New MyWebClient
        Dim ReturnData As String

        Try
            WC.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            If Encoding Is Nothing Then
                WC.Encoding = Text.Encoding.GetEncoding(28591)
            Else
                WC.Encoding = Encoding
            End If

            ReturnData = WC.UploadString(URL, Data)
            Return ReturnData
        Catch ex As Exception
            Try
                ReturnData = WC.UploadString(URL, Data)
                Return ReturnData
            Catch ex2 As Exception
            End Try
        Finally
            WC.Dispose()
        End Try

        Return String.Empty
    End Function

    Public Function ConvertBytesToShorts(Bytes() As Byte) As Short()
        ' Rounds the short count up so an odd byte count fits: 3 bytes give 2 shorts, and the high
        ' byte of the last short stays zero. Bytes are copied in the platform's native byte order.
        Dim Shorts(CInt(Math.Ceiling(Bytes.Length / 2)) - 1) As Short
        Buffer.BlockCopy(Bytes, 0, Shorts, 0, Bytes.Length)
        Return Shorts
    End Function

    Public Function ConvertShortsToBytes(Shorts() As Short) As Byte()
        ' Each short becomes two bytes in native order, so 2 shorts give 4 bytes.
        Dim Bytes((Shorts.Length * 2) - 1) As Byte
        Buffer.BlockCopy(Shorts, 0, Bytes, 0, Bytes.Length)
        Return Bytes
    End Function

    Public Function CompareByteArrays(ArrayA() As Byte, ArrayB() As Byte) As Boolean
        ' Throws when either array is Nothing. Use `ArraysEqual` when Nothing is possible.
        If Not ArrayA.Length = ArrayB.Length Then Return False

        For i = 0 To ArrayA.Length - 1
            If Not ArrayA(i) = ArrayB(i) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Scales `Input` by `Level` and clamps the result to the Int16 range. `Convert.ToInt16` rounds
    ''' half to even, so 2.5 gives 2.
    ''' </summary>
    Public Function LimitShort1(Input As Double, Level As Double) As Short
        Dim Output As Double = Input * Level

        ' NaN fails both comparisons and reaches `Convert.ToInt16`, which throws. The catch then
        ' reports the issue and returns 0.
        If Output < Short.MinValue Then Output = Short.MinValue
        If Output > Short.MaxValue Then Output = Short.MaxValue

        Try
            Return Convert.ToInt16(Output)
        Catch ex As Exception
            SendMonitorIssues("MI-7", "LimitShort1 ex: " & ex.ToString & " Value: " & Output.ToString, True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same clamp-and-round as `LimitShort1` without the scaling factor. For example, 40000 clamps
    ''' to 32767 and -1.5 rounds to -2.
    ''' </summary>
    Public Function LimitShort3(Input As Double) As Short
        If Input < Short.MinValue Then Input = Short.MinValue
        If Input > Short.MaxValue Then Input = Short.MaxValue

        Try
            Return Convert.ToInt16(Input)
        Catch ex As Exception
            SendMonitorIssues("MI-7", "LimitShort3 ex: " & ex.ToString & " Value: " & Input.ToString, True)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts overlapping occurrences, compared case-insensitively: "aaa" with "aa" gives 2,
    ''' because positions 1 and 2 match and position 3 yields only "a". A Nothing input throws
    ''' inside the Try and returns 0.
    ''' </summary>
    Public Function CountChar(ByVal instr1 As String, ByVal Search As String) As Integer
        Dim count As Integer = 0
        Dim char1 As Integer
        Dim SubString As String
        Try
            char1 = instr1.Length
            For cnt = 1 To char1
                ' With an empty `Search`, `Mid` returns "" at every position, which matches, so
                ' the count equals the string length.
                SubString = Mid(instr1, cnt, Search.Length)
                If SubString = Search Then count += 1
            Next
            Return count
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function GetCurrentTime(NowDateTime As Date) As String
        Return Format(NowDateTime, GetTimeFormat)
    End Function

    Public Function GetCurrentDateTime(Spaces As Integer, NowDateTime As Date) As String
        ' The date uses the application's month/day/year pattern, then `Spaces` blanks, then the
        ' time.
        Return Format(NowDateTime, Main.MonthDayYearFormat) & Space(Spaces) & Format(NowDateTime, GetTimeFormat)
    End Function

    Public Function GetCurrentDateTime(Spaces As Integer) As String
        Dim NowDateTime As Date = Now
        Return Format(NowDateTime, Main.MonthDayYearFormat) & Space(Spaces) & Format(NowDateTime, GetTimeFormat)
    End Function

    Public Function GetTimeFormat() As String
        ' Chooses a 24-hour or 12-hour format from the program setting. `IIf` returns Object,
        ' hence the `ToString`.
        Return IIf(Main.MilitaryTime, "HH:mm:ss", "h:mm:ss tt").ToString
    End Function

    Public Function GetWindowTitle(Hwnd As IntPtr) As String
        Dim Length As Integer
        Dim windowTitle As String

        Length = Native.GetWindowTextLength(Hwnd)
        ' Pre-sizes a buffer of spaces to the reported title length. The extra character passed to
        ' `GetWindowText` leaves room for its terminator, and `Trim` drops any unused padding.
        windowTitle = Space(Length)
        Native.GetWindowText(Hwnd, windowTitle, windowTitle.Length + 1)

        Return windowTitle.Trim
    End Function

    ''' <summary>
    ''' Returns False for digits, backspace (code 8) and the clipboard/undo shortcut codes, and True
    ''' for every other key. True therefore marks a key to be rejected.
    ''' </summary>
    Public Function TextBoxNumbersOnly(ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        If Not AllowedWindowsShortCuts(e) Then Return False
        ' Allow Digits, Backspace
        If (Char.IsDigit(e.KeyChar)) OrElse Asc(e.KeyChar) = 8 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Elapsed time since `StartTime`. Under a day it gives "02:03:04"; with days it prefixes the
    ''' day count unpadded, so 1 day 2 h 3 m 4 s gives "1:02:03:04".
    ''' </summary>
    Public Function FormatDuration(StartTime As Date) As String
        Dim TimeSpan1 As TimeSpan = Now.Subtract(StartTime)
        Dim Duration As String

        If TimeSpan1.Days = 0 Then
            Duration = TimeSpan1.Hours.ToString.PadLeft(2, "0"c) & ":" & TimeSpan1.Minutes.ToString.PadLeft(2, "0"c) & ":" & TimeSpan1.Seconds.ToString.PadLeft(2, "0"c)
        Else
            Duration = TimeSpan1.Days & ":" & TimeSpan1.Hours.ToString.PadLeft(2, "0"c) & ":" & TimeSpan1.Minutes.ToString.PadLeft(2, "0"c) & ":" & TimeSpan1.Seconds.ToString.PadLeft(2, "0"c)
        End If

        Return Duration
    End Function

    Public Function CombineBytes(a As Byte(), b As Byte()) As Byte()
        ' The result length is the sum, so 3 bytes plus 2 bytes gives a 5-element array.
        Dim Array(a.Length + b.Length - 1) As Byte
        Buffer.BlockCopy(a, 0, Array, 0, a.Length)
        Buffer.BlockCopy(b, 0, Array, a.Length, b.Length)
        Return Array
    End Function

    Public Function CombineBytes(a As Byte(), b As Byte) As Byte()
        ' VB array bounds are upper indexes, so this allocates `a.Length + 1` elements. The extra
        ' slot holds `b`.
        Dim Array(a.Length) As Byte
        Buffer.BlockCopy(a, 0, Array, 0, a.Length)
        Array(Array.Length - 1) = b
        Return Array
    End Function

    ''' <summary>
    ''' `Position` must be 0 to `a.Length`, or `BlockCopy` throws. For example, a={1,2,3}, b={9},
    ''' Position 1 gives {1,9,2,3}.
    ''' </summary>
    Public Function InsertBytes(a As Byte(), b As Byte(), Position As Integer) As Byte()
        Dim Array(a.Length + b.Length - 1) As Byte
        Buffer.BlockCopy(a, 0, Array, 0, Position)
        Buffer.BlockCopy(b, 0, Array, Position, b.Length)
        Buffer.BlockCopy(a, Position, Array, Position + b.Length, a.Length - Position)
        Return Array
    End Function

    Public Function ArraysEqual(First As Byte(), Second As Byte()) As Boolean
        ' The same reference, or both Nothing, counts as equal. Exactly one Nothing counts as
        ' unequal.
        If First Is Second Then Return True
        If First Is Nothing OrElse Second Is Nothing Then Return False
        If First.Length <> Second.Length Then Return False

        For i = 0 To First.Length - 1
            If First(i) <> Second(i) Then Return False
        Next

        Return True
    End Function

    Public Function IsPowerOfTwo(n As Integer) As Boolean
        ' Clears the lowest set bit and tests for zero: 8 And 7 = 0 gives True. The `n > 1` guard
        ' makes 0, 1 and negatives return False.
        Return n > 1 AndAlso (n And (n - 1)) = 0
    End Function

    ''' <summary>
    ''' Counts right shifts until `n` reaches zero, which is the number of significant bits. So 1
    ''' gives 1, 8 gives 4, and 0 or a negative gives 0.
    ''' </summary>
    Public Function Log2(n As Integer) As Integer
        Dim p As Integer = 0
        While n > 0
            p += 1
            n >>= 1
        End While
        Return p
    End Function

    Public Sub SetFormIcon(ByVal form As Form)
        form.Icon = Main.IconNonActivity
    End Sub

    Public Function GetDownloadsPath() As String
        Dim ptr As IntPtr
        Dim guid As New Guid("374DE290-123F-4565-9164-39C4925E467B")

        ' On OS major versions below 6, this skips the known-folder API and builds "Downloads"
        ' beside the Documents folder's parent.
        If Environment.OSVersion.Version.Major < 6 Then
            Return IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.Personal)), "Downloads")
        End If

        Dim iVal = Native.SHGetKnownFolderPath(guid, 0, IntPtr.Zero, ptr)
        If iVal = 0 Then ' S_OK
            Dim dfolder As String = Runtime.InteropServices.Marshal.PtrToStringUni(ptr)
            ' The shell allocates the returned string with COM task memory, so it must be freed
            ' with `FreeCoTaskMem` after copying.
            Runtime.InteropServices.Marshal.FreeCoTaskMem(ptr)
            Return dfolder
        End If

        ' Reached when `SHGetKnownFolderPath` returns a non-zero result. It uses the same path as
        ' the old-OS branch.
        Return IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.Personal)), "Downloads")
    End Function

    ''' <summary>
    ''' Empty while there is no activity. During activity the talkgroup is preferred, and the
    ''' frequency is used only when the talkgroup is empty.
    ''' </summary>
    Public Function GetFreqTGID() As String
        Dim Result As String = String.Empty

        If Main.ScannerData1.Activity Then
            If Main.ScannerData1.TalkGroup <> String.Empty Then
                Result = Main.ScannerData1.TalkGroup
            ElseIf Main.ScannerData1.Frequency <> String.Empty Then
                Result = Main.ScannerData1.Frequency
            End If
        End If

        Return Result
    End Function

    Public Function GetFreqTGID1() As String
        Dim Result As String = String.Empty

        If Main.ScannerData1.Activity Then
            If Main.ScannerData1.TalkGroup <> String.Empty Then
                Result = Main.ScannerData1.TalkGroup
            ElseIf Main.ScannerData1.Frequency <> String.Empty Then
                ' Differs from `GetFreqTGID` only here: the DMR slot is appended to the frequency.
                Result = Main.ScannerData1.Frequency & Main.ScannerData1.DMRSlot
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Rebuilds the combo with "None", the de-duplicated port numbers, and "URL" for the listed
    ''' radio types. It then restores the previous selection text.
    ''' </summary>
    Public Sub GetComPorts(c As ComboBox)
        Dim Text As String = c.Text
        Dim List As New ArrayList
        c.Items.Clear()

        For Each Port As String In SerialPort.GetPortNames
            ' Keeps only digits, so "COM3" becomes "3". Names that reduce to the same number are
            ' added once.
            Port = Regex.Replace(Port, "[^0-9]", String.Empty)
            If Not List.Contains(Port) Then List.Add(Port)
        Next

        List.Sort(New ArrayListComparer)

        c.Items.Add("None")
        For Each Port As String In List
            c.Items.Add(Port)
        Next

        Select Case Main._RadioType
            Case Main.RadioType.BCD536HP, Main.RadioType.SDS200, Main.RadioType.SDS200E
                c.Items.Add("URL")
        End Select

        c.Text = Text
        ' When the previous text is no longer in the list, the selection falls back to index 0,
        ' which is "None".
        If c.SelectedIndex = -1 Then c.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Success means only that the check address could be opened. Any exception, including DNS or
    ''' timeout failures, returns False.
    ''' </summary>
    Public Function IsInternetConnection() As Boolean
        Try
            Using WC As New MyWebClient
                Using stream As IO.Stream = WC.OpenRead(Main.InternetCheckAddress)
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    Public Function ParseJSONListenersCount(Instr As String) As String
        ' A naive scan that splits on commas and colons. The value token after the last key
        ' containing "listeners" wins, with braces removed: {"listeners":5} gives "5". Quotes
        ' around string values are kept, and "0" is returned when no key matches.
        Dim Array1 As String() = Instr.Split(New String() {",", ":"}, StringSplitOptions.None)
        Dim Result As String = "0"

        For i = 0 To Array1.Length - 1
            If Array1(i).ToLower.Contains("listeners") Then
                If i + 1 < Array1.Length Then Result = Array1(i + 1).Replace("}", String.Empty)
            End If
        Next

        Return Result
    End Function

    ''' <summary>
    ''' Module-wide baseline for `GetCpuPercentage`, shared by every caller. Samples from different
    ''' processes would mix baselines.
    ''' </summary>
    Private IsFirstTime As Boolean = True
    Private LastCPUTime As System.TimeSpan
    Private LastSystemTime As DateTime

    ''' <summary>
    ''' The first call only records the baseline and returns 0. Later calls return the CPU use since
    ''' the previous call, averaged over all cores.
    ''' </summary>
    Public Function GetCpuPercentage(ByVal Process As Process) As Integer
        If IsFirstTime = True Then
            LastCPUTime = Process.TotalProcessorTime
            LastSystemTime = DateTime.Now

            IsFirstTime = False
        Else
            Dim cpuTimeChange As System.TimeSpan
            Dim systemTimeChange As System.TimeSpan

            systemTimeChange = DateTime.Now - LastSystemTime
            cpuTimeChange = Process.TotalProcessorTime - LastCPUTime

            LastCPUTime = Process.TotalProcessorTime
            LastSystemTime = DateTime.Now

            If systemTimeChange.TotalMilliseconds > 0 Then
                ' For example, 500 ms of CPU over 1000 ms of wall time on 4 cores gives 12.5,
                ' which `CInt` rounds half-to-even to 12.
                Return CInt(cpuTimeChange.TotalMilliseconds / systemTimeChange.TotalMilliseconds / Environment.ProcessorCount * 100)
            End If
        End If

        Return 0
    End Function

    Public Function GetOSVersion() As String
        Dim OSVersion As String = String.Empty

        Try
            ' Strips the "Microsoft " prefix from the OS name. The method returns an empty string
            ' if the query throws.
            OSVersion = My.Computer.Info.OSFullName.Replace("Microsoft ", String.Empty)
        Catch ex As Exception

        End Try

        Return OSVersion
    End Function

    ''' <summary>
    ''' True only when the current Windows token is in the built-in Administrators role.
    ''' </summary>
    Public Function IsAdministrator() As Boolean
        Dim WindowsIdentity As WindowsIdentity = WindowsIdentity.GetCurrent()
        Dim WindowsPrincipal As WindowsPrincipal = New WindowsPrincipal(WindowsIdentity)

        Return WindowsPrincipal.IsInRole(WindowsBuiltInRole.Administrator)
    End Function

    ''' <summary>
    ''' Replaces every character outside printable ASCII (32–126), except LF and CR, with a space.
    ''' The length is preserved.
    ''' </summary>
    Public Function CleanASCII_2(Str As String) As String
        Dim strb As StringBuilder = New StringBuilder()

        For Each c As Char In Str
            If (Asc(c) > 31 AndAlso Asc(c) < 127) OrElse (Asc(c) = 10 OrElse Asc(c) = 13) Then
                ' allowed
            Else
                c = CChar(" ")
            End If

            strb.Append(c)
        Next

        Return strb.ToString
    End Function

    Public Function AllowedWindowsShortCuts(e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        ' Codes 1, 3, 22, 24 and 25 are Ctrl+A, C, V, X and Y; code 26 (Ctrl+Z) is checked on the
        ' next line. Any of these returns False so callers let the key through.
        If Asc(e.KeyChar) <> 1 AndAlso Asc(e.KeyChar) <> 3 AndAlso Asc(e.KeyChar) <> 22 AndAlso Asc(e.KeyChar) <> 24 AndAlso Asc(e.KeyChar) <> 25 Then
        Else
            Return False
        End If
        If Asc(e.KeyChar) = 26 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Clamps the form into the primary screen's working area: left and top first, then right and
    ''' bottom.
    ''' </summary>
    Public Sub CheckFormLocation(ByVal frm As Form)
        If frm.Location.X < 0 Then frm.Left = 0
        If frm.Location.Y < 0 Then frm.Top = 0
        If frm.Location.X + frm.Width > My.Computer.Screen.WorkingArea.Width Then frm.Left = My.Computer.Screen.WorkingArea.Width - frm.Width
        If frm.Location.Y + frm.Height > My.Computer.Screen.WorkingArea.Height Then frm.Top = My.Computer.Screen.WorkingArea.Height - frm.Height
    End Sub

    ''' <summary>
    ''' Considers only interfaces that are Up and have a gateway other than 0.0.0.0. Of those, the
    ''' last IPv4 and last IPv6 unicast addresses seen win.
    ''' </summary>
    Public Function GetLocalIP() As String()
        Dim localIP As String = String.Empty
        Dim localIP6 As String = String.Empty
        Dim sb As New System.Text.StringBuilder
        sb.Append("GetLocalIP" & vbCrLf)

        Try
            For Each card As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                For Each gat As GatewayIPAddressInformation In card.GetIPProperties().GatewayAddresses
                    If gat.Address.ToString() <> "0.0.0.0" And card.OperationalStatus.ToString = "Up" Then
                        For Each ip As UnicastIPAddressInformation In card.GetIPProperties().UnicastAddresses
                            If ip.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetwork Then
                                localIP = ip.Address.ToString
                                sb.Append("A=" & localIP & vbCrLf)
                            End If
                            If ip.Address.AddressFamily = System.Net.Sockets.AddressFamily.InterNetworkV6 Then
                                localIP6 = ip.Address.ToString
                            End If
                        Next
                    End If
                Next
            Next
        Catch
        End Try

        If sb.ToString.EndsWith(vbCrLf) Then
            sb.Length -= 1
        End If

        ' Always returns two elements, {IPv4, IPv6}. Either is an empty string when nothing
        ' qualified or when enumeration threw.
        Return New String() {localIP, localIP6}
    End Function

    Public Function FormatIPAddress(InStr As String) As String
        Try
            ' convert IPv6 address to IPv4
            If InStr.Contains("::ffff:") Then
                InStr = InStr.Replace("[", String.Empty).Replace("]", String.Empty).Replace("::ffff:", String.Empty)
            End If

            Dim l As Integer = InStr.LastIndexOf("%")
            Dim p As Integer = InStr.LastIndexOf("]")
            ' Removes a "%scope" suffix but keeps anything after a closing bracket. "fe80::1%12"
            ' gives "fe80::1", and "[fe80::1%12]:80" gives "[fe80::1]:80".
            If p < l Then p = InStr.Length

            If l > 0 Then InStr = InStr.Substring(0, l) & InStr.Substring(p)
        Catch ex As Exception
        End Try

        Return InStr
    End Function

    ''' <summary>
    ''' Returns the key with the largest value; on ties, the first one enumerated. If no value
    ''' exceeds 0, it returns an empty string.
    ''' </summary>
    Public Function GetBackLightColor(ByVal Dictionary As Dictionary(Of String, Long)) As String
        Dim HighestValue As Long
        Dim HighestKey = String.Empty

        For Each pair As KeyValuePair(Of String, Long) In Dictionary
            If pair.Value > HighestValue Then
                HighestKey = pair.Key
                HighestValue = pair.Value
            End If
        Next

        Return HighestKey
    End Function

    ''' <summary>
    ''' Refreshes the metadata text for the source-client and web-server outputs, storing the text,
    ''' the encoded bytes and the labels. Metadata source 1 is live scanner data, 2 is another
    ''' program's window title and 3 is a file; any other value leaves both empty.
    ''' </summary>
    Public Sub GetMetaData()
        ' Skips the call while another is in progress. Every exit path below resets the counter to
        ' 0, or later calls would never run again.
        If Main.ThreadRunning_GetMetaData > 0 Then Exit Sub
        Main.ThreadRunning_GetMetaData += 1

        Dim Build_Web As String = String.Empty
        Dim Build_WS As String = String.Empty

        Try
            Select Case Main.MetaDataSource
                Case 1
                    Static SC_Web As String
                    Static SC_WS As String
                    Dim SC As String = String.Empty

                    If Main.ScannerData1.Activity Then
                        Dim RSSI As String = If(Not Main.fMain.CheckBox36.Checked, Main.ScannerData1.RSSI1, Main.ScannerData1.RSSI2)
                        ' Replaces the longer placeholders before their prefixes (%FT before %F,
                        ' %FA before %F, %SI before %S, %TG before %T) so the short forms don't
                        ' consume them. `String.Replace` is case-sensitive here.
                        SC = Main.MetadataCustomFormat.Replace("%FT", GetFreqTGID1).Replace("%TG", Main.ScannerData1.TalkGroup).Replace("%L2", Main.ScannerData1.SystemName).Replace("%L1", Main.ScannerData1.ChannelName).Replace("%FA", Main.ScannerData1.FavoriteName).Replace("%SI", Main.ScannerData1.SiteName).Replace("%S", Main.ScannerData1.SystemName).Replace("%G", Main.ScannerData1.GroupName).Replace("%B", Main.ScannerData1.GroupName).Replace("%DE", Main.ScannerData1.GroupName).Replace("%C", Main.ScannerData1.ChannelName).Replace("%F", Main.ScannerData1.Frequency & Main.ScannerData1.DMRSlot).Replace("%T", Main.ScannerData1.Tone).Replace("%MD", Main.ScannerData1.Modulation).Replace("%R", RSSI).Replace("%U1", Main.ScannerData1.UID1).Replace("%U2", Main.ScannerData1.UID2).Replace("%U3", Main.ScannerData1.UID3)
                        Build_Web = SC
                        Build_WS = SC

                        ' A lockout flag replaces only its own output's text, so the two outputs
                        ' can differ.
                        If Main.BroadcastLockoutFlagSC = True Then Build_Web = "Broadcast Lockout"
                        If Main.BroadcastLockoutFlagWS = True Then Build_WS = "Broadcast Lockout"

                        ' These statics keep the last active text across calls, so during idle
                        ' scanning the previous title is repeated unless the scanning tag is
                        ' configured.
                        SC_Web = Build_Web
                        SC_WS = Build_WS
                    Else
                        If Main.MetaDataShowScanningTag = False Then
                            Build_Web = SC_Web
                            Build_WS = SC_WS
                        Else
                            Build_Web = Main.MetaDataScanningTag
                            Build_WS = Main.MetaDataScanningTag
                        End If
                    End If
                Case 2
                    ' With no program path configured, it releases the guard and leaves the
                    ' previous metadata untouched.
                    If Main.MetaDataOtherProgramLocation Is Nothing OrElse Main.MetaDataOtherProgramLocation.Trim = String.Empty Then Main.ThreadRunning_GetMetaData = 0 : Exit Sub

                    Static Location As String
                    Static Handle As IntPtr

                    ' The cached window handle is reused until the configured path changes or no
                    ' window was found.
                    If Location <> Main.MetaDataOtherProgramLocation OrElse Handle = IntPtr.Zero Then
                        Try
                            Handle = GetProcessIDFromFileName(Main.MetaDataOtherProgramLocation)
                        Catch ex As Exception
                        End Try
                    End If
                    Location = Main.MetaDataOtherProgramLocation

                    ' When no matching window is found, the path setting is cleared, so later
                    ' calls stop searching until it is configured again.
                    If Handle = IntPtr.Zero Then Main.MetaDataOtherProgramLocation = String.Empty : Main.ThreadRunning_GetMetaData = 0 : Exit Sub
                    Build_Web = GetWindowTitle(Handle)
                    Build_WS = Build_Web
                Case 3
                    If IO.File.Exists(Main.MetaDataFile) Then
                        Try
                            Select Case Main.MetaDataFileOption
                                Case 0
                                    ' Opens with `FileShare.ReadWrite` so another program can keep
                                    ' writing the file. Option 0 reads the whole file, 1 reads the
                                    ' first line and 2 reads the last line.
                                    Using fs As New IO.FileStream(Main.MetaDataFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                        Using sr As New IO.StreamReader(fs)
                                            Build_Web = sr.ReadToEnd()
                                        End Using
                                    End Using
                                Case 1
                                    Using fs As New IO.FileStream(Main.MetaDataFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                        Using sr As New IO.StreamReader(fs)
                                            Build_Web = sr.ReadLine
                                        End Using
                                    End Using
                                Case 2
                                    Using fs As New IO.FileStream(Main.MetaDataFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                                        Using sr As New IO.StreamReader(fs)
                                            While sr.EndOfStream = False
                                                Build_Web = sr.ReadLine
                                            End While
                                        End Using
                                    End Using
                            End Select
                            Build_WS = Build_Web
                        Catch ex As Exception
                        End Try
                    End If
            End Select

            If Build_Web Is Nothing Then Build_Web = String.Empty
            ' Removes every occurrence of the filter text case-insensitively.
            If Not String.IsNullOrEmpty(Main.MetaDataFilter) Then Build_Web = Replace(Build_Web, Main.MetaDataFilter, String.Empty, , , CompareMethod.Text)
            If Build_Web Is Nothing Then Build_Web = String.Empty
            ' Drops LF, turns CR into a space so CRLF breaks become single spaces, and keeps at
            ' most 100 characters.
            Build_Web = Mid(Build_Web.Replace(vbLf, String.Empty).Replace(vbCr, " "), 1, 100)
            If Build_Web Is Nothing Then Build_Web = String.Empty
            Main.fMain.Label54.Text = Build_Web
            Main.MetaDataWebPageSC = Build_Web
            Main.MetaDataBytesSC = GetMetaDataBytes(Build_Web)

            If Build_WS Is Nothing Then Build_WS = String.Empty
            If Not String.IsNullOrEmpty(Main.MetaDataFilter) Then Build_WS = Replace(Build_WS, Main.MetaDataFilter, String.Empty, , , CompareMethod.Text)
            If Build_WS Is Nothing Then Build_WS = String.Empty
            Build_WS = Mid(Build_WS.Replace(vbLf, String.Empty).Replace(vbCr, " "), 1, 100)
            If Build_WS Is Nothing Then Build_WS = String.Empty
            Main.fMain.Label24.Text = Build_WS
            Main.MetaDataWebPageWS = Build_WS
            Main.MetaDataBytesWS = GetMetaDataBytes(Build_WS)

            ' The status bar shows whichever output matches the selected tab.
            If Main.fMain.TabControl1.SelectedTab Is Main.fMain.TabPage2 Then
                Main.fMain.StatusStrip1.Items(0).Text = "    Web Server Metadata: " & Build_WS
            Else
                Main.fMain.StatusStrip1.Items(0).Text = "    Source Client Metadata: " & Build_Web
            End If
        Catch ex As Exception
            ' On any failure, both outputs are reset to the encoded form of an empty title rather
            ' than keeping stale bytes.
            Main.MetaDataWebPageSC = String.Empty
            Main.MetaDataBytesSC = GetMetaDataBytes(String.Empty)
            Main.MetaDataWebPageWS = String.Empty
            Main.MetaDataBytesWS = GetMetaDataBytes(String.Empty)
            SendMonitorIssues("MI-4", "GetMetaData-" & ex.ToString, False)
        End Try

        Main.ThreadRunning_GetMetaData = 0
    End Sub

    ''' <summary>
    ''' Returns the main window handle, not a process ID, of the first visible, responding process
    ''' whose executable path matches `InFileName`. The match is case-insensitive, and the program's
    ''' own window is excluded. Returns `IntPtr.Zero` when none matches.
    ''' </summary>
    Private Function GetProcessIDFromFileName(InFileName As String) As IntPtr
        Dim Handle As IntPtr
        Dim WindowHandle As IntPtr = Main.fMain.Handle

        For Each Instance As Process In Process.GetProcesses
            If Instance.MainWindowTitle <> String.Empty Then
                If Not Instance.Responding Then Continue For
                Handle = Instance.MainWindowHandle
                If Handle = IntPtr.Zero Then Continue For
                If Not Native.IsWindowVisible(Handle) Then Continue For
                If Handle = WindowHandle Then Continue For

                Dim WindowTitle As String = GetWindowTitle(Handle)
                If WindowTitle = String.Empty Then Continue For

                Dim FileName As String = String.Empty
                Try
                    ' Reading `MainModule` can throw for processes this one cannot inspect. In
                    ' that case the path is taken from WMI's `Win32_Process.ExecutablePath`
                    ' instead.
                    FileName = Instance.MainModule.FileName
                Catch ex As Exception
                    Try
                        Using mos As New ManagementObjectSearcher("SELECT * FROM Win32_Process WHERE ProcessId  = " & Instance.Id)
                            Using moc As ManagementObjectCollection = mos.Get()
                                For Each mo As ManagementObject In moc
                                    FileName = mo("ExecutablePath").ToString.Replace(Chr(34), String.Empty)
                                    mo.Dispose()
                                Next
                            End Using
                        End Using
                    Catch ex2 As Exception
                    End Try
                End Try

                If InFileName = FileName Then
                    Return Handle
                End If
            End If
        Next

        Return IntPtr.Zero
    End Function

    ''' <summary>
    ''' Appends one entry to `ProgramList` for each visible, responding process with a titled main
    ''' window, excluding `Handle`. Errors for a single process are swallowed, so that process is
    ''' simply left out.
    ''' </summary>
    Public Sub GetProcesses(Handle As IntPtr, ProgramList As List(Of ProgramData))
        For Each Instance As Process In Process.GetProcesses
            Try
                If Instance.MainWindowTitle <> String.Empty Then
                    If Not Instance.Responding Then Continue For
                    Dim WinHandle As IntPtr = Instance.MainWindowHandle
                    If WinHandle = IntPtr.Zero Then Continue For
                    If Not Native.IsWindowVisible(WinHandle) Then Continue For
                    If WinHandle = Handle Then Continue For

                    Dim WindowTitle As String = GetWindowTitle(WinHandle)
                    If WindowTitle = String.Empty Then Continue For

                    Dim FileName As String = String.Empty
                    Dim FileDescription As String = String.Empty
                    Dim ProductName As String = String.Empty

                    Try
                        FileName = Instance.MainModule.FileName
                    Catch ex As Exception
                        Try
                            Using mos As New ManagementObjectSearcher("SELECT * FROM Win32_Process WHERE ProcessId  = " & Instance.Id)
                                Using moc As ManagementObjectCollection = mos.Get()
                                    For Each mo As ManagementObject In moc
                                        If Not mo("ExecutablePath") Is Nothing Then
                                            FileName = mo("ExecutablePath").ToString.Replace(Chr(34), String.Empty)
                                        End If
                                        mo.Dispose()
                                    Next
                                End Using
                            End Using
                        Catch ex2 As Exception
                        End Try
                    End Try

                    If FileName <> String.Empty Then
                        Try
                            FileDescription = FileVersionInfo.GetVersionInfo(FileName).FileDescription
                        Catch ex As Exception
                        End Try
                        Try
                            ProductName = FileVersionInfo.GetVersionInfo(FileName).ProductName
                        Catch ex As Exception
                        End Try

                        Dim Name As String
                        ' The display name prefers the file description, then the product name,
                        ' then the process name.
                        If FileDescription <> String.Empty Then
                            Name = FileDescription
                        ElseIf ProductName <> String.Empty Then
                            Name = ProductName
                        Else
                            Name = Instance.ProcessName
                        End If

                        ' The associated icon is scaled to 20×20, and a new icon handle is created
                        ' from the bitmap. Only the temporary bitmap and source icon are disposed
                        ' here.
                        Dim Icon2 As Icon = Drawing.Icon.ExtractAssociatedIcon(FileName)

                        Using bmp As New Bitmap(Icon2.ToBitmap, 20, 20)
                            ProgramList.Add(New ProgramData(Icon.FromHandle(bmp.GetHicon), Name, WindowTitle, FileName, CStr(CInt(WinHandle))))
                        End Using
                        Icon2.Dispose()
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Builds an ICY-style metadata block: one length byte counting 16-byte blocks, then
    ''' "StreamTitle='…';" padded with nulls. An empty title becomes a single space.
    ''' </summary>
    Private Function GetMetaDataBytes(Build As String) As Byte()
        Dim MetaData As String = Build
        If String.IsNullOrEmpty(MetaData) Then MetaData = " "
        MetaData = "StreamTitle='" & MetaData & "';"
        ' For "Hello", the text is 20 characters; 20/16 = 1.25 rounds to 1, plus 1 gives 2 blocks,
        ' so 32 padded bytes plus the length byte make 33. Because of the +1, a text that is an
        ' exact multiple of 16 still gets an extra block.
        Dim MetaDataLength As Integer = CInt(MetaData.Length / 16) + 1
        ' ASCII encoding turns non-ASCII characters into '?'. The 100-character cap in
        ' `GetMetaData` keeps the block count small enough to fit in one byte.
        Return System.Text.Encoding.ASCII.GetBytes(Chr(MetaDataLength) & MetaData.PadRight(MetaDataLength * 16, ControlChars.NullChar))
    End Function

    Public Function GetWindowsAccentColor() As Drawing.Color
        Try
            Dim Param As New Native.DWMCOLORIZATIONPARAMS
            Native.DwmGetColorizationParameters(Param)

            ' Unpacks the packed ARGB value from DWM into its alpha, red, green and blue bytes.
            Dim ArgbValue As UInt32 = Param.ColorizationColor
            Dim a As Byte = ((ArgbValue >> 24) And &HFF)
            Dim r As Byte = ((ArgbValue >> 16) And &HFF)
            Dim g As Byte = ((ArgbValue >> 8) And &HFF)
            Dim b As Byte = ((ArgbValue >> 0) And &HFF)

            Dim AccentColor As Color = Drawing.Color.FromArgb(a, r, g, b)

            Return AccentColor
        Catch ex As Exception
            ' If the DWM call throws, it returns a fixed opaque blue; `FromArgb` with three
            ' arguments gives alpha 255.
            Return Color.FromArgb(0, 120, 215)
        End Try
    End Function

    ''' <summary>
    ''' Detects a visible vertical scrollbar by looking for a `VScrollBar` among the grid's child
    ''' controls.
    ''' </summary>
    Public Function IsDataGridViewVScrollBarVisible(ByVal DGV As DataGridView) As Boolean
        For Each ctr As Control In DGV.Controls
            If TypeOf ctr Is VScrollBar Then
                If ctr.Visible = True Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Fills a rounded rectangle using corner arcs of the given diameter joined by straight edges.
    ''' The path and brush are created and disposed within the call.
    ''' </summary>
    Public Sub DrawRoundedRectangle(g As Graphics, Color As Color, X As Integer, Y As Integer, Width As Integer, Height As Integer, Diameter As Integer)
        Dim graphicsPath As New GraphicsPath(FillMode.Winding)
        Dim brush As New SolidBrush(Color)
        Dim rect As New RectangleF(X, Y, Width, Height)
        Dim corner As New RectangleF(rect.Location, New SizeF(Diameter, Diameter))

        ' Top left corner
        graphicsPath.AddArc(corner, 180, 90)

        ' Top side
        graphicsPath.AddLine(X + CInt(Diameter / 2), Y, X + Width - CInt(Diameter / 2), Y)

        ' Top right corner
        corner.X = rect.Right - Diameter
        ' Arcs sweep clockwise: 180° starts the top-left corner, 270° the top-right, 0° the
        ' bottom-right and 90° the bottom-left. The corner rectangle is moved before each arc.
        graphicsPath.AddArc(corner, 270, 90)

        ' Right side
        graphicsPath.AddLine(X + Width, Y + CInt(Diameter / 2), X + Width, Y + Height - CInt(Diameter / 2))

        ' Bottom right corner
        corner.Y = rect.Bottom - Diameter
        graphicsPath.AddArc(corner, 0, 90)

        ' Bottom side
        graphicsPath.AddLine(X + CInt(Diameter / 2), Y + Height, X + Width - CInt(Diameter / 2), Y + Height)

        ' Bottom left corner
        corner.X = rect.Left
        graphicsPath.AddArc(corner, 90, 90)

        ' Left side
        graphicsPath.AddLine(X, Y + CInt(Diameter / 2), X, Y + Height - CInt(Diameter / 2))

        g.FillPath(brush, graphicsPath)
        graphicsPath.Dispose()
        brush.Dispose()
    End Sub

    ''' <summary>
    ''' Returns an outline path with corners of the given radius. The caller owns the returned path
    ''' and must dispose it.
    ''' </summary>
    Public Function DrawRoundedRectangle(ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal radius As Integer) As GraphicsPath
        Dim r As New Rectangle(X, Y, Width, Height)
        Dim d As Integer = radius * 2
        Dim s As New Size(d, d)
        Dim arc As New Rectangle(r.Location, s)
        Dim path As New GraphicsPath

        ' A zero radius produces a plain rectangle, avoiding arcs of zero size.
        If radius = 0 Then
            path.AddRectangle(r)
            Return path
        End If
        ' top left
        path.AddArc(arc, 180, 90)

        ' top right
        arc.X = r.Right - d
        path.AddArc(arc, 270, 90)

        ' bottom right
        arc.Y = r.Bottom - d
        path.AddArc(arc, 0, 90)

        ' bottom left 
        arc.X = r.Left
        path.AddArc(arc, 90, 90)

        ' Consecutive arcs in one figure are joined by straight lines automatically. Closing the
        ' figure adds the final left edge.
        path.CloseFigure()

        Return path
    End Function

    ''' <summary>
    ''' Treats the program as being in design mode when it is hosted by Visual Studio's devenv.exe.
    ''' </summary>
    Public Function IsDesignMode() As Boolean
        Dim CurrentFile As String = Application.ExecutablePath
        If CurrentFile.IndexOf("devenv.exe", StringComparison.OrdinalIgnoreCase) < 0 Then Return False
        Return True
    End Function

    Public Sub SendMonitorIssues(Type As String, InStr As String, Optional SendBugReport As Boolean = True)
        ' Prefixes a header with the issue type, version, program name, OS and radio type. Commas
        ' become tabs, ampersands are dropped and a local folder prefix is removed.
        InStr = Type & vbCrLf & Main.VersionNumber & Main.BuildRevisionNumber & " - " & Main.ProgramName & " - " & GetOSVersion() & " - " & Main._RadioType.ToString & vbCrLf & InStr.Replace(",", vbTab).Replace("&", String.Empty).Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty)

        If SendBugReport = True Then
            ' `GenerateBugReport` runs on the main form's thread; when called from another thread,
            ' it is marshalled there through `Invoke`.
            If Not Main.fMain.InvokeRequired Then
                InStr = InStr & vbCrLf & vbCrLf & General.GenerateBugReport()
            Else
                Main.fMain.Invoke(New MethodInvoker(Sub() InStr = InStr & vbCrLf & vbCrLf & General.GenerateBugReport()))
            End If
        End If

        ' Posts the text URL-encoded as the form field "data" in UTF-8 to the address returned by
        ' `PSS.a17`. Upload failures are swallowed.
        HTTPUploadString(PSS.a17("ppsus_oio/esirtnmgoncopww/sthh.esirtnmsus_oio/r.asr.w/:pt"), "data=" & System.Net.WebUtility.UrlEncode(InStr), System.Text.Encoding.UTF8)
    End Sub

    Public Sub SendBugTest(InStr As String)
        ' Posts the given text in the same "data" form field to a fixed test endpoint.
        HTTPUploadString("https://www.bugreports.example/bug_test/bug_test.php", "data=" & System.Net.WebUtility.UrlEncode(InStr), System.Text.Encoding.UTF8)
    End Sub

End Module
