Imports System.ComponentModel
Imports System.Drawing.Drawing2D


''' <summary>
''' Round or square status lamp drawn with a gradient. Illuminate switches between the OnLight and
''' OffLight colours.
''' </summary>
Public Class Light

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' User painting with double buffering avoids flicker. ResizeRedraw repaints the whole lamp
        ' on resize, not only the exposed area.
        SetStyle(ControlStyles.UserPaint _
                 Or ControlStyles.ResizeRedraw _
                 Or ControlStyles.AllPaintingInWmPaint _
                 Or ControlStyles.OptimizedDoubleBuffer, True)
        ' Applies the styles set above to the control.
        UpdateStyles()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub Light_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics = e.Graphics
        Dim w As Integer = Width      'readability
        Dim h As Integer = Height

        g.SmoothingMode = SmoothingMode.AntiAlias

        If _Round Then
            Dim lb As Drawing2D.LinearGradientBrush

            If _Illuminate = False Then
                lb = New LinearGradientBrush( _
                    New Rectangle(w, h, w * 1.3, h * 1.3), _
                    _HighlightColor, _OffLight, LinearGradientMode.ForwardDiagonal)
            Else
                lb = New LinearGradientBrush( _
                    New Rectangle(w, h, w * 1.5, h * 1.6), _
                    _HighlightColor, _OnLight, LinearGradientMode.ForwardDiagonal)
            End If

            ' The fill and the black outline share the same bounds, so they line up.
            g.FillEllipse(lb, 0, 0, w - 3, h - 3)                           'fill light
            lb.Dispose()
            g.DrawEllipse( _
                    Pens.Black, _
                    0, 0, w - 3, h - 3)                                     'draw its border
        Else                                                                'square
            Dim lb As Drawing2D.LinearGradientBrush

            If _Illuminate = False Then
                lb = New LinearGradientBrush( _
                New Rectangle(0, h, w, h * 1.3), _
                _HighlightColor, _OffLight, LinearGradientMode.Vertical)
            Else
                lb = New LinearGradientBrush( _
                    New Rectangle(0, h, w, h * 1.5), _
                    _HighlightColor, _OnLight, LinearGradientMode.Vertical)
            End If

            g.FillRectangle(lb, 0, 0, w - 3, h - 3)                         'fill light
            lb.Dispose()
            g.DrawRectangle( _
                Pens.Black, _
                0, 0, w - 3, h - 3)                                         'draw its border
        End If
    End Sub

    'control properties
    Private _Illuminate As Boolean                                          'on if true
    Private _Round As Boolean = True                                        'round or square
    Private _OnLight As System.Drawing.Color = Color.Lime                   'color when on
    Private _OffLight As System.Drawing.Color = Color.DarkGreen             'color when off
    ''' <summary>
    ''' No property exposes _HighlightColor, so the highlight stays white.
    ''' </summary>
    Private _HighlightColor As System.Drawing.Color = Color.White           'highlight color

    'create properties

    'Define a set-only property named Illuminate that is a boolean.
    Public WriteOnly Property Illuminate() As Boolean
        Set(ByVal Value As Boolean)
            ' Only Illuminate repaints at once. Changes to Round, OnLight and OffLight show at the
            ' next repaint.
            _Illuminate = Value
            Invalidate()                                                    'cause repaint of ctl
        End Set
    End Property

    'Define a property named Round that is a boolean.
    Public Property Round() As Boolean
        Get
            Return _Round
        End Get
        Set(ByVal Value As Boolean)
            _Round = Value
        End Set
    End Property

    'Define a property named OnLight that is a color
    Public Property OnLight() As System.Drawing.Color
        Get
            Return _OnLight
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _OnLight = Value
        End Set
    End Property

    'Define a property named OffLight that is a color
    Public Property OffLight() As System.Drawing.Color
        Get
            Return _OffLight
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _OffLight = Value
        End Set
    End Property

End Class
