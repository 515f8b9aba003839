Option Compare Text

Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Authentication
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

''' <summary>
''' Helper class for WebServer: one client connection. It reads the request header from the
''' plain or TLS stream, sends the answer, and for a stream listener holds the queue of MP3
''' blocks that WebServer.AudioMP3 fills and this connection's own thread writes out.
''' </summary>
Public Class WebServer_UserConnection : Implements IDisposable

    'TCPClient for this user connection
    Public TCPClient As TcpClient

    'Plain NetworkStream, or SslStream on top of it when the server is secure
    Public ClientStream As Stream

    'Address and port of the client ("ip:port"), fixed when the connection is accepted
    Public RemoteEndPoint As String = String.Empty

    'Key of this connection in the client grid (Instance column)
    Public Instance As String = String.Empty

    'Stream listener: the client asked for ICY metadata (Icy-MetaData: 1)
    Public IcyMetaData As Boolean

    'Stream listener: the last metadata block sent to this client
    Public LastMetaData As Byte()

    'Stream listener: MP3 blocks waiting to be written to this client
    Public AudioQueue As New BlockingCollection(Of Byte())

    ''' <summary>
    ''' User client connection manager constructor
    ''' </summary>
    Public Sub New(ByVal TCPClient1 As TcpClient)
        TCPClient = TCPClient1
        ClientStream = TCPClient.GetStream
        Try
            'an IPv4 client on the dual-mode socket shows as its IPv4 address
            Dim EndPoint As IPEndPoint = CType(TCPClient.Client.RemoteEndPoint, IPEndPoint)
            Dim Address As IPAddress = EndPoint.Address
            If Address.IsIPv4MappedToIPv6 Then Address = Address.MapToIPv4
            RemoteEndPoint = New IPEndPoint(Address, EndPoint.Port).ToString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks at the first octet without taking it: a TLS connection starts with a handshake
    ''' record (22). Returns -1 when the client sends nothing before the receive timeout.
    ''' </summary>
    Public Function PeekFirstByte() As Integer
        Try
            Dim b(0) As Byte
            If TCPClient.Client.Receive(b, 0, 1, SocketFlags.Peek) = 1 Then Return b(0)
        Catch ex As Exception
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Switches the connection to TLS 1.2 with the server's certificate
    ''' </summary>
    Public Sub AuthenticateAsServer(ByVal Certificate As X509Certificate2)
        Dim Ssl As New SslStream(ClientStream, False)
        Ssl.AuthenticateAsServer(Certificate, False, SslProtocols.Tls12, False)
        ClientStream = Ssl
    End Sub

    ''' <summary>
    ''' Reads octets until the blank line that ends the request header (at most 16 KB). Returns
    ''' the octets read, or Nothing when the client closed or sent nothing in time.
    ''' </summary>
    Public Function ReceiveRequest() As Byte()
        Dim Request As New MemoryStream
        Dim ReadBuffer(4095) As Byte
        Try
            Do
                Dim k As Integer = ClientStream.Read(ReadBuffer, 0, ReadBuffer.Length)
                If k <= 0 Then Exit Do
                Request.Write(ReadBuffer, 0, k)
                If Encoding.ASCII.GetString(Request.ToArray).Contains(vbCrLf & vbCrLf) Then Exit Do
            Loop While Request.Length < 16384
        Catch ex As Exception
        End Try
        If Request.Length = 0 Then Return Nothing
        Return Request.ToArray
    End Function

    ''' <summary>
    ''' Send string data to client
    ''' </summary>
    Public Function SendData(ByVal Data As String) As Boolean
        Return SendData(Encoding.UTF8.GetBytes(Data))
    End Function

    ''' <summary>
    ''' Send byte data to client. Returns False when the write fails (the client has gone).
    ''' </summary>
    Public Function SendData(ByVal Data() As Byte) As Boolean
        If ClientStream Is Nothing Then Return False
        Try
            ClientStream.Write(Data, 0, Data.Length)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    'Dispose code
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            Me.disposedValue = True
            On Error Resume Next
            ' Completing the queue wakes a listener thread waiting for the next block.
            AudioQueue.CompleteAdding()
            If ClientStream IsNot Nothing Then
                ClientStream.Close()
                ClientStream = Nothing
            End If
            If Not TCPClient Is Nothing Then
                TCPClient.Close()
                TCPClient = Nothing
            End If
        End If
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
