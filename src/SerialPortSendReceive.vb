Option Compare Text
Imports System.IO.Ports
Imports System.Threading

''' <summary>
''' Sends a command to the scanner on SerialPort1 and blocks, pumping Windows messages, until the
''' reply for the current model is complete. SerialPortSendReceivePoll picks its completion test
''' from _RadioType and gives up after about two seconds. SerialPortSendReceiveDLUL picks its
''' framing from ScannerClass and allows five seconds or five minutes. Both drop stale input before
''' writing, and both return an empty string on close, disconnect, cancel or exception. ClearComPort
''' flushes the port buffers between exchanges.
''' </summary>
Module SerialPortSendReceive

    ''' <summary>
    ''' Returns all text read since the write. It returns an empty string if the program is loading
    ''' or closing, if the port is gone, or if no complete reply arrives within 2000 ms; a partial
    ''' reply is discarded.
    ''' </summary>
    Public Function SerialPortSendReceivePoll(ByVal SendData As String) As String
        ' One exchange at a time: a raw command from SendToScannerOneTime waits for the poll.
        SyncLock PollLock
            Return SerialPortSendReceivePoll1(SendData)
        End SyncLock
    End Function

    Private ReadOnly PollLock As New Object

    Private Function SerialPortSendReceivePoll1(ByVal SendData As String) As String
        If ProgramFinishedLoading = False Then Return String.Empty
        If ProgramClosing = True Then Return String.Empty
        If SerialPort1 Is Nothing Then Return String.Empty
        If SerialPort1.IsOpen = False Then Return String.Empty
        Dim Buffer As String = String.Empty
        Dim sw As New Stopwatch
        Application.DoEvents()
        Try
            ' Discards earlier traffic so the tests below see only this reply.
            SerialPort1.ReadExisting()
            SerialPort1.Write(SendData)
            sw.Reset()
            sw.Start()
            Do
                If ProgramClosing = True Then Return String.Empty
                If SerialPort1 Is Nothing Then Return String.Empty
                If SerialPort1.IsOpen = False Then Return String.Empty
                Thread.Sleep(100)
                Application.DoEvents()
                Buffer = Buffer & SerialPort1.ReadExisting()
                If Buffer <> String.Empty Then
                    Select Case _RadioType
                        Case RadioType.BC780XLT
                            ' InStr is 1-based and Substring is 0-based, so the check looks 41
                            ' characters past the L. Example: a tag at index 10 gives pos 11, the
                            ' ] must sit at index 51, and the reply is cut to 52 characters plus a
                            ' CR.
                            Dim pos As Integer = InStr(Buffer, "LINE2 [", CompareMethod.Text)
                            If pos > 0 Then
                                If pos + 40 < Buffer.Length Then
                                    If Buffer.Substring(pos + 40, 1) = "]" Then
                                        Buffer = Buffer.Substring(0, pos + 41) & Chr(13)
                                        Exit Do
                                    End If
                                End If
                            End If
                        Case RadioType.BC250D, RadioType.BC296D, RadioType.BC785D, _
                        RadioType.BC796D
                            ' The reply is done at eight opening brackets, eight closing brackets
                            ' and a final CR. A reply with more than eight never matches, so it
                            ' runs to the timeout.
                            If CountChar(Buffer, "[") = 8 Then
                                If CountChar(Buffer, "]") = 8 Then
                                    If Buffer.EndsWith(Chr(13)) Then Exit Do
                                End If
                            End If
                        Case RadioType.BC125AT, RadioType.BC346XT, RadioType.BC346XTC, _
                        RadioType.BCT15, RadioType.BCT15X, _
                        RadioType.BCD160DN, RadioType.BCD260DN, RadioType.BCD325P2, _
                        RadioType.BCD396T, RadioType.BCD396XT, _
                        RadioType.BCD996P2, RadioType.BCD996T, RadioType.BCD996XT, RadioType.BR330T, _
                        RadioType.UBC125XLT, RadioType.UBC126AT, _
                        RadioType.UBCD160DN, RadioType.UBCD260DN
                            ' The reply is done once both the STS and GLG replies are present, in
                            ' any order, and the text ends in a CR.
                            If Buffer.Contains("STS,") Then
                                If Buffer.Contains("GLG,") Then
                                    If Buffer.EndsWith(Chr(13)) Then Exit Do
                                End If
                            End If

                        Case RadioType.BCD436HP, RadioType.BCD536HP, _
                        RadioType.SDS100, RadioType.SDS100E, RadioType.SDS150, _
                        RadioType.SDS200, RadioType.SDS200E, RadioType.UBCD3600XLT, _
                        RadioType.UBCD436PT, RadioType.UBCD536PT, _
                        RadioType.USDS100
                            ' XMLPresentSerialPort is shared state that this function only sets to
                            ' True. Once it is True, polls for these models also wait for a GSI
                            ' answer.
                            If XMLPresentSerialPort = False Then
                                If (Buffer.Contains("GSI,<XML>,") AndAlso Buffer.Contains("</ScannerInfo>")) OrElse Buffer.Contains("GSI,OK") Then
                                    XMLPresentSerialPort = True
                                End If
                            End If
                            If XMLPresentSerialPort Then
                                If Buffer.Contains("STS,") Then
                                    If Buffer.Contains("GLG,") Then
                                        If (Buffer.Contains("GSI,<XML>,") AndAlso Buffer.Contains("</ScannerInfo>")) OrElse Buffer.Contains("GSI,OK") Then
                                            If Buffer.EndsWith(Chr(13)) Then Exit Do
                                        End If
                                    End If
                                End If
                            Else
                                If Buffer.Contains("STS,") Then
                                    If Buffer.Contains("GLG,") Then
                                        If Buffer.EndsWith(Chr(13)) Then Exit Do
                                    End If
                                End If
                            End If

                        Case RadioType.BC898T, RadioType.BCT8, _
                        RadioType.HomePatrol1, RadioType.HomePatrol2, _
                          RadioType.PSR310, RadioType.PSR410, _
                        RadioType.PSR500, RadioType.PSR600, RadioType.PSR800, _
                        RadioType.WS1040, RadioType.WS1065, RadioType.WS1080, _
                        RadioType.PRO18, RadioType.PRO106, RadioType.PRO107, RadioType.PRO197, _
                        RadioType.PRO651, RadioType.PRO652, RadioType.PRO668, _
                        RadioType.PRO2052
                            ' These models return the first non-empty read without any completion
                            ' test.
                            Exit Do
                        ' Other models never complete, so a non-empty reply still ends in an empty
                        ' result after 2000 ms.
                        Case Else
                    End Select
                End If
                If sw.ElapsedMilliseconds > 2000 Then Return String.Empty
            Loop
        Catch ex As Exception
            Return String.Empty
        End Try
        Return Buffer

    End Function

    ''' <summary>
    ''' Returns the reply with its terminator removed. It returns the text TIMEOUT after 5000 ms, or
    ''' after 300000 ms with ExtendedTimeoutFlag, and an empty string on cancel, close or error.
    ''' </summary>
    Public Function SerialPortSendReceiveDLUL(ByVal SendData As String, ByVal ExtendedTimeoutFlag As Boolean) As String
        If ProgramClosing = True Then Return String.Empty
        If SerialPort1 Is Nothing Then Return String.Empty
        If SerialPort1.IsOpen = False Then Return String.Empty
        Dim Buffer As String = String.Empty
        Dim sw As New Stopwatch
        sw.Start()
        Try
            SerialPort1.ReadExisting()
            Select Case ScannerClass
                Case 1
                    SerialPort1.Write(SendData & ControlChars.Cr & ControlChars.Cr)
                Case 2, 5
                    SerialPort1.Write(SendData)

                Case 3, 4
                    ' RMT and AUF commands become tab separated fields with a trailing tab and a
                    ' decimal checksum of all character codes. Example: RMT,X becomes RMT tab X
                    ' tab, whose codes 82+77+84+9+88+9 sum to 349, so RMT tab X tab 349 CR is
                    ' sent.
                    If SendData.StartsWith("RMT,") OrElse SendData.StartsWith("AUF,") Then
                        If SendData.EndsWith(ControlChars.Cr) Then SendData = SendData.Remove(SendData.Length - 1, 1)
                        If SendData.EndsWith(ControlChars.Tab) = False Then SendData &= ControlChars.Tab
                        SendData = SendData.Replace(",", ControlChars.Tab)
                        Dim checksum As Integer
                        For k = 0 To SendData.Length - 1
                            checksum += Asc(SendData.Chars(k))
                        Next
                        SendData &= CStr(checksum) & ControlChars.Cr
                    End If
                    SerialPort1.Write(SendData)

            End Select
            Thread.Sleep(20)
            Do
                If ProgramClosing = True Then Return String.Empty
                If SerialPort1 Is Nothing Then Return String.Empty
                If SerialPort1.IsOpen = False Then Return String.Empty
                ' DoEvents lets the form set DLULCancelFlag, which is checked every 10 ms, to
                ' abort a long transfer.
                If DLULCancelFlag = True Then Return String.Empty
                Thread.Sleep(10)
                Application.DoEvents()
                Buffer = Buffer & SerialPort1.ReadExisting()
                Select Case ScannerClass
                    Case 1
                        ' Class 1 replies end in the 8 character ERR CR ERR CR tail. That tail is
                        ' stripped, along with one CR before it if present.
                        If Buffer.Length > 7 Then
                            If Buffer.EndsWith("ERR" & ControlChars.Cr & "ERR" & ControlChars.Cr) Then
                                Buffer = Buffer.Remove(Buffer.Length - 8, 8)
                                If Buffer.EndsWith(ControlChars.Cr) Then Buffer = Buffer.Remove(Buffer.Length - 1)
                                Exit Do
                            End If
                        End If
                    Case 2, 3, 4, 5
                        ' Other classes finish at a CR once more than 3 characters have arrived,
                        ' and that CR is stripped.
                        If Buffer.Length > 3 Then
                            If Buffer.EndsWith(Chr(13)) = True Then
                                Buffer = Buffer.Remove(Buffer.Length - 1)
                                Exit Do
                            End If
                        End If
                End Select
                If sw.ElapsedMilliseconds > CInt(IIf(ExtendedTimeoutFlag = True, 300000, 5000)) Then
                    Return "TIMEOUT"
                End If
            Loop
        Catch ex As Exception
            Return String.Empty
        End Try
        Return Buffer
    End Function

    ''' <summary>
    ''' The raw-command tool of the Test &amp; Extras tab: sends Command as typed (the caller adds the
    ''' CR), waits until the scanner has answered and gone quiet for 200 ms or 2000 ms have passed,
    ''' and shows the answer in Test_TextBox3. Runs between polls, never inside one.
    ''' </summary>
    Public Sub SendToScannerOneTime(ByVal Command As String)
        Dim Reply As String = String.Empty
        If SerialPort1 Is Nothing OrElse SerialPort1.IsOpen = False Then
            fMain.Test_TextBox3.Text = "Scanner Port Not Open"
            Exit Sub
        End If
        SyncLock PollLock
            Try
                SerialPort1.ReadExisting()
                SerialPort1.Write(Command)
                Dim sw As Stopwatch = Stopwatch.StartNew
                Dim Quiet As Stopwatch = Stopwatch.StartNew
                Do While sw.ElapsedMilliseconds < 2000
                    Thread.Sleep(20)
                    Application.DoEvents()
                    Dim s As String = SerialPort1.ReadExisting()
                    If s <> String.Empty Then
                        Reply &= s
                        Quiet.Restart()
                    ElseIf Reply <> String.Empty AndAlso Quiet.ElapsedMilliseconds >= 200 Then
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                Reply = ex.Message
            End Try
        End SyncLock
        If Reply = String.Empty Then Reply = "No Answer"
        fMain.Test_TextBox3.Text = CleanASCII_2(Reply.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf))
    End Sub

    Public Sub ClearComPort()
        If ProgramClosing = True Then Exit Sub
        If SerialPort1 Is Nothing Then Exit Sub
        If SerialPort1.IsOpen = False Then Exit Sub
        ' The static flag keeps a second call from starting while a flush is already running.
        Static flag As Boolean
        If flag = True Then Exit Sub
        flag = True
        Try
        ' Six passes 25 ms apart catch bytes the scanner is still sending.
        For j = 0 To 5
            If ProgramClosing = True Then Exit For
            If SerialPort1 Is Nothing Then Exit For
            If SerialPort1.IsOpen = False Then Exit For
            Thread.Sleep(25)
            SerialPort1.DiscardOutBuffer()
            SerialPort1.DiscardInBuffer()
            Dim buffer As String = SerialPort1.ReadExisting
        Next
        Finally
            flag = False
        End Try
    End Sub

    Sub KEYtxPoll(ByVal Key As String)
    End Sub

    Private Sub OrginizeBandScopeData(ByRef buffer As String)
    End Sub

    Private Sub OrginizeCChData(ByRef buffer As String)
    End Sub

End Module
