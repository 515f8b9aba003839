''' <summary>
''' Draws a two-tone divider: a line in LineColor on row 1 and a line in ShadeColor on row 3, both
''' across the full width, over a transparent background.
''' </summary>
Public Class LineControl

    Private _LineColor As Color = Color.DarkGray
    Private _ShadeColor As Color = Color.White

    Private Sub LineControl_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' One pen draws both lines, with its colour changed between them.
        Dim p As New Pen(_LineColor)
        e.Graphics.DrawLine(p, 0, 1, Width, 1)
        p.Color = _ShadeColor
        e.Graphics.DrawLine(p, 0, 3, Width, 3)
        p.Dispose()
    End Sub

    Public Property LineColor As Color
        Get
            Return _LineColor
        End Get
        Set(value As Color)
            ' Assigning the current colour again skips the repaint.
            If value = _LineColor Then Return
            _LineColor = value
            Invalidate()
        End Set
    End Property

    Public Property ShadeColor As Color
        Get
            Return _ShadeColor
        End Get
        Set(value As Color)
            If value = _ShadeColor Then Return
            _ShadeColor = value
            Invalidate()
        End Set
    End Property

End Class
