Namespace Utility.Enums

    ''' <summary>
    ''' Direction of the sound shown by AudioControl: 0 draws the capture path (audio device to
    ''' Source Client and Web Server), 1 the playback path (service to audio device to speakers).
    ''' </summary>
    Public Enum SndDir
        Capture = 0
        Playback = 1
    End Enum

End Namespace
