''' <summary>
''' Compares a comma-separated entry with a numeric key: the entry's first field and the whole key
''' are read with Val, so "12,abc" against "7" gives 1.
''' </summary>
Public Class ArrayListComparer
    Implements IComparer

    Private Function IComparer_Compare(x As Object, y As Object) As Integer Implements IComparer.Compare

        Dim strA() As String = CStr(x).Split(","c)

        If Val(strA(0)) = Val(y) Then Return 0
        If Val(strA(0)) < Val(y) Then Return -1
        If Val(strA(0)) > Val(y) Then Return 1

        Return 0
    End Function
End Class
