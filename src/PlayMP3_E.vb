''' <summary>
''' Plays MP3 bytes and blocks until playback finishes. The bytes are written to a temporary file,
''' decoded by NAudio's AudioFileReader and played through WaveOut. The Finally block stops and
''' disposes the player and deletes the file, even when setup throws.
''' </summary>
Public Class PlayMP3_E
    Public Shared Sub Play(ByVal MP3Bytes() As Byte)
        ' The "N" GUID format is 32 hex digits with no hyphens, so each call gets its own file
        ' name and simultaneous calls do not overwrite each other.
        Dim FileName As String = "temp_" & Guid.NewGuid().ToString("N") & ".mp3"
        IO.File.Delete(FileName)
        IO.File.WriteAllBytes(FileName, MP3Bytes)

        Dim outputDevice As NAudio.Wave.IWavePlayer = Nothing
        Dim audioFile As NAudio.Wave.AudioFileReader = Nothing

        Try
            outputDevice = New NAudio.Wave.WaveOut
            audioFile = New NAudio.Wave.AudioFileReader(FileName)

            outputDevice.Init(audioFile)
            outputDevice.Play()

            While outputDevice.PlaybackState = NAudio.Wave.PlaybackState.Playing
                Application.DoEvents()
            End While
        Finally
            If outputDevice IsNot Nothing Then outputDevice.Stop()
            If audioFile IsNot Nothing Then audioFile.Dispose()
            If outputDevice IsNot Nothing Then outputDevice.Dispose()
            ' This runs after the reader is disposed, so the reader no longer holds the file open
            ' when it is deleted.
            IO.File.Delete(FileName)
        End Try
    End Sub
End Class
