' Shows a horizontal level meter whose filled width is proportional to Value, clamped to 0–80. The
' fill uses a gradient that runs lime to yellow at 80% to red across the full control width. The
' brush is built on Load and rebuilt on each resize, so the colours stay tied to the width and a
' partly filled bar shows only the lower colours. The control is double-buffered and user-painted
' to avoid flicker.
Imports System.Drawing.Drawing2D

Public Class AudioMeterHort
    Inherits UserControl

    Private _Value As Integer
    Private _MeterBrush As LinearGradientBrush
    Private _ColorBlend As New ColorBlend(3)

    Public Sub New()
        InitializeComponent()

        SetStyle( _
            ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.ResizeRedraw Or _
            ControlStyles.UserPaint Or _
            ControlStyles.OptimizedDoubleBuffer, _
            True)
        UpdateStyles()
    End Sub

    Private Sub AudioMeterHort_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _ColorBlend.Colors = New Color() {Color.Lime, Color.Yellow, Color.Red}
        _ColorBlend.Positions = New Single() {0.0F, 0.8F, 1.0F}
        ' Gradient runs from lime at the left through yellow at 80% to red at the right edge of
        ' the current width.
        _MeterBrush = New LinearGradientBrush(New Point(0, 0), New Point(Width, 0), Color.Lime, Color.Red)
        _MeterBrush.InterpolationColors = _ColorBlend
    End Sub

    Private Sub AudioMeterHort_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        e.Graphics.DrawRectangle(Pens.DarkGray, 0, 0, Width - 1, Height - 1)
        ' The bar starts 3 px in and its width scales with _Value/80. For example, Width 206 and
        ' Value 40 give 200 × 0.5 = 100 px.
        e.Graphics.FillRectangle(_MeterBrush, 3, 2, (Width - 6) * CSng(_Value / 80), Height - 4)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ' The brush is first created in Load, so resizes before that are skipped. The Width check
        ' avoids building a zero-length gradient.
        If _MeterBrush IsNot Nothing AndAlso Width > 0 Then
            _MeterBrush.Dispose()
            _MeterBrush = New LinearGradientBrush(New Point(0, 0), New Point(Width, 0), Color.Lime, Color.Red)
            _MeterBrush.InterpolationColors = _ColorBlend
        End If
        Invalidate()
    End Sub

    Public Property Value() As Integer
        Get
            Return _Value
        End Get
        Set(ByVal Value As Integer)
            If Value > 80 Then Value = 80
            If Value < 0 Then Value = 0

            ' The comparison happens after clamping, so out-of-range values that clamp to the
            ' current level cause no repaint.
            If _Value = Value Then Exit Property

            _Value = Value

            Invalidate()
        End Set
    End Property
End Class
