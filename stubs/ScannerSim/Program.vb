Option Compare Binary

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' A stand-in for a radio scanner, for running and testing the program without one.
'''
'''   ScannerSim --model BCD996XT --channels channels.txt [--hold 4] [--gap 1] [--serial]
'''              [--udp 127.0.0.1:50537] [--rtsp 127.0.0.1:5554] [--wav audio.wav] [--rtp-stop 10]
'''
''' --serial answers on stdin/stdout, the far end of a serial line (socat joins it to a pty).
''' --udp answers the same commands over UDP at that address, as a network scanner does, and the
''' network auto-detect query "SUS,UNIDEN,SCANNER". --rtsp serves the scanner's audio: an RTSP
''' session whose RTP stream is G.711 u-law, 8000 Hz mono, from the WAV file or a 1 kHz tone;
''' --rtp-stop stops the RTP packets that many seconds after the start (a lasting loss of audio). The
''' channel on the display changes every hold + gap seconds; the squelch is open for hold seconds.
''' </summary>
Module Program

    Private Sim As Scanner
    Private Verbose As Boolean
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Function Main(ByVal Args As String()) As Integer
        Dim Opt As New Dictionary(Of String, String)
        For i As Integer = 0 To Args.Length - 1
            Dim a As String = Args(i)
            If a = "--serial" OrElse a = "-v" Then
                Opt(a) = "1"
            ElseIf a.StartsWith("--") AndAlso i + 1 < Args.Length Then
                Opt(a) = Args(i + 1) : i += 1
            Else
                Console.Error.WriteLine("Unknown argument " & a) : Return 2
            End If
        Next
        If Not Opt.ContainsKey("--model") OrElse Not Opt.ContainsKey("--channels") Then
            Console.Error.WriteLine("Usage: ScannerSim --model MODEL --channels FILE [--hold S] [--gap S] [--serial] [--udp ADDR:PORT] [--rtsp ADDR:PORT] [--wav FILE] [--rtp-stop S] [-v]")
            Return 2
        End If
        Verbose = Opt.ContainsKey("-v")
        Dim Hold As Double = If(Opt.ContainsKey("--hold"), Double.Parse(Opt("--hold"), Globalization.CultureInfo.InvariantCulture), 4)
        Dim Gap As Double = If(Opt.ContainsKey("--gap"), Double.Parse(Opt("--gap"), Globalization.CultureInfo.InvariantCulture), 1)
        Sim = New Scanner(Opt("--model"), Scanner.LoadChannels(Opt("--channels")), Hold, Gap)

        If Opt.ContainsKey("--udp") Then
            Dim t As New Thread(Sub() UdpLoop(ParseEndPoint(Opt("--udp"))))
            t.IsBackground = True : t.Start()
        End If
        If Opt.ContainsKey("--rtsp") Then
            Dim Audio As New AudioSource(If(Opt.ContainsKey("--wav"), Opt("--wav"), Nothing))
            Dim StopAfter As Double = If(Opt.ContainsKey("--rtp-stop"), Double.Parse(Opt("--rtp-stop"), Globalization.CultureInfo.InvariantCulture), 0)
            Dim Server As New RtspServer(ParseEndPoint(Opt("--rtsp")), Audio, StopAfter)
            Server.Start()
        End If
        Console.Error.WriteLine("ScannerSim " & Sim.Model & " (" & Sim.Kind.ToString & "), " & Sim.Channels.Count & " channels")

        If Opt.ContainsKey("--serial") Then
            SerialLoop()
        Else
            Thread.Sleep(Timeout.Infinite)
        End If
        Return 0
    End Function

    Private Function ParseEndPoint(ByVal s As String) As IPEndPoint
        Dim i As Integer = s.LastIndexOf(":"c)
        Return New IPEndPoint(IPAddress.Parse(s.Substring(0, i)), Integer.Parse(s.Substring(i + 1)))
    End Function

    Private Sub Log(ByVal Text As String)
        If Verbose Then Console.Error.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & Text.Replace(vbCr, "<CR>").Replace(vbTab, "<TAB>").Replace(Chr(2), "<STX>").Replace(Chr(3), "<ETX>"))
    End Sub

    ''' <summary>
    ''' Splits received text into commands: CR-terminated lines, and the GRE display request, which
    ''' has no CR. Returns the text not yet complete.
    ''' </summary>
    Private Function TakeCommands(ByVal Buffer As String, ByVal Commands As List(Of String)) As String
        Dim Gre As String = Chr(2) & "L" & Chr(3) & "O"
        Do
            Dim g As Integer = Buffer.IndexOf(Gre, StringComparison.Ordinal)
            Dim c As Integer = Buffer.IndexOf(vbCr, StringComparison.Ordinal)
            If g > -1 AndAlso (c = -1 OrElse g < c) Then
                Commands.Add(Gre) : Buffer = Buffer.Substring(g + Gre.Length)
            ElseIf c > -1 Then
                Dim Cmd As String = Buffer.Substring(0, c).Trim(Chr(10), " "c)
                If Cmd <> String.Empty Then Commands.Add(Cmd)
                Buffer = Buffer.Substring(c + 1)
            Else
                Return Buffer
            End If
        Loop
    End Function

#Region " Serial line (stdin/stdout) "

    ''' <summary>The serial line: commands in on stdin, answers out on stdout, all at once per read.</summary>
    Private Sub SerialLoop()
        Dim Input As Stream = Console.OpenStandardInput()
        Dim Output As Stream = Console.OpenStandardOutput()
        Dim Buf(4095) As Byte
        Dim Pending As String = String.Empty
        Do
            Dim n As Integer = Input.Read(Buf, 0, Buf.Length)
            If n <= 0 Then Exit Do
            Pending &= Latin1.GetString(Buf, 0, n)
            Dim Commands As New List(Of String)
            Pending = TakeCommands(Pending, Commands)
            If Commands.Count = 0 Then Continue Do
            Dim Reply As New StringBuilder
            For Each Cmd As String In Commands
                Log("serial < " & Cmd)
                Reply.Append(Sim.Answer(Cmd))
            Next
            Log("serial > " & Reply.ToString)
            Dim Bytes As Byte() = Latin1.GetBytes(Reply.ToString)
            Output.Write(Bytes, 0, Bytes.Length)
            Output.Flush()
        Loop
    End Sub

#End Region

#Region " Network control and auto-detect (UDP) "

    ''' <summary>
    ''' Answers each datagram: the auto-detect query with "SUS,UNIDEN,model,ESN,address", commands
    ''' with one datagram per answer.
    ''' </summary>
    Private Sub UdpLoop(ByVal EndPoint As IPEndPoint)
        Dim Udp As New UdpClient(EndPoint)
        Console.Error.WriteLine("UDP control on " & EndPoint.ToString)
        Dim Remote As New IPEndPoint(IPAddress.Any, 0)
        Do
            Dim Data As Byte()
            Try
                Data = Udp.Receive(Remote)
            Catch ex As SocketException
                Continue Do
            End Try
            Dim Text As String = Latin1.GetString(Data)
            Log("udp < " & Remote.ToString & " " & Text)
            If Text.StartsWith("SUS,UNIDEN,SCANNER") Then
                Send(Udp, "SUS,UNIDEN," & Sim.Model & ",0000" & (EndPoint.Port Mod 100000000).ToString("00000000") & "," & EndPoint.Address.ToString & vbCr, Remote)
                Continue Do
            End If
            Dim Commands As New List(Of String)
            TakeCommands(Text, Commands)
            For Each Cmd As String In Commands
                Send(Udp, Sim.Answer(Cmd), Remote)
            Next
        Loop
    End Sub

    Private Sub Send(ByVal Udp As UdpClient, ByVal Text As String, ByVal Remote As IPEndPoint)
        Log("udp > " & Text)
        Dim Bytes As Byte() = Latin1.GetBytes(Text)
        Udp.Send(Bytes, Bytes.Length, Remote)
    End Sub

#End Region

End Module
