' Plays MP3 bytes through DirectSound and blocks until playback stops. The bytes are written to
' temp.mp3, read back into memory, decoded by Mp3FileReader and passed through WaveChannel32. The
' nested Using blocks dispose the player, channel, reader and stream in reverse order.
Imports System.IO
Imports NAudio.Wave

Public Class PlayMP3_F

    Public Shared Sub Play(ByVal MP3Bytes() As Byte)
        ' This name is fixed and relative to the working directory, so any call replaces the file
        ' left by an earlier call.
        Dim FileName As String = "temp.mp3"
        IO.File.Delete(FileName)
        IO.File.WriteAllBytes(FileName, MP3Bytes)

        Using ms As MemoryStream = New MemoryStream(IO.File.ReadAllBytes(FileName))

            Using rd As Mp3FileReader = New Mp3FileReader(ms)

                ' Volume 0.1 and pan 0.0 (centre) are applied to the decoded stream.
                Using wavStream As WaveChannel32 = New WaveChannel32(rd, 0.1F, 0.0F)
                    Using waveOut As DirectSoundOut = New DirectSoundOut()
                        waveOut.Init(wavStream)
                        waveOut.Play()

                        ' Application.DoEvents keeps window messages flowing while this thread
                        ' polls for playback to end.
                        While waveOut.PlaybackState = PlaybackState.Playing
                            Application.DoEvents()
                        End While
                    End Using
                End Using
            End Using
        End Using
    End Sub
End Class
