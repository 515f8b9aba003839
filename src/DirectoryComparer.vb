' Sorts DirectoryInfo objects by Name with culture-sensitive String.CompareTo; any other argument
' type makes DirectCast throw.
Option Explicit On
Option Strict On

Public Class DirectoryComparer
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim thisDir As IO.DirectoryInfo = DirectCast(x, IO.DirectoryInfo)
        Dim thatDir As IO.DirectoryInfo = DirectCast(y, IO.DirectoryInfo)

        Return thisDir.Name.CompareTo(thatDir.Name)

    End Function

End Class
