Option Explicit On
Option Strict On

Imports System.Collections.Generic

Public Class DateListComparer
    Implements IComparer(Of String)
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements System.Collections.Generic.IComparer(Of String).Compare
        Dim lx, ly As String()
        Dim res As Integer
        ' Expects "name, Installed On: date" and sorts by date, then by name.
        Try
            lx = x.Split(","c)
            ly = y.Split(","c)
            ' An entry with no comma or an unparsable date throws here and is caught, so res stays
            ' 0 and the pair counts as equal.
            res = Date.Compare(Convert.ToDateTime(lx(1).Replace(" Installed On: ", String.Empty)), Convert.ToDateTime(ly(1).Replace(" Installed On: ", String.Empty)))
            If res = 0 Then
                res = String.Compare(lx(0), ly(0))
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

End Class
