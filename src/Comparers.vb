Option Compare Text
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO

Public Class DirectoryComparer
    Implements IComparer

    ''' <summary>
    ''' DirectCast throws if either argument is not a DirectoryInfo; names are ordered by
    ''' String.CompareTo, which is culture-sensitive and not affected by Option Compare Text.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim CmpResult As Integer
        Dim dir1 As DirectoryInfo = DirectCast(x, DirectoryInfo)
        Dim dir2 As DirectoryInfo = DirectCast(y, DirectoryInfo)
        CmpResult = dir1.Name.CompareTo(dir2.Name) ' sort on directory name
        Return CmpResult
    End Function
End Class

Public Class FileComparer
    Implements IComparer

    ''' <summary>
    ''' Same ordering as DirectoryComparer, but on FileInfo names; any other type makes the cast
    ''' throw.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim CmpResult As Integer
        Dim file1 As FileInfo = DirectCast(x, FileInfo)
        Dim file2 As FileInfo = DirectCast(y, FileInfo)
        CmpResult = file1.Name.CompareTo(file2.Name) ' sort on name
        Return CmpResult
    End Function
End Class

Public Class ColorComparer
    Implements IComparer(Of String)

    ' Sort colors by hue... bad name though
    Public Function Compare(x As [String], y As [String]) As Integer Implements IComparer(Of String).Compare
        ' Names are resolved with Color.FromName, so "Red" has hue 0 and "Lime" has hue 120, and
        ' "Red" against "Lime" returns -1.
        Dim c1 As Color = Color.FromName(x)
        Dim c2 As Color = Color.FromName(y)

        Dim hue1 As Single = c1.GetHue()
        Dim hue2 As Single = c2.GetHue()
        Dim sat1 As Single = c1.GetSaturation()
        Dim sat2 As Single = c2.GetSaturation()
        Dim brt1 As Single = c1.GetBrightness()
        Dim brt2 As Single = c2.GetBrightness()

        ' Under Option Compare Text this equality ignores case, so "red" and "Red" return 0 before
        ' any hue is compared.
        If x = y Then
            Return 0
        End If

        If hue1 < hue2 Then
            Return -1
        End If
        If hue1 > hue2 Then
            Return 1
        Else ' hue1 = hue2, compare saturation
            If sat1 < sat2 Then
                Return -1
            End If
            If sat1 > sat2 Then
                Return 1
            Else ' sat1 = sat2, compare brightness
                If brt1 < brt2 Then
                    Return -1
                End If
                If brt1 > brt2 Then
                    Return 1
                Else ' colors are equal
                    Return 0
                End If
            End If
        End If
    End Function
End Class

Public Class DateListComparer
    Implements IComparer(Of String)

    ' Sort by installation date, then by text
    Public Function Compare(x As [String], y As [String]) As Integer Implements IComparer(Of String).Compare
        Dim result As Integer
        Try
            ' Each entry is expected as "<text>, Installed On: <date>"; field 1, with that label
            ' removed, is parsed by Date.TryParse under the current culture.
            Dim s1() As String = x.Split(",")

            Dim s2() As String = y.Split(",")

            ' An entry that lacks a second field or holds an unparsable date sorts after all dated
            ' entries; such entries are ordered among themselves by text.
            Dim d1 As Date, d2 As Date
            Dim has1 As Boolean = TryGetDate(s1, d1)
            Dim has2 As Boolean = TryGetDate(s2, d2)
            If has1 AndAlso has2 Then
                result = Date.Compare(d1, d2)
            ElseIf has1 <> has2 Then
                result = If(has1, -1, 1)
            End If

            ' sort by text if date is the same
            If result = 0 Then
                ' String.Compare is not affected by Option Compare Text, so this tie-break is
                ' case-sensitive.
                result = String.Compare(s1(0), s2(0))
            End If
        Catch ex As Exception

        End Try
        Return result

    End Function

    Private Shared Function TryGetDate(parts() As String, ByRef d As Date) As Boolean
        Return parts.Length > 1 AndAlso Date.TryParse(parts(1).Replace(" Installed On: ", String.Empty), d)
    End Function
End Class
