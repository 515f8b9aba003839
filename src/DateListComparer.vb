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
            ' An entry with no comma or an unparsable date sorts after all dated entries; such
            ' entries are ordered among themselves by name.
            Dim dx, dy As Date
            Dim hx As Boolean = lx.Length > 1 AndAlso Date.TryParse(lx(1).Replace(" Installed On: ", String.Empty), dx)
            Dim hy As Boolean = ly.Length > 1 AndAlso Date.TryParse(ly(1).Replace(" Installed On: ", String.Empty), dy)
            If hx AndAlso hy Then
                res = Date.Compare(dx, dy)
            ElseIf hx <> hy Then
                res = If(hx, -1, 1)
            End If
            If res = 0 Then
                res = String.Compare(lx(0), ly(0))
            End If
        Catch ex As Exception

        End Try
        Return res
    End Function

End Class
