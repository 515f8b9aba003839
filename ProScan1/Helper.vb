Namespace ProScan

    ''' <summary>Holds a hidden address; it is not decoded, so it is empty.</summary>
    Public Class Helper
        Public Shared ReadOnly a10 As String = String.Empty
    End Class

End Namespace
