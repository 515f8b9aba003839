''' <summary>
''' Colour helpers in hue, saturation and lightness (HSL, each 0 to 1).
''' </summary>
Public Class RGBHSL

    ''' <summary>
    ''' The colour with the same hue and saturation and the given lightness (0 black, 0.5 the pure
    ''' colour, 1 white). Alpha is kept. E.g. LimeGreen with 0.2 gives a dark green.
    ''' </summary>
    Public Shared Function SetBrightness(ByVal c As Color, ByVal brightness As Double) As Color
        Dim h As Double, s As Double, l As Double
        RGBToHSL(c, h, s, l)
        ' Only hue and saturation are kept from the conversion. The new lightness is clamped to 0
        ' to 1, so 1.4 gives white.
        l = Math.Max(0.0, Math.Min(1.0, brightness))
        Return HSLToRGB(c.A, h, s, l)
    End Function

    Private Shared Sub RGBToHSL(ByVal c As Color, ByRef h As Double, ByRef s As Double, ByRef l As Double)
        Dim r As Double = c.R / 255.0
        Dim g As Double = c.G / 255.0
        Dim b As Double = c.B / 255.0
        Dim max As Double = Math.Max(r, Math.Max(g, b))
        Dim min As Double = Math.Min(r, Math.Min(g, b))
        Dim d As Double = max - min

        l = (max + min) / 2
        ' Grey has no hue: equal channels give h and s of 0, which HSLToRGB turns back into the
        ' same grey.
        If d = 0 Then
            h = 0
            s = 0
            Exit Sub
        End If

        s = If(l <= 0.5, d / (max + min), d / (2 - max - min))

        If max = r Then
            ' Hue is counted in sixths of the circle, and adding 6 keeps reds whose blue exceeds
            ' green positive. Blue (0, 0, 1) gives (1 - 0) / 1 + 4 = 5, so h ends as 5/6.
            h = (g - b) / d + If(g < b, 6, 0)
        ElseIf max = g Then
            h = (b - r) / d + 2
        Else
            h = (r - g) / d + 4
        End If
        h /= 6
    End Sub

    Private Shared Function HSLToRGB(ByVal a As Integer, ByVal h As Double, ByVal s As Double, ByVal l As Double) As Color
        If s = 0 Then
            Dim v As Integer = CInt(l * 255)
            Return Color.FromArgb(a, v, v, v)
        End If
        ' For pure red, l 0.5 and s 1 give q 1 and p 0; HueToChannel then yields 255, 0, 0.
        Dim q As Double = If(l < 0.5, l * (1 + s), l + s - l * s)
        Dim p As Double = 2 * l - q
        Return Color.FromArgb(a,
                              CInt(HueToChannel(p, q, h + 1 / 3) * 255),
                              CInt(HueToChannel(p, q, h) * 255),
                              CInt(HueToChannel(p, q, h - 1 / 3) * 255))
    End Function

    Private Shared Function HueToChannel(ByVal p As Double, ByVal q As Double, ByVal t As Double) As Double
        ' t is wrapped into 0 to 1, because the red and blue channels are sampled a third of the
        ' circle either side of h.
        If t < 0 Then t += 1
        If t > 1 Then t -= 1
        If t < 1 / 6 Then Return p + (q - p) * 6 * t
        If t < 1 / 2 Then Return q
        If t < 2 / 3 Then Return p + (q - p) * (2 / 3 - t) * 6
        Return p
    End Function

End Class
