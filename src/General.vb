' Shared helpers for the program: application paths, message boxes, numeric and version parsing,
' byte array conversion, file appending, HTTP calls, time formatting, window and hardware queries,
' and icon drawing. Most functions stand alone. The icon path runs CreateBitmapDisplayColors or
' DrawActivityIcon into IconFromBitmap. GetFormatters expands placeholders through GetFreqTGID and
' the time formatters. Several members read shared program state such as fMain's combo boxes,
' ScannerData1 and MilitaryTime, so that state has to exist when they are called. Option Compare
' Text makes the Like and = string comparisons here ignore case.
Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports Native

Namespace Legacy

Friend Module General

#Region "Global Calls - No OOP"

    'Reports full path to the application executable or project level 
    Function AppPath() As String
        ' The backslash is added only when missing, so callers can append a file name directly:
        ' C:\App becomes C:\App\.
        Dim s As String = Application.StartupPath
        If Not s.EndsWith("\") Then
            s += "\"
        End If
        Return s
    End Function

    'The VirtualStore directory is located in C:\Users\{UserName}\AppData\Local\VirtualStore
    'https://docs.microsoft.com/en-us/windows/win32/shell/knownfolderid
    'Refer to link above pre-defined constants available for windows
    Function AppPathVirtualStore() As String
        ' Remove(0, 3) drops a drive prefix such as "C:\" from the startup path, so that path is
        ' rebuilt beneath LocalApplicationData\VirtualStore and ends with a backslash.
        Dim s As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) &
            "\VirtualStore\" & Application.StartupPath.Remove(0, 3) & "\"
        Return s
    End Function

    Sub Message(ByVal Message As String)
        ' The box is owned by fMain, so fMain must already exist when this is called.
        MessageBoxEx.Show(fMain, Message, "RadioFeed", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Culture independent IsNumeric() function
    ''' From microsoft support
    ''' </summary>
    ''' <param name="Expression"></param>
    ''' <returns></returns>
    Function IsNumericStr(ByVal Expression As String) As Boolean
        Dim result As Double
        ' Parsing uses the invariant culture, so "1.5" counts as numeric whatever the user's
        ' locale. NumberStyles.Any also admits signs, surrounding whitespace, thousands separators
        ' and exponents. The parsed value itself is discarded.
        Return [Double].TryParse(Convert.ToString(Expression), Globalization.NumberStyles.Any,
            Globalization.NumberFormatInfo.InvariantInfo, result)
    End Function

    Function IsNumericHexStr(ByVal Expression As String) As Boolean
        ' One trailing h or H is stripped as a hex suffix, so "1Fh" passes, while "h" alone leaves
        ' an empty string and returns False.
        Expression = Expression.Trim
        If Expression.EndsWith("h") OrElse
          Expression.EndsWith("H") Then
            Expression = Expression.Remove(Expression.Length - 1)
        End If
        If Expression.Length = 0 Then
            Return False
        End If
        ' Every remaining character must be a hex digit. Mid is 1-based, which is why the loop
        ' starts at 1.
        For N As Integer = 1 To Expression.Length
            If Not Mid(Expression, N, 1) Like "[0-9a-fA-F]" Then
                Return False
            End If
        Next
        Return True
    End Function

    Function HttpDownloadString(ByVal RequestString As String, Optional ByVal Encoding1 As Text.Encoding = Nothing) As String
        Try
            Using Client As New System.Net.WebClient
            ' When no encoding is passed, code page 28591 is used to decode the response.
            If Encoding1 Is Nothing Then
                Client.Encoding = System.Text.Encoding.GetEncoding(28591)
            Else
                Client.Encoding = Encoding1
            End If
            Return Client.DownloadString(RequestString)
            End Using
        Catch ex As Exception
            ' Every exception becomes String.Empty, which callers cannot tell apart from an empty
            ' response.
            Return String.Empty
        End Try
    End Function

    Function HTTPUploadString(ByVal uriString As String, ByVal Data As String) As String
        Try
            Using Client As New System.Net.WebClient
            ' The header marks Data as form-urlencoded. UploadString sends it and returns the
            ' reply body, and any exception returns String.Empty.
            Client.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            Return Client.UploadString(uriString, Data)
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ' Convert a byte array to an array of 16-bit shorts.
    ' If the length is odd, the final value is discarded.
    Function ConvertBytesToShorts(ByVal Bytes() As Byte) As Int16()
        ' The result holds Bytes.Length \ 2 values, so 5 bytes give 2 shorts, and an empty array
        ' gives an upper bound of -1, which is an empty result. BitConverter reads in machine byte
        ' order, matching ConvertShortsToBytes.
        Dim Shorts(Bytes.Length \ 2 - 1) As Int16
        For I As Integer = 0 To Shorts.Length - 1
            Shorts(I) = BitConverter.ToInt16(Bytes, I * 2)
        Next
        Return Shorts
    End Function
    ' Convert an array of 16-bit shorts to a byte array.
    Function ConvertShortsToBytes(ByVal Shorts() As Int16) As Byte()
        Dim Bytes(Shorts.Length * 2 - 1) As Byte
        Dim Temp() As Byte
        For I As Integer = 0 To Shorts.Length - 1
            ' Each short is split into two bytes in machine byte order, the inverse of
            ' ConvertBytesToShorts, so 3 shorts give 6 bytes.
            Temp = BitConverter.GetBytes(Shorts(I))
            Bytes(I * 2) = Temp(0)
            Bytes(I * 2 + 1) = Temp(1)
        Next
        Return Bytes
    End Function

    Sub FileWrite(ByVal FileName As String, ByVal Data As String, ByVal Append As Boolean)
        Try
            ' Without Append, the file is deleted first, and FileMode.Append then creates it
            ' afresh, so one open call serves both modes.
            If Append = False Then
                If File.Exists(FileName) Then
                    File.Delete(FileName)
                End If
            End If
            Using sw As New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.Write)
                Dim bytes As Byte()
                ' ASCII encoding turns any character outside 0-127 into "?". Each call ends the
                ' text with CRLF. Errors such as a locked file are swallowed without notice.
                bytes = System.Text.Encoding.ASCII.GetBytes(Data)
                sw.Write(bytes, 0, bytes.Length)

                bytes = System.Text.Encoding.ASCII.GetBytes(vbCrLf)
                sw.Write(bytes, 0, bytes.Length)
            End Using
        Catch ex As Exception
            'This could occur if file already exists when using noappend
        End Try
    End Sub

    Function LimitShort(ByVal Dbl As Double) As Short
        ' Values outside the Int16 range are clamped before CShort, which would otherwise
        ' overflow, so 40000 gives 32767. CShort rounds halves to even, so 2.5 gives 2.
        If Dbl > System.Int16.MaxValue Then Dbl = System.Int16.MaxValue
        If Dbl < System.Int16.MinValue Then Dbl = System.Int16.MinValue
        Return CShort(Dbl)
    End Function

    Function CountChar(ByVal instr1 As String, ByVal Search As String) As Integer
        Try
            Dim pos, ctr As Integer
            For pos = 1 To instr1.Length
                ' Search is compared at every start position, so overlapping matches count: "aaa"
                ' with "aa" gives 2. Near the end, Mid returns a shorter string that cannot match.
                If Mid(instr1, pos, Search.Length) = Search Then
                    ctr += 1
                End If
            Next pos
            Return ctr
        Catch ex As Exception
            ' Nothing as an Integer is 0, so any exception yields a count of 0.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Compares 2 version strings. Returns True if v2 is newer than v1, False otherwise.
    ''' Accepts N.N.N, N.N.N1, N.N1, N1 and "build" format. 
    ''' </summary>
    ''' <param name="v1"></param>
    ''' <param name="v2"></param>
    ''' <returns></returns>
    Function NewerVersion(ByVal v1 As String, ByVal v2 As String) As Boolean
        ' "Build", "build" and spaces become dots, then parts are appended so at least three
        ' exist: "5" becomes "5.0.0" and "5.1" becomes "5.1.0".
        v1 = v1.Replace("Build", ".").Replace("build", ".").Replace(" ", ".")
        If CountChar(v1, ".") = 0 Then
            v1 &= ".0.0"
        ElseIf CountChar(v1, ".") = 1 Then
            v1 &= ".0"
        End If
        Dim V10() As String = v1.Split(".")
        ' Only the first two characters of each part are kept and a single digit is left-padded,
        ' so "2.10.5" yields "02", "10", "05" and a weight of 21005, while a part "123" is cut to
        ' "12".
        V10(0) = Mid(V10(0), 1, 2).PadLeft(2, "0")
        V10(1) = Mid(V10(1), 1, 2).PadLeft(2, "0")
        V10(2) = Mid(V10(2), 1, 2).PadLeft(2, "0")
        ' Non-numeric parts count as 00, so the CInt calls below do not fail on them.
        If Not IsNumericStr(V10(0)) Then
            V10(0) = "00"
        End If
        If Not IsNumericStr(V10(1)) Then
            V10(1) = "00"
        End If
        If Not IsNumericStr(V10(2)) Then
            V10(2) = "00"
        End If
        ' Weights are 10000, 100 and 1. "1.2.3" gives 10000 + 200 + 3 = 10203 and "1.3" gives 10300,
        ' so v2 = "1.3" counts as newer than v1 = "1.2.3".
        v1 = CStr(10000 * CInt(V10(0)) + 100 * CInt(V10(1)) + 1 * CInt(V10(2)))

        v2 = v2.Replace("Build", ".").Replace("build", ".").Replace(" ", ".")
        If CountChar(v2, ".") = 0 Then
            v2 &= ".0.0"
        ElseIf CountChar(v2, ".") = 1 Then
            v2 &= ".0"
        End If
        Dim V20() As String = v2.Split(".")
        V20(0) = Mid(V20(0), 1, 2).PadLeft(2, "0")
        V20(1) = Mid(V20(1), 1, 2).PadLeft(2, "0")
        V20(2) = Mid(V20(2), 1, 2).PadLeft(2, "0")
        If Not IsNumericStr(V20(0)) Then
            V20(0) = "00"
        End If
        If Not IsNumericStr(V20(1)) Then
            V20(1) = "00"
        End If
        If Not IsNumericStr(V20(2)) Then
            V20(2) = "00"
        End If
        v2 = CStr(10000 * CInt(V20(0)) + 100 * CInt(V20(1)) + 1 * CInt(V20(2)))
        ' Only a strictly greater v2 returns True; equal versions give False.
        If CInt(v2) > CInt(v1) Then
            Return True
        Else
            Return False
        End If
    End Function

    Function Is64bit() As String
        ' IntPtr is 8 bytes in a 64-bit process, so this reports the bitness of the process, not
        ' of the OS.
        Return IIf(Marshal.SizeOf(GetType(System.IntPtr)) = 8, "64 Bit", "32 Bit")
    End Function

    ''' <summary>
    ''' Returns hh:mm:ss based on military time
    ''' </summary>
    ''' <returns></returns>
    Function GetCurrentTime(NowDateTime As DateTime) As String
        Return Format(NowDateTime, GetTimeFormat())
    End Function

    Function GetCurrentDateTimeInvariantCulture(Spaces As Integer, NowDateTime As DateTime) As String
        ' The date part uses a fixed month/day/two-digit-year pattern. Spaces sets the number of
        ' blanks before the time, which follows MilitaryTime through GetTimeFormat.
        Return Format(NowDateTime, "MM/dd/yy") & Space(Spaces) & Format(NowDateTime, GetTimeFormat())
    End Function

    Function GetCurrentDateTimeInvariantCulture(Spaces As Integer) As String
        ' The clock is read once into Now, so the date and time come from the same instant.
        Dim Now As DateTime = Microsoft.VisualBasic.Now()
        Return Format(Now, "MM/dd/yy") & Space(Spaces) & Format(Now, GetTimeFormat())
    End Function

    Function GetCurrentDateTimeVariantCulture(Spaces As Integer, NowDateTime As DateTime) As String
        ' Same layout as the invariant version, but the date pattern comes from
        ' VariantCultureMonthDayYearFormat.
        Return Format(NowDateTime, VariantCultureMonthDayYearFormat) & Space(Spaces) & Format(NowDateTime, GetTimeFormat())
    End Function

    Function GetCurrentDateTimeVariantCulture(Spaces As Integer) As String
        Dim Now As DateTime = Microsoft.VisualBasic.Now()
        Return Format(Now, VariantCultureMonthDayYearFormat) & Space(Spaces) & Format(Now, GetTimeFormat())
    End Function

    Function GetTimeFormat() As String
        ' MilitaryTime picks 24-hour "HH:mm:ss" or 12-hour "h:mm:ss tt", so 13:05:09 shows as
        ' 13:05:09 or as 1:05:09 PM.
        Return IIf(MilitaryTime, "HH:mm:ss", "h:mm:ss tt").ToString
    End Function

    Function GetWindowTitle(ByVal hWnd As IntPtr) As String
        ' A space-filled string of the title's length serves as the buffer. The size passed is one
        ' larger to leave room for the terminating null, and Trim strips any unused padding.
        Dim titleStrBuilder As String = Space(GetWindowTextLength(hWnd))
        GetWindowText(hWnd, titleStrBuilder, titleStrBuilder.Length + 1)
        Return titleStrBuilder.Trim()
    End Function

    Function TextBoxNumbersOnly(ByVal e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        ' True means the key is neither a digit nor backspace (code 8), that is, the key should be
        ' rejected, which suits assigning the result to e.Handled.
        If Not Char.IsDigit(e.KeyChar) AndAlso Asc(e.KeyChar) <> 8 Then
            Return True
        Else
            Return False
        End If
    End Function

    Function FormatDuration(StartTime As System.DateTime) As String
        Dim Now As DateTime = Microsoft.VisualBasic.Now()
        Dim TimeSpanX As TimeSpan = Now.Subtract(StartTime)
        Dim TotalElapsedTime As String
        ' Days appear only when nonzero: 1 day 2 h 3 min 4 s gives "1:02:03:04", and 2 h 3 min 4 s
        ' gives "02:03:04".
        If TimeSpanX.Days = 0 Then
            TotalElapsedTime = CStr(TimeSpanX.Hours).PadLeft(2, "0") & ":" &
            CStr(TimeSpanX.Minutes).PadLeft(2, "0") & ":" &
            CStr(TimeSpanX.Seconds).PadLeft(2, "0")
        Else
            TotalElapsedTime = TimeSpanX.Days & ":" & CStr(TimeSpanX.Hours).PadLeft(2, "0") & ":" &
            CStr(TimeSpanX.Minutes).PadLeft(2, "0") & ":" &
            CStr(TimeSpanX.Seconds).PadLeft(2, "0")
        End If
        Return TotalElapsedTime
    End Function

    Function CombineBytes(ByVal a() As Byte, ByVal b() As Byte) As Byte()
        ' c has room for both arrays: a is copied to the front and b right after it, so 2 and 3
        ' bytes give 5.
        Dim c(a.Length + b.Length - 1) As Byte
        Buffer.BlockCopy(a, 0, c, 0, a.Length)
        Buffer.BlockCopy(b, 0, c, a.Length, b.Length)
        Return c
    End Function

    Function ArraysEqual(First() As Byte, Second() As Byte) As Boolean
        ' The same reference, including both being Nothing, counts as equal. One Nothing, or
        ' differing lengths, does not.
        If First Is Second Then
            Return True
        ElseIf First Is Nothing OrElse Second Is Nothing Then
            Return False
        ElseIf First.Length <> Second.Length Then
            Return False
        Else
            Dim F As Integer
            For F = 0 To First.Length - 1
                If First(F) <> Second(F) Then Return False
            Next F
            Return True
        End If
    End Function

    Public Function IsPowerOfTwo(ByVal n As Integer) As Boolean
        ' n And (n - 1) clears the lowest set bit, so it is 0 only for powers of two, and n > 1
        ' excludes 0 and 1. 8 And 7 = 0 gives True; 6 And 5 = 4 gives False.
        Return (n > 1) AndAlso (n And (n - 1)) = 0
    End Function

    Public Function Log2(ByVal n As Integer) As Integer
        Dim result As Integer = 0
        ' This counts right shifts until n reaches 0, which is the number of bits needed to hold
        ' n: 8 gives 4, 7 gives 3, and 0 or a negative n gives 0.
        While (n > 0)
            result += 1
            n >>= 1
        End While
        Return result
    End Function

    Function IsValidEmailFormat(ByVal s As String) As Boolean
        Try
            ' MailAddress throws for text it cannot parse, and any exception returns False.
            Dim m As New System.Net.Mail.MailAddress(s)
        Catch
            Return False
        End Try
        Return True
    End Function

    Sub SendEmail(ByVal PostData As String)
        ' PostData is posted as ASCII form data, with a 20-second timeout, redirects refused and
        ' no keep-alive.
        Dim objRequest As HttpWebRequest = CType(HttpWebRequest.Create(ProScan.Helper.a10), HttpWebRequest)
        Dim ByteArray() As Byte = System.Text.Encoding.ASCII.GetBytes(PostData)
        Dim HttpWResp As System.Net.HttpWebResponse = Nothing
        Dim objstreamOut As IO.Stream = Nothing
        Dim objstreamIn As IO.StreamReader = Nothing
        objRequest.Method = "POST"
        objRequest.KeepAlive = False
        objRequest.AllowAutoRedirect = False
        objRequest.ContentType = "application/x-www-form-urlencoded"
        ' ContentLength uses the character count, which equals the byte count because ASCII gives
        ' one byte per character.
        objRequest.ContentLength = PostData.Length
        objRequest.Timeout = 20000
        Try
            objstreamOut = objRequest.GetRequestStream()
            ' DoEvents lets the form process pending messages between opening the request stream
            ' and writing to it.
            Application.DoEvents()
            objstreamOut.Write(ByteArray, 0, ByteArray.Length)
            HttpWResp = CType(objRequest.GetResponse(), HttpWebResponse)
            objstreamIn = New IO.StreamReader(HttpWResp.GetResponseStream)
            ' The reply is read but not used. Only a WebException is caught and shown to the user;
            ' other exceptions reach the caller.
            Dim result = objstreamIn.ReadToEnd.Trim
        Catch ex As WebException
            MessageBoxEx.Show(fMain, ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The streams and the response are closed in Finally, so they are released on failure
            ' as well as on success.
            If objstreamIn IsNot Nothing Then
                objstreamIn.Close()
                objstreamIn.Dispose()
            End If
            If objstreamOut IsNot Nothing Then
                objstreamOut.Close()
            End If
            If HttpWResp IsNot Nothing Then
                HttpWResp.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Return unique system identifier using cpu name + video card name
    ''' </summary>
    ''' <returns></returns>
    Function GetHardwareSigniture() As String
        Dim hwi As String = String.Empty
        Dim mo As Management.ManagementObject
        Dim moc As Management.ManagementObjectCollection
        Dim mos As Management.ManagementObjectSearcher
        Dim strQry As String
        Try
            strQry = "SELECT * FROM Win32_Processor"
            mos = New Management.ManagementObjectSearcher(strQry)
            moc = mos.Get
            ' Only the first processor that has a Name is used, and the second query likewise
            ' takes the first named video controller.
            For Each mo In moc
                If mo.Item("Name") IsNot Nothing Then
                    hwi &= "CPU_NAME=" & mo.Item("Name").ToString.Trim & ","
                    Exit For 'should only have a single cpu installed
                End If
            Next
        Catch ex As Exception
            ' If a query fails, its key is still written with a placeholder value, so the
            ' signature keeps both fields.
            hwi &= "CPU_NAME="","
        End Try
        Try
            strQry = "SELECT * FROM Win32_VideoController"
            mos = New Management.ManagementObjectSearcher(strQry)
            moc = mos.Get
            For Each mo In moc
                If mo.Item("Name") IsNot Nothing Then
                    hwi &= "VIDEO_NAME=" & mo.Item("Name").ToString.Trim & ","
                    Exit For 'should only have a single graphics card installed
                End If
            Next
        Catch ex As Exception
            hwi &= "VIDEO_NAME="","
        End Try
        If hwi.EndsWith(Chr(13)) Then
            hwi = Mid(hwi, 1, hwi.Length - 1)
        End If
        ' The trailing comma is trimmed and all spaces are removed, giving the form
        ' CPU_NAME=...,VIDEO_NAME=...
        If hwi.EndsWith(",") Then
            hwi = Mid(hwi, 1, hwi.Length - 1)
        End If
        Return hwi.Replace(" ", String.Empty)
    End Function

    Sub SetFormIcon(ByVal form As System.Windows.Forms.Form)
        form.Icon = IconNonActivity
    End Sub

    ''' <summary>
    ''' Creates an image based upon selected colors
    ''' </summary>
    ''' <param name="SolidColor"></param>
    ''' <returns></returns>
    Function CreateBitmapDisplayColors(ByVal SolidColor As Boolean) As Bitmap
        Const ImageWidth As Integer = 16
        Const ImageHeight As Integer = 16
        ' A new Bitmap starts fully transparent, so only the drawn band shows. With SolidColor
        ' False, the image stays empty.
        Dim bmpIcon As New Bitmap(ImageWidth, ImageHeight)

        ' Create the Graphics object.
        Using gr As Graphics = Graphics.FromImage(bmpIcon)

            If SolidColor Then
                ' The band starts at x 0 with width 15, and at y = 16 \ 5 = 3 with height CInt(16
                ' / 1.5) - 1 = 10. Its colour comes from the name in fMain.ComboBox21.
                gr.FillRectangle(
                    New SolidBrush(Color.FromName(fMain.ComboBox21.Text)),
                    0,
                    ImageHeight \ 5,
                    ImageWidth - 1,
                    CInt(ImageHeight / 1.5) - 1)
            Else

            End If
        End Using

        Return bmpIcon
    End Function

    ''' <summary>
    ''' The program icon in the display colour: the band of CreateBitmapDisplayColors as an icon.
    ''' </summary>
    Function DrawDisplayColorsIcon(ByVal SolidColor As Boolean) As Icon
        ' The bitmap can be disposed here because IconFromBitmap returns a clone that does not
        ' depend on it.
        Using bmpIcon As Bitmap = CreateBitmapDisplayColors(SolidColor)
            Return IconFromBitmap(bmpIcon)
        End Using
    End Function

    ''' <summary>
    ''' An icon of Bmp that owns its own handle: the handle GetHicon makes is destroyed here.
    ''' </summary>
    Function IconFromBitmap(ByVal Bmp As Bitmap) As Icon
        Dim hIcon As IntPtr = Bmp.GetHicon
        Try
            Using TempIcon As Icon = Icon.FromHandle(hIcon)
                ' The clone is taken before Using disposes TempIcon and before Finally destroys
                ' hIcon, so the returned icon outlives both.
                Return CType(TempIcon.Clone, Icon)
            End Using
        Finally
            DestroyIcon(hIcon)
        End Try
    End Function

    ''' <summary>
    ''' State of the program for a bug report: version, system, scanner and both services'
    ''' audio settings. Reads the form's controls, so it runs on the form's thread.
    ''' </summary>
    Function GenerateBugReport() As String
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("Version: " & VersionNumber & BuildRevisionNumber)
        sb.AppendLine("OS: " & GetOSVersion())
        sb.AppendLine("Hardware: " & HardwareSigniture)
        sb.AppendLine("Started: " & TimeStartedProgram.ToString(MonthDayYearFormat & " " & GetTimeFormat()))
        sb.AppendLine("Scanner: " & _RadioType.ToString & " Port: " & fMain.ComboBox12.Text)
        sb.AppendLine("Source Client: " & WaveInIDSC & ", " & ChannelsSC & ", " & SampleRateSC & " Hz, " & mp3BitRateSC & " kbps")
        sb.AppendLine("Web Server: " & WaveInIDWS & ", " & ChannelsWS & ", " & SampleRateWS & " Hz, " & mp3BitRateWS & " kbps")
        sb.AppendLine("Metadata Source: " & MetaDataSource)
        sb.AppendLine("Dark Mode: " & DarkModeMode)
        Return sb.ToString
    End Function

    Function DrawActivityIcon(ByVal Icon1 As Icon, ByVal FullBorder As Boolean) As Icon
        Dim IconBorder As New Bitmap(Icon1.ToBitmap())

        ' Create the Graphics object.
        Using gr As Graphics = Graphics.FromImage(IconBorder)
            Try
                If Not FullBorder Then
                    ' Rectangle (0, 3, 15, 10) outlines the band drawn by
                    ' CreateBitmapDisplayColors. FullBorder instead outlines the whole edge of the
                    ' image.
                    gr.DrawRectangle(
                        New Pen(Color.FromName(fMain.ComboBox22.Text), 1),
                        New Rectangle(0, 3, 15, 10))
                Else
                    gr.DrawRectangle(
                        New Pen(Color.FromName(fMain.ComboBox22.Text), 1),
                        New Rectangle(0, 0, CInt(IconBorder.Width - 1), CInt(IconBorder.Height - 1)))
                End If
            Catch ex As Exception
                ' If drawing throws, the border colour selection is reset to Blue and the icon is
                ' built without a border.
                fMain.ComboBox22.Text = "Blue"
            End Try
        End Using

        ' IconFromBitmap copies the image into an icon with its own handle, so the bitmap can be
        ' disposed right after.
        DrawActivityIcon = IconFromBitmap(IconBorder)
        IconBorder.Dispose()
    End Function

    'reference: https://docs.microsoft.com/en-us/windows/win32/shell/knownfolderid
    Function GetDownloadsPath() As String
        Dim pathPtr As IntPtr
        ' SHGetKnownFolderPath is tried only on major version 6 or later. A return of 0 means
        ' success, and the string it allocates is freed with FreeCoTaskMem after being copied.
        If Environment.OSVersion.Version.Major >= 6 Then
            Dim id As New Guid("374DE290-123F-4565-9164-39C4925E467B")
            If SHGetKnownFolderPath(id, 0, IntPtr.Zero, pathPtr) = 0 Then
                Dim folderPath = Marshal.PtrToStringUni(pathPtr)
                Marshal.FreeCoTaskMem(pathPtr)
                Return folderPath
            End If
        End If
        ' Otherwise, or if that call fails, the path is the parent of My Documents joined with
        ' "Downloads".
        Return Path.Combine(Path.GetDirectoryName(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)), "Downloads")

    End Function

    Function GetFreqTGID() As String
        Dim FreqOrTGID As String = String.Empty
        ' The talk group takes precedence over the frequency. Without activity, or when both are
        ' empty, the result is empty.
        If ScannerData1.Activity Then
            If ScannerData1.TalkGroup <> String.Empty Then
                FreqOrTGID = ScannerData1.TalkGroup
            ElseIf ScannerData1.Frequency <> String.Empty Then
                FreqOrTGID = ScannerData1.Frequency
            End If
        End If
        Return FreqOrTGID
    End Function

    Function GetFormatters(ByVal CustomFormat As String, ByVal Time As DateTime) As String
        ' A default DateTime (Nothing) means the current time is used.
        If Time = Nothing Then
            Time = Now
        End If

        Dim rr As String

        ' Longer tokens are replaced before shorter tokens they begin with: %FT before %F, %TG and
        ' %TT before %T, %SC and %ST before %S, %DD and %DT before %D, %MM before %M, %YY before
        ' %Y. Reversing that order would leave stray letters, such as the "T" of %FT after %F.
        rr = CustomFormat.Replace("%FT", GetFreqTGID()).Replace("%TG", ScannerData1.TalkGroup) _
            .Replace("%L2", ScannerData1.SystemName).Replace("%L1", ScannerData1.ChannelName) _
            .Replace("%SC", InfoSCState).Replace("%ST", _RadioType.ToString) _
            .Replace("%DD", Time.Date.ToString("dd")).Replace("%DT", General.GetCurrentDateTimeVariantCulture(2, Time)).Replace("%TT", General.GetCurrentTime(Time)) _
            .Replace("%MM", Time.Date.ToString("MMM")).Replace("%YY", Time.Date.ToString("yyyy")) _
            .Replace("%AF1", Application.StartupPath).Replace("%AF2", System.IO.Path.GetFileName(Application.StartupPath)) _
            .Replace("%S", ScannerData1.SystemName).Replace("%G", ScannerData1.GroupName) _
            .Replace("%C", ScannerData1.ChannelName).Replace("%F", ScannerData1.Frequency) _
            .Replace("%T", ScannerData1.Tone).Replace("%U", ScannerData1.UID) _
            .Replace("%P", fMain.ComboBox12.Text).Replace("%D", Time.Date.ToString(VariantCultureMonthDayYearFormat)) _
            .Replace("%M", Time.Date.ToString("MM")).Replace("%Y", Time.Date.ToString("yy"))
        'Removed %I=ScannerData1.UserInfo    replaced with  %G=ScannerData1.GroupName   Feb009 v5
        Return rr
    End Function


    Sub TestMeasureInterval()
    End Sub

    Sub TestMeasureIntervalAvg()
    End Sub

    Sub d(ByVal Obj As Object)
    End Sub

    Sub d(ByVal Bytes() As Byte)
    End Sub

#End Region

End Module

End Namespace
