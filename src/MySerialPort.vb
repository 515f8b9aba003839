Option Compare Text

Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' The scanner port. A PortName of "COMn" opens that serial port; the PortName "URL" talks to a
''' network scanner over UDP instead: commands go to the first URLDataList address at
''' URLDataUDPScannerPort, replies are buffered for ReadExisting, and the URLData* globals that the
''' URL Comm Port Setup window shows are kept up to date. ReadExisting returns an empty string
''' when nothing is buffered, in both modes.
''' </summary>
Public Class MySerialPort
    Implements IDisposable

    ''' <summary>The UDP port Uniden network scanners take their commands on.</summary>
    Public Const DefaultScannerUDPPort As Integer = 50536

    ''' <summary>With no reply for this long, the UDP link counts as not connected.</summary>
    Private Const UDPReplyTimeoutMs As Integer = 5000

    Private ReadOnly _SerialPort As New SerialPort
    Private _URLMode As Boolean
    Private _Udp As UdpClient
    Private _UdpThread As Threading.Thread
    Private _UdpOpen As Boolean
    Private ReadOnly _RXBuffer As New StringBuilder
    Private ReadOnly _Lock As New Object
    Private ReadOnly _LastRX As New Stopwatch
    Private _Encoding As Encoding = Encoding.ASCII

#Region " Settings "

    ''' <summary>"COMn" for a serial port, or "URL" for the network scanner.</summary>
    Public Property PortName As String
        Get
            If _URLMode Then Return "URL"
            Return _SerialPort.PortName
        End Get
        Set(value As String)
            If value = "URL" Then
                _URLMode = True
            Else
                _URLMode = False
                _SerialPort.PortName = value
            End If
        End Set
    End Property

    Public Property BaudRate As Integer
        Get
            Return _SerialPort.BaudRate
        End Get
        Set(value As Integer)
            _SerialPort.BaudRate = value
        End Set
    End Property

    Public Property ReadTimeout As Integer
        Get
            Return _SerialPort.ReadTimeout
        End Get
        Set(value As Integer)
            _SerialPort.ReadTimeout = value
        End Set
    End Property

    Public Property WriteTimeout As Integer
        Get
            Return _SerialPort.WriteTimeout
        End Get
        Set(value As Integer)
            _SerialPort.WriteTimeout = value
        End Set
    End Property

    ''' <summary>Used for the serial line and for the UDP datagrams alike.</summary>
    Public Property Encoding As Encoding
        Get
            Return _Encoding
        End Get
        Set(value As Encoding)
            _Encoding = value
            _SerialPort.Encoding = value
        End Set
    End Property

    Public Property RtsEnable As Boolean
        Get
            Return _SerialPort.RtsEnable
        End Get
        Set(value As Boolean)
            _SerialPort.RtsEnable = value
        End Set
    End Property

    Public Property DtrEnable As Boolean
        Get
            Return _SerialPort.DtrEnable
        End Get
        Set(value As Boolean)
            _SerialPort.DtrEnable = value
        End Set
    End Property

#End Region

#Region " Open / Close "

    ''' <summary>
    ''' The scanner's UDP port: RF_SCANNER_UDP_PORT when set (this machine's stand-in), else
    ''' Uniden's.
    ''' </summary>
    Public Shared Function ScannerUDPPort() As Integer
        Dim EnvPort As String = Environment.GetEnvironmentVariable("RF_SCANNER_UDP_PORT")
        If EnvPort IsNot Nothing AndAlso IsNumericStr(EnvPort) Then Return CInt(EnvPort)
        Return DefaultScannerUDPPort
    End Function

    ''' <summary>
    ''' Opens the serial port, or in URL mode binds a local UDP port, aims it at the scanner and
    ''' starts the receive thread. Throws like SerialPort.Open when it cannot, so the caller's
    ''' message names the port or the UDP address.
    ''' </summary>
    Public Sub Open()
        If Not _URLMode Then
            _SerialPort.Open()
            Exit Sub
        End If

        If _UdpOpen Then Throw New InvalidOperationException("The port is already open.")

        Dim ScannerPort As Integer = ScannerUDPPort()
        URLDataUDPScannerPort = ScannerPort.ToString

        If URLDataList.Count = 0 OrElse URLDataList(0).Trim = String.Empty Then
            Throw New InvalidOperationException("No scanner address.")
        End If

        Dim Address As IPAddress = Nothing
        If Not IPAddress.TryParse(URLDataList(0).Trim, Address) Then
            Address = Array.Find(Dns.GetHostAddresses(URLDataList(0).Trim), Function(a As IPAddress) a.AddressFamily = AddressFamily.InterNetwork)
            If Address Is Nothing Then Throw New InvalidOperationException("Unknown scanner address.")
        End If

        _Udp = New UdpClient(New IPEndPoint(IPAddress.Any, 0))
        _Udp.Connect(Address, ScannerPort)
        URLDataUDPComputerPort = CType(_Udp.Client.LocalEndPoint, IPEndPoint).Port.ToString
        URLDataUDPConnected = False
        URLDataBytesTX = 0
        URLDataBytesRX = 0
        URLDataStartTime = Nothing
        SyncLock _Lock
            _RXBuffer.Clear()
        End SyncLock
        _LastRX.Reset()
        _UdpOpen = True

        _UdpThread = New Threading.Thread(AddressOf UdpReceiveProc)
        _UdpThread.IsBackground = True
        _UdpThread.Name = "Scanner UDP"
        _UdpThread.Start()
    End Sub

    ''' <summary>Closes whichever link is open; closing a closed port does nothing.</summary>
    Public Sub Close()
        If _UdpOpen OrElse _Udp IsNot Nothing Then
            _UdpOpen = False
            Try
                _Udp.Close()
            Catch ex As Exception
            End Try
            _Udp = Nothing
            URLDataUDPConnected = False
        End If
        If _SerialPort.IsOpen Then
            Try
                _SerialPort.Close()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public ReadOnly Property IsOpen As Boolean
        Get
            If _URLMode Then Return _UdpOpen
            Return _SerialPort.IsOpen
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        _SerialPort.Dispose()
    End Sub

#End Region

#Region " Read / Write "

    ''' <summary>
    ''' Returns everything received since the last call, or an empty string when nothing is
    ''' waiting (Mono's SerialPort would wait ReadTimeout and throw there).
    ''' </summary>
    Public Function ReadExisting() As String
        If _URLMode Then
            SyncLock _Lock
                Dim s As String = _RXBuffer.ToString
                _RXBuffer.Clear()
                Return s
            End SyncLock
        End If
        If _SerialPort.BytesToRead = 0 Then Return String.Empty
        Return _SerialPort.ReadExisting()
    End Function

    ''' <summary>Sends the text as it is; in URL mode as one datagram.</summary>
    Public Sub Write(ByVal text As String)
        If Not _URLMode Then
            _SerialPort.Write(text)
            Exit Sub
        End If

        If Not _UdpOpen Then Throw New InvalidOperationException("The port is closed.")
        Dim Bytes As Byte() = _Encoding.GetBytes(text)
        _Udp.Send(Bytes, Bytes.Length)
        URLDataBytesTX += CULng(Bytes.Length)

        ' A scanner that has stopped answering is shown as not connected.
        If URLDataUDPConnected AndAlso _LastRX.ElapsedMilliseconds > UDPReplyTimeoutMs Then
            URLDataUDPConnected = False
        End If
    End Sub

    Public Sub DiscardInBuffer()
        If _URLMode Then
            SyncLock _Lock
                _RXBuffer.Clear()
            End SyncLock
        Else
            _SerialPort.DiscardInBuffer()
        End If
    End Sub

    Public Sub DiscardOutBuffer()
        If Not _URLMode Then _SerialPort.DiscardOutBuffer()
    End Sub

    ''' <summary>
    ''' Buffers every datagram from the scanner. The first reply (and the first after a silence)
    ''' marks the link connected and starts its time.
    ''' </summary>
    Private Sub UdpReceiveProc()
        Dim Udp As UdpClient = _Udp
        Dim Remote As New IPEndPoint(IPAddress.Any, 0)
        Do While _UdpOpen
            Try
                Dim Bytes As Byte() = Udp.Receive(Remote)
                SyncLock _Lock
                    _RXBuffer.Append(_Encoding.GetString(Bytes))
                End SyncLock
                URLDataBytesRX += CULng(Bytes.Length)
                If Not URLDataUDPConnected Then
                    URLDataStartTime = Now
                    URLDataUDPConnected = True
                End If
                _LastRX.Restart()
            Catch ex As SocketException
                ' ICMP port unreachable (nothing listening at the scanner's address) also ends up
                ' here; the link stays open and not connected until a reply comes.
                If Not _UdpOpen Then Exit Do
                URLDataUDPConnected = False
            Catch ex As Exception
                Exit Do
            End Try
        Loop
    End Sub

#End Region

End Class
