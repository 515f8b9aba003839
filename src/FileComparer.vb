' Sorts FileInfo objects by Name with culture-sensitive String.CompareTo; any other argument type
' makes DirectCast throw.
Option Explicit On
Option Strict On

Public Class FileComparer
    Implements IComparer


    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim thisFile As IO.FileInfo = DirectCast(x, IO.FileInfo)
        Dim thatFile As IO.FileInfo = DirectCast(y, IO.FileInfo)

        Return thisFile.Name.CompareTo(thatFile.Name)

    End Function
End Class
