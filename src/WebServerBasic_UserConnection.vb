Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' Helper class for WebServerBasic: User client connection manager
''' </summary>
Public Class WebServerBasic_UserConnection : Implements IDisposable
    'TCPClient for this user connection
    Public TCPClient As TcpClient

    'Read buffer for obtaining data from the client
    Private _ReadBuffer() As Byte = {}

    'IsCloseConnection value
    Private _IsCloseConnection As Boolean

    'Events raised by this class
    Public Event ConnectionDataReceived(
         ByVal cUserConnection As WebServerBasic_UserConnection,
         ByVal Bytes() As Byte)

    Public Event ConnectionClose(
         ByVal sender As WebServerBasic_UserConnection)

    ''' <summary>
    ''' User client connection manager constructor
    ''' </summary>
    ''' <param name="TCPClient1"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal TCPClient1 As TcpClient)
        'Update variables
        TCPClient = TCPClient1

        'Setup read buffer for reading client request
        ReDim _ReadBuffer(TCPClient.ReceiveBufferSize - 1)
    End Sub

    ''' <summary>
    ''' Start receiving data from the client
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartReceive(ByVal State As Object)
        ' There is one Read per connection, so a request longer than the buffer, or split across
        ' packets, is seen only in part. A return of 0 means the peer closed, and no event is
        ' raised then. A read failure raises ConnectionClose, whose server handler disposes this
        ' connection.
        Try
            'Read octets of data from the client into the read buffer
            Dim k As Integer = TCPClient.GetStream().Read(_ReadBuffer, 0, _ReadBuffer.Length)

            'If data was read, process the request
            If k > 0 Then

                'Create a new array for holding the more
                'precise data (without empty space)
                Dim RBytes(k - 1) As Byte

                'Copy the data from the read buffer
                Array.Copy(_ReadBuffer, RBytes, k)

                'Raise the data received event, passing the actual received data
                RaiseEvent ConnectionDataReceived(Me, RBytes)
            End If
        Catch ex As Exception
            'Raise the connection closed event
            RaiseEvent ConnectionClose(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Send string data to client
    ''' </summary>
    ''' <param name="Data">string data to send to the client</param>
    ''' <remarks></remarks>
    Public Sub SendData(ByVal Data As String)
        SendData(Encoding.UTF8.GetBytes(Data))
    End Sub
    ''' <summary>
    ''' Send byte data to client
    ''' </summary>
    ''' <param name="Data"></param>
    ''' <remarks></remarks>
    Public Sub SendData(ByVal Data() As Byte)
        ' TCPClient is Nothing after Dispose, so a second send following a failed first one
        ' returns here.
        If TCPClient Is Nothing Then Exit Sub
        Try
            ' A failed write raises ConnectionClose, and the server's handler then disposes this
            ' connection.
            TCPClient.GetStream().Write(Data, 0, Data.Length)
        Catch ex As Exception
            'Connection was probably closed, raise the
            'connection closed event
            RaiseEvent ConnectionClose(Me)
        End Try
    End Sub

    'Dispose code
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Errors from Flush or Close are skipped so that TCPClient is still cleared and the
            ' instance is marked as disposed.
            On Error Resume Next
            If Not TCPClient Is Nothing Then
                ' GetStream throws on an unconnected client, hence the Connected check before it.
                If TCPClient.Connected = True Then
                    If TCPClient.GetStream IsNot Nothing Then
                        TCPClient.GetStream.Flush()
                    End If
                End If
                TCPClient.Close()
                TCPClient = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
