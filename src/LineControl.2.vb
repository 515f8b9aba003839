' Draws a two-tone horizontal rule across the control's full width: the line colour at y 1 and the
' shade colour at y 3, each one pixel thick. Both colours are properties whose setters repaint the
' control only when the value actually changes.
Imports System.ComponentModel

Public Class LineControl

    'properties
    Private _LineColor As Color = Color.DarkGray
    Private _ShadeColor As Color = Color.White

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub LineControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        With e.Graphics
            ' The pens are created on each paint and disposed by Using, so no pen outlives the
            ' paint call.
            Using linePen As New Pen(_LineColor, 1), shadePen As New Pen(_ShadeColor, 1)
                .DrawLine(linePen, 0, 1, Width, 1)
                .DrawLine(shadePen, 0, 3, Width, 3)
            End Using
        End With
    End Sub

    'create properties
    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal Value As Color)
            ' An equal value returns early, skipping a needless Invalidate and repaint.
            If Value = _LineColor Then
                Return
            End If
            _LineColor = Value
            Invalidate()
        End Set
    End Property

    Public Property ShadeColor() As Color
        Get
            Return _ShadeColor
        End Get
        Set(ByVal Value As Color)
            If Value = _ShadeColor Then
                Return
            End If
            _ShadeColor = Value
            Invalidate()
        End Set
    End Property

End Class
