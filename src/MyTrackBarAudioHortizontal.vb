Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Horizontal audio level slider drawn as a track with a glass knob. Value runs from 0 to
''' Maximum; the knob centre sits at x = 1 + Value * (Width - 3) / Maximum, so a slider whose
''' Maximum is Width - 3 moves one pixel per step. The user moves it with the mouse (drag, or click
''' on the track), the wheel and the keys while UnLocked is True. Center draws a mark at the middle
''' of the track. Setting an equal Value raises no ValueChanged, and a Value outside 0 to Maximum
''' throws, as TrackBar does.
''' </summary>
Public Class MyTrackBarAudioHortizontal
    Inherits Control

    Public Event ValueChanged As EventHandler

    Private _Value As Integer
    Private _Maximum As Integer = 10
    Private _Center As Boolean
    Private _UnLocked As Boolean = True
    Private _SmallChangePercent As Integer = 1

    Private _ButtonControlType As MyButtons.ControlType = MyButtons.ControlType.Standard
    Private _ButtonStyleType As MyButtons.StyleType = MyButtons.StyleType.Glass
    Private _ButtonColor1 As Color = Color.LightBlue
    Private _ButtonColor2 As Color = Color.CornflowerBlue
    Private _ButtonColorBorder As Color = Color.CornflowerBlue
    Private _ButtonColorIcon As Color = Color.WhiteSmoke
    Private _ButtonBorderRadius As Integer = 3

    ' Drag state: the distance from the knob centre to the mouse when the knob was grabbed.
    Private _Dragging As Boolean
    Private _DragOffset As Integer

    ' Dark mode: the colours the designer gave, restored in light mode.
    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.UserPaint _
                 Or ControlStyles.AllPaintingInWmPaint _
                 Or ControlStyles.OptimizedDoubleBuffer _
                 Or ControlStyles.ResizeRedraw _
                 Or ControlStyles.Selectable, True)
        UpdateStyles()
    End Sub

#Region " Properties "

    ''' <summary>
    ''' The position, 0 to Maximum. An equal value changes nothing and raises no event; a value
    ''' outside the range throws ArgumentOutOfRangeException.
    ''' </summary>
    <DefaultValue(0)>
    Public Property Value As Integer
        Get
            Return _Value
        End Get
        Set(value As Integer)
            If value = _Value Then Exit Property
            If value < 0 OrElse value > _Maximum Then
                Throw New ArgumentOutOfRangeException("Value", value, "Value must be between 0 and " & _Maximum & ".")
            End If
            _Value = value
            Invalidate()
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' The largest Value. Lowering it below the current Value moves Value down to it.
    ''' </summary>
    <DefaultValue(10)>
    Public Property Maximum As Integer
        Get
            Return _Maximum
        End Get
        Set(value As Integer)
            _Maximum = value
            If _Value > _Maximum AndAlso _Value > 0 Then
                _Value = Math.Max(0, _Maximum)
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Draws a mark at the middle of the track, e.g. while a speaker slider sits at 0 dB.
    ''' </summary>
    <DefaultValue(False)>
    Public Property Center As Boolean
        Get
            Return _Center
        End Get
        Set(value As Boolean)
            _Center = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' When False the user cannot move the slider; code still sets Value.
    ''' </summary>
    <DefaultValue(True)>
    Public Property UnLocked As Boolean
        Get
            Return _UnLocked
        End Get
        Set(value As Boolean)
            _UnLocked = value
            If Not _UnLocked Then _Dragging = False
        End Set
    End Property

    ''' <summary>
    ''' Step of one wheel notch or arrow key, in percent of Maximum (at least 1).
    ''' </summary>
    <DefaultValue(1)>
    Public Property SmallChangePercent As Integer
        Get
            Return _SmallChangePercent
        End Get
        Set(value As Integer)
            _SmallChangePercent = value
        End Set
    End Property

    Public Property ButtonControlType As MyButtons.ControlType
        Get
            Return _ButtonControlType
        End Get
        Set(value As MyButtons.ControlType)
            _ButtonControlType = value
            Invalidate()
        End Set
    End Property

    Public Property ButtonStyleType As MyButtons.StyleType
        Get
            Return _ButtonStyleType
        End Get
        Set(value As MyButtons.StyleType)
            _ButtonStyleType = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Top colour of the knob and colour of the filled part of the track.
    ''' </summary>
    Public Property ButtonColor1 As Color
        Get
            Return _ButtonColor1
        End Get
        Set(value As Color)
            _ButtonColor1 = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Bottom colour of the knob.
    ''' </summary>
    Public Property ButtonColor2 As Color
        Get
            Return _ButtonColor2
        End Get
        Set(value As Color)
            _ButtonColor2 = value
            Invalidate()
        End Set
    End Property

    Public Property ButtonColorBorder As Color
        Get
            Return _ButtonColorBorder
        End Get
        Set(value As Color)
            _ButtonColorBorder = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Colour of the grip lines on the knob and of the centre mark.
    ''' </summary>
    Public Property ButtonColorIcon As Color
        Get
            Return _ButtonColorIcon
        End Get
        Set(value As Color)
            _ButtonColorIcon = value
            Invalidate()
        End Set
    End Property

    <DefaultValue(3)>
    Public Property ButtonBorderRadius As Integer
        Get
            Return _ButtonBorderRadius
        End Get
        Set(value As Integer)
            _ButtonBorderRadius = value
            Invalidate()
        End Set
    End Property

#End Region

#Region " Position and value "

    ''' <summary>
    ''' Knob width: about 0.4 of the height, at least 8 pixels.
    ''' </summary>
    Private ReadOnly Property KnobWidth As Integer
        Get
            Return Math.Max(8, CInt(Height * 0.4))
        End Get
    End Property

    ''' <summary>
    ''' X of the knob centre for a value; with Maximum 0 or less the knob stays at the left.
    ''' </summary>
    Private Function ValueToX(v As Integer) As Integer
        If _Maximum <= 0 Then Return 1
        Return 1 + CInt(v * (Width - 3) / _Maximum)
    End Function

    ''' <summary>
    ''' The value whose knob centre is nearest to x, limited to 0 to Maximum.
    ''' </summary>
    Private Function XToValue(x As Integer) As Integer
        If _Maximum <= 0 OrElse Width <= 3 Then Return 0
        Dim v As Integer = CInt((x - 1) * _Maximum / (Width - 3))
        Return Math.Max(0, Math.Min(_Maximum, v))
    End Function

    ''' <summary>
    ''' The knob rectangle around the value's x, kept inside the control.
    ''' </summary>
    Private Function KnobRectangle() As Rectangle
        Dim kw As Integer = KnobWidth
        Dim left As Integer = ValueToX(_Value) - kw \ 2
        left = Math.Max(0, Math.Min(Width - kw - 1, left))
        Return New Rectangle(left, 2, kw, Math.Max(4, Height - 5))
    End Function

    Private ReadOnly Property SmallStep As Integer
        Get
            Return Math.Max(1, CInt(_Maximum * _SmallChangePercent / 100))
        End Get
    End Property

    Private ReadOnly Property LargeStep As Integer
        Get
            Return Math.Max(1, CInt(_Maximum / 10))
        End Get
    End Property

    ''' <summary>
    ''' Moves by a user action: the target is limited to 0 to Maximum first, so user input never
    ''' throws.
    ''' </summary>
    Private Sub UserSetValue(v As Integer)
        If Not _UnLocked OrElse _Maximum <= 0 Then Exit Sub
        Value = Math.Max(0, Math.Min(_Maximum, v))
    End Sub

#End Region

#Region " Mouse and keys "

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left OrElse Not _UnLocked Then Exit Sub
        If CanFocus Then Focus()

        Dim knob As Rectangle = KnobRectangle()
        If knob.Contains(e.Location) Then
            ' Grabbing the knob keeps its offset, so it does not jump under the pointer.
            _DragOffset = e.X - ValueToX(_Value)
        Else
            ' A click on the track moves the knob there and lets the drag go on from it.
            _DragOffset = 0
            UserSetValue(XToValue(e.X))
        End If
        _Dragging = True
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _Dragging Then UserSetValue(XToValue(e.X - _DragOffset))
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        _Dragging = False
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If e.Delta > 0 Then
            UserSetValue(_Value + SmallStep)
        ElseIf e.Delta < 0 Then
            UserSetValue(_Value - SmallStep)
        End If
    End Sub

    Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
        Select Case keyData And Keys.KeyCode
            Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                Return True
        End Select
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        Select Case e.KeyCode
            Case Keys.Left, Keys.Down : UserSetValue(_Value - SmallStep)
            Case Keys.Right, Keys.Up : UserSetValue(_Value + SmallStep)
            Case Keys.PageDown : UserSetValue(_Value - LargeStep)
            Case Keys.PageUp : UserSetValue(_Value + LargeStep)
            Case Keys.Home : UserSetValue(0)
            Case Keys.End : UserSetValue(_Maximum)
            Case Else : Exit Sub
        End Select
        e.Handled = True
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        _Dragging = False
        Invalidate()
    End Sub

#End Region

#Region " Painting "

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias

        ' Track: a thin groove across the middle, filled in ButtonColor1 up to the knob.
        Dim trackTop As Integer = Height \ 2 - 2
        Dim track As New Rectangle(1, trackTop, Math.Max(1, Width - 3), 4)
        Using b As New SolidBrush(If(Main.IsDarkMode, DMColors.Control, SystemColors.ControlDark))
            g.FillRectangle(b, track)
        End Using
        If _Value > 0 Then
            Using b As New SolidBrush(_ButtonColor1)
                g.FillRectangle(b, New Rectangle(1, trackTop, ValueToX(_Value) - 1, 4))
            End Using
        End If
        Using p As New Pen(If(Main.IsDarkMode, DMColors.BorderColor, SystemColors.ControlDarkDark))
            g.DrawRectangle(p, track)
        End Using

        ' Knob: rounded rectangle in the glass style.
        Dim knob As Rectangle = KnobRectangle()
        Using path As GraphicsPath = RoundedRectangle(knob, _ButtonBorderRadius)
            Using lb As New LinearGradientBrush(knob, _ButtonColor1, _ButtonColor2, LinearGradientMode.Vertical)
                g.FillPath(lb, path)
            End Using
            If _ButtonStyleType = MyButtons.StyleType.Glass Then
                ' The sheen: a translucent white band over the upper half.
                Dim sheen As New Rectangle(knob.X + 1, knob.Y + 1, Math.Max(1, knob.Width - 2), Math.Max(1, knob.Height \ 2 - 1))
                Using sp As GraphicsPath = RoundedRectangle(sheen, Math.Max(0, _ButtonBorderRadius - 1))
                    Using sb As New SolidBrush(Color.FromArgb(110, Color.White))
                        g.FillPath(sb, sp)
                    End Using
                End Using
            End If
            Using p As New Pen(_ButtonColorBorder)
                g.DrawPath(p, path)
            End Using
        End Using

        ' Grip: three short lines across the knob centre.
        Dim cx As Integer = knob.X + knob.Width \ 2
        Dim gh As Integer = Math.Max(2, knob.Height \ 4)
        Dim cy As Integer = knob.Y + knob.Height \ 2
        Using p As New Pen(_ButtonColorIcon)
            For dx As Integer = -2 To 2 Step 2
                g.DrawLine(p, cx + dx, cy - gh, cx + dx, cy + gh)
            Next
        End Using

        ' Centre mark: a line through the middle of the track, over the knob.
        If _Center Then
            Dim mx As Integer = If(_Maximum > 0, 1 + CInt((Width - 3) / 2), Width \ 2)
            Using p As New Pen(_ButtonColorBorder, 1)
                g.DrawLine(p, mx, 0, mx, Height - 2)
            End Using
            Using p As New Pen(_ButtonColorIcon, 1)
                g.DrawLine(p, mx - 1, knob.Y + 2, mx - 1, knob.Bottom - 2)
            End Using
        End If

        If Focused AndAlso ShowFocusCues Then
            ControlPaint.DrawFocusRectangle(g, New Rectangle(0, 0, Width - 1, Height - 1))
        End If
    End Sub

    Private Shared Function RoundedRectangle(r As Rectangle, radius As Integer) As GraphicsPath
        Dim path As New GraphicsPath
        Dim d As Integer = Math.Min(radius * 2, Math.Min(r.Width, r.Height))
        If d <= 0 Then
            path.AddRectangle(r)
            Return path
        End If
        path.AddArc(r.X, r.Y, d, d, 180, 90)
        path.AddArc(r.Right - d, r.Y, d, d, 270, 90)
        path.AddArc(r.Right - d, r.Bottom - d, d, d, 0, 90)
        path.AddArc(r.X, r.Bottom - d, d, d, 90, 90)
        path.CloseFigure()
        Return path
    End Function

#End Region

#Region " Dark mode "

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        If Main.IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
        End If
        Invalidate()
    End Sub

#End Region

End Class
