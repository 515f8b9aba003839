Option Compare Text
Option Explicit On
Option Strict On

Imports System.Collections.Generic

Public Class ColorComparer
    Implements IComparer(Of String)
    Public Function Compare(ByVal x As String, ByVal y As String) As Integer Implements System.Collections.Generic.IComparer(Of String).Compare
        'First if they are colors whose names are defined convert them to color objects
        Dim col1 = Color.FromName(x)
        Dim col2 = Color.FromName(y)
        'See if they have the same hue:
        Dim col1_hue = col1.GetHue
        Dim col2_hue = col2.GetHue
        Dim col1_sat = col1.GetSaturation
        Dim col2_sat = col2.GetSaturation
        Dim col1_bright = col1.GetBrightness
        Dim col2_bright = col2.GetBrightness
        ' Option Compare Text makes this name check case-insensitive. Otherwise the order is by
        ' hue, then saturation, then brightness, each ascending.
        If x = y Then Return 0
        If col1_hue < col2_hue Then Return -1
        If col1_hue > col2_hue Then Return 1
        'Hues are equal so try Saturation:
        If col1_sat < col2_sat Then Return -1
        If col1_sat > col2_sat Then Return 1
        'Saturation equal so try brightness
        If col1_bright < col2_bright Then Return -1
        If col1_bright > col2_bright Then Return 1
        Return 0
    End Function

End Class
