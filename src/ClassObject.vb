Option Compare Text

Imports System.Drawing
Imports NAudio.Wave

''' <summary>
''' Writes the clip to disk, reads it back into memory and plays it through DirectSound, blocking
''' the caller until playback stops.
''' </summary>
Public Class PlayMP3_F
    Public Shared Sub Play(ByVal MP3Bytes As Byte())
        ' The relative name puts the file in the current directory, so every call overwrites the
        ' previous clip; File.Delete does not throw when the file is absent.
        Dim TempFile As String = "temp.mp3"
        System.IO.File.Delete(TempFile)
        System.IO.File.WriteAllBytes(TempFile, MP3Bytes)

        ' The nested Using blocks dispose the player, channel, reader and stream in reverse order
        ' once the wait loop ends.
        Using stream As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(TempFile))
            Using reader As New Mp3FileReader(stream)
                ' WaveChannel32 turns the MP3 samples into 32-bit float; the second and third
                ' arguments are the volume and pan it applies to every sample; pan 0 is centred.
                Using channel As New WaveChannel32(reader, 0.1F, 0.0F)
                    Using player As New DirectSoundOut
                        player.Init(channel)
                        player.Play()
                        ' DoEvents keeps the window handling messages during this busy wait, and
                        ' the loop ends when the state leaves Playing.
                        Do While player.PlaybackState = PlaybackState.Playing
                            System.Windows.Forms.Application.DoEvents()
                        Loop
                    End Using
                End Using
            End Using
        End Using
    End Sub
End Class

''' <summary>
''' Same flow as PlayMP3_F, but it uses WaveOut and an AudioFileReader that reads a temp file
''' straight from disk.
''' </summary>
Public Class PlayMP3_E
    Public Shared Sub Play(ByVal MP3Bytes As Byte())
        Dim TempFile As String = "temp_" & Guid.NewGuid().ToString("N") & ".mp3"
        System.IO.File.WriteAllBytes(TempFile, MP3Bytes)

        Dim Player As IWavePlayer = Nothing
        Dim Reader As AudioFileReader = Nothing
        Try
            Player = New NAudio.Wave.WaveOut
            Reader = New AudioFileReader(TempFile)
            Player.Init(Reader)
            Player.Play()
            Do While Player.PlaybackState = PlaybackState.Playing
                System.Windows.Forms.Application.DoEvents()
            Loop
        Finally
            If Player IsNot Nothing Then Player.Stop()
            ' The reader is released before the player, which closes its handle on the temp file.
            If Reader IsNot Nothing Then Reader.Dispose()
            If Player IsNot Nothing Then Player.Dispose()
            System.IO.File.Delete(TempFile)
        End Try
    End Sub
End Class

''' <summary>
''' Holds an icon and four text details of a running program, all set by the constructor.
''' </summary>
Public Class ProgramData
    Private _Icon As Icon
    Public Property Icon() As Icon
        Get
            Return _Icon
        End Get
        Set(ByVal value As Icon)
            If value IsNot _Icon Then
                _Icon = value
            End If
        End Set
    End Property

    Private _ProcessName As String
    Public Property ProcessName() As String
        Get
            Return _ProcessName
        End Get
        Set(ByVal value As String)
            ' Option Compare Text makes this comparison case-insensitive, so setting "ABC" over a
            ' stored "abc" keeps "abc".
            If value <> _ProcessName Then
                _ProcessName = value
            End If
        End Set
    End Property

    Private _WindowTitle As String
    Public Property WindowTitle() As String
        Get
            Return _WindowTitle
        End Get
        Set(ByVal value As String)
            If value <> _WindowTitle Then
                _WindowTitle = value
            End If
        End Set
    End Property

    Private _Filename As String
    Public Property Filename() As String
        Get
            Return _Filename
        End Get
        Set(ByVal value As String)
            If value <> _Filename Then
                _Filename = value
            End If
        End Set
    End Property

    Private _Handle As String
    Public Property Handle() As String
        Get
            Return _Handle
        End Get
        Set(ByVal value As String)
            If value <> _Handle Then
                _Handle = value
            End If
        End Set
    End Property

    Public Sub New(ByVal Icon As Icon, ByVal ProcessName As String, ByVal WindowTitle As String, ByVal Filename As String, ByVal Handle As String)
        _Icon = Icon
        _ProcessName = ProcessName
        _WindowTitle = WindowTitle
        _Filename = Filename
        _Handle = Handle
    End Sub
End Class
