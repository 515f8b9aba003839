' Sends one command string to the radio over the main form's serial port and polls for its reply
' on the calling thread, returning what was collected or an empty string. It sleeps between reads
' and gives up early when the program has not finished loading, is closing, or the port is closed.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.IO.Ports

Module SerialPortSendReceive

    ''' <summary>
    ''' Counts each poll that ended on the stopwatch limit; it is bumped just before the loop exits
    ''' with whatever partial reply had arrived.
    ''' </summary>
    Private br As Integer

    Public Function SerialPortSendReceivePoll(ByVal SendData As String) As String
        Dim DataOut As String
        Dim s As String
        Dim i As Integer

        '***********************************
        'syncronous send and receive
        '***********************************
        If ProgramFinishedLoading = False Then
            Return String.Empty
        End If
        If ProgramClosing = True Then Return String.Empty
        If fMain.SerialPort1.IsOpen = False Then Return String.Empty

        s = String.Empty

        DataOut = String.Empty
        Dim sw As New MyStopWatch

        ' A failed write returns an empty string at once, without any read.
        Try
            fMain.SerialPort1.Write(SendData)
        Catch ex As Exception
            Return String.Empty
        End Try

        Do
            If ProgramClosing = True Then
                Return String.Empty
            End If
            If fMain.SerialPort1.IsOpen = False Then
                Return String.Empty
            End If

            Threading.Thread.Sleep(100)

            ' Read errors are swallowed, so a transient fault only costs another pass until a
            ' delimiter or the time limit ends the loop.
            Try
                s = fMain.SerialPort1.ReadExisting
                DataOut += s
            Catch ex As Exception
            End Try

            If DataOut <> String.Empty Then

                'use delimiters, instead of ETX, 
                'in case of a radio that will not respond to CTRL+C menu exit,
                'and continues to respond indefinately
                Select Case _RadioType
                    Case RadioType.BC780XLT
                        'LINE2 []
                        i = InStr(DataOut, "LINE2 [", CompareMethod.Text)
                        ' InStr is 1-based, so the ']' is checked at 0-based index i+40, 34
                        ' characters after the bracket. For example, a match at i = 1 checks index
                        ' 41, keeps 42 characters and appends a carriage return.
                        If i > 0 AndAlso i + 40 < DataOut.Length Then
                            If DataOut.Substring(i + 40, 1) = "]" Then
                                DataOut = DataOut.Substring(0, i + 41) + vbCr
                                Exit Do
                            End If
                        End If
                    ' These types stop on the first non-empty read, so the reply is whatever
                    ' arrived in that 100 ms slice.
                    Case RadioType.PSR310, RadioType.PSR410, RadioType.PSR500, _
                         RadioType.PRO18, RadioType.PRO106, RadioType.PRO107, _
                         RadioType.PRO197, RadioType.HomePatrol, RadioType.PSR600
                        Exit Do
                    Case Else
                        If DataOut.EndsWith(vbCr) = True Then Exit Do
                End Select

            End If

            'timeout in case of a serial port failure
            If CInt(sw.Peek) > 5000 Then
                br += 1
                Exit Do
            End If

        Loop

        Return DataOut
    End Function

End Module
