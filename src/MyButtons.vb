''' <summary>
''' Button kinds and looks shared by the custom controls that draw button-like parts, such as the
''' knob of MyTrackBarAudioHortizontal.
''' </summary>
Public Class MyButtons

    ''' <summary>
    ''' How the button part behaves. Standard is a plain push/drag part.
    ''' </summary>
    Public Enum ControlType
        [Standard] = 0
    End Enum

    ''' <summary>
    ''' How the button part is drawn. Glass is a gradient from ButtonColor1 to ButtonColor2 with a
    ''' light sheen over its upper half.
    ''' </summary>
    Public Enum StyleType
        Glass = 0
    End Enum

End Class
