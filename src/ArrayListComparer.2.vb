' Orders items by comparing Val of the text before the first comma of x with Val of the whole of
' y; equal numbers give 0.
Option Explicit On
Option Strict On

Public Class ArrayListComparer
    Implements IComparer

    Private Function CompareNumerically(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim arr() As String = CStr(x).Split(","c)
        If Val(arr(0)) = Val(y) Then
            Return 0
        ElseIf Val(arr(0)) < Val(y) Then
            Return -1
        ElseIf Val(arr(0)) > Val(y) Then
            Return 1
        Else
            Return 0
        End If
    End Function 'CompareNumerically

End Class
