''' <summary>
''' Helpers whose strings the program keeps hidden. No string is decoded here.
''' </summary>
Public Class PSS

    ''' <summary>Hidden support address; nothing is decoded, so there is none to show.</summary>
    Public Shared Function a13() As String
        Return String.Empty
    End Function

    ''' <summary>Gives back its argument unchanged: the hidden address is not decoded.</summary>
    Public Shared Function a17(ByVal Scrambled As String) As String
        Return Scrambled
    End Function

    ''' <summary>Thread entry that posted a start-up record to a hidden address; it posts nowhere.</summary>
    Public Shared Sub StartedServers(ByVal State As Object)
    End Sub

End Class
