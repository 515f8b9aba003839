' Draws a two-channel audio display inside PictureBox1, with the left channel in the upper half
' and the right channel in the lower half, split by a dim center line. Callers push data through
' the default DrawGraph property. It stores each channel's array, rescales it for the current
' Main.ScopeMode and invalidates the box. The Paint handler then draws an oscilloscope trace, a
' spectrum outline, filled spectrum columns or quantized blocks. Double-click and a right-click
' menu change the mode and clear both channels. Geometry is read from the picture box once at
' Load, and every draw routine shares the class-level _Xaxis, _Yaxis and _Yscale fields as
' scratch.
Option Compare Text

Imports System.Drawing.Drawing2D

Public Class AudioScope

    ''' <summary>
    ''' Brightness factor handed to RGBHSL.SetBrightness to derive the dim scale-line colour from
    ''' the trace colour.
    ''' </summary>
    Const SCALEDARKFACTOR As Double = 0.2
    ''' <summary>
    ''' Hz text shown for the red cursor when its column lies past 512; it is the upper end of the 0
    ''' to 4000 Hz range that the cursor formula spans.
    ''' </summary>
    Const CUTOFFFREQUENCY As Integer = 4000

    Private _LineColor As Color = Drawing.Color.LimeGreen
    Private _ScaleColor As Color = Drawing.Color.DarkGreen

    Private _SampleRate As Integer

    ''' <summary>
    ''' Latest data per channel: raw samples in mode 1, or spectrum magnitudes divided by the sample
    ''' rate in modes 2 to 4. Nothing means that channel is skipped when painting.
    ''' </summary>
    Private _WaveLeft() As Double
    Private _WaveRight() As Double

    Private _LargeSize As Boolean
    ''' <summary>
    ''' Picture box geometry is cached once in AudioScope_Load and never re-read, so drawing keeps
    ''' these values after a resize. _Center is half the height and _Yheight is 4 pixels less; for
    ''' example, height 150 gives _Center 75 and _Yheight 71.
    ''' </summary>
    Private _Width As Integer
    Private _Height As Integer
    Private _Top As Integer
    Private _Center As Integer
    Private _Yheight As Integer

    ''' <summary>
    ''' Scratch state shared by all draw routines and DrawGraph. _Xaxis is the loop counter
    ''' everywhere, _Yaxis the current pixel height and _Yscale the current amplitude factor; none
    ''' carries meaning between calls.
    ''' </summary>
    Private _Xaxis As Integer
    Private _Yscale As Double
    Private _Yaxis As Integer

    ''' <summary>
    ''' Hz per spectrum bin, (sample rate / 2) / bin count; for example, 44100 with 1024 bins gives
    ''' about 21.5 Hz. It is shown after the ± in the white label.
    ''' </summary>
    Private _ScaleFreqLeft As Double
    Private _ScaleFreqRight As Double

    ''' <summary>
    ''' Frequency in Hz of each channel's strongest bin, set in DrawGraph and printed in the white
    ''' label; it is 0 when the peak is below 0.3.
    ''' </summary>
    Private _FrequencyLeft As Double
    Private _FrequencyRight As Double

    ''' <summary>
    ''' Gradient stops applied to _BarBrush when _BrushBlend is on. The brush itself is rebuilt on
    ''' every paint because its endpoints depend on which channel half is drawn.
    ''' </summary>
    Private _ColorBlend As New ColorBlend
    Private _BarBrush As LinearGradientBrush
    Private _BrushBlend As Boolean = False
    Private _ScaleAmplitude As Boolean = False
    ''' <summary>
    ''' Red cursor column plus one; the draw routines subtract one before using it.
    ''' </summary>
    Private _FrequencyMarker As Integer


    Public Sub New()
        MyBase.New()


        InitializeComponent()

        ' Double buffering with all painting done in WM_PAINT avoids flicker between frames, and
        ' ResizeRedraw repaints the whole control after a resize.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        Me.UpdateStyles()

    End Sub

    ''' <summary>
    ''' Captures the picture box size and position and derives the colours; the draw routines rely
    ''' on these cached fields for every later paint.
    ''' </summary>
    Private Sub AudioScope_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _Width = PictureBox1.Width
        _Height = PictureBox1.Height
        _Top = PictureBox1.Top
        ' Assigning a Double to an Integer rounds half to even, so an odd height such as 151 gives
        ' _Center 76.
        _Center = _Height / 2
        _Yheight = _Center - 4

        ' An unset colour is Color.Empty, detected here by its ToString text. It falls back to
        ' lime green so the scale colour and blend stops have a real base.
        If _LineColor.ToString = "Color [Empty]" Then _LineColor = Drawing.Color.LimeGreen

        _ScaleColor = RGBHSL.SetBrightness(_LineColor, SCALEDARKFACTOR)

        SetBlendColors()
    End Sub
    ''' <summary>
    ''' Cycles the mode 0 → 1 → 2 → 3 → 4 → 0, and any other value returns to 0. ClearScope then
    ''' drops the stored arrays, because data prepared for one mode (scaled samples versus divided
    ''' magnitudes) does not fit another.
    ''' </summary>
    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        Select Case Main.ScopeMode
            Case 0 : Main.ScopeMode = 1
            Case 1 : Main.ScopeMode = 2
            Case 2 : Main.ScopeMode = 3
            Case 3 : Main.ScopeMode = 4
            Case Else : Main.ScopeMode = 0
        End Select
        ClearScope()
    End Sub
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Menu item positions equal mode numbers, and ContextMenu_RightClick relies on this by
            ' assigning m.Index directly, so the items must stay in this order.
            Dim c As New ContextMenu
            c.MenuItems.Add("Off", AddressOf ContextMenu_RightClick)
            c.MenuItems.Add("Oscilloscope", AddressOf ContextMenu_RightClick)
            c.MenuItems.Add("Spectrum Analyzer - Outline", AddressOf ContextMenu_RightClick)
            c.MenuItems.Add("Spectrum Analyzer - Fill", AddressOf ContextMenu_RightClick)
            c.MenuItems.Add("Spectrum Analyzer - Block", AddressOf ContextMenu_RightClick)
            Select Case Main.ScopeMode
                Case 0 : c.MenuItems(0).Checked = True
                Case 1 : c.MenuItems(1).Checked = True
                Case 2 : c.MenuItems(2).Checked = True
                Case 3 : c.MenuItems(3).Checked = True
                ' Mode 4 and any other value check the Block item.
                Case Else : c.MenuItems(4).Checked = True
            End Select
            c.Show(Me, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Each mode draws the left channel into the upper half, then the right into the lower half;
    ''' mode 0 draws only the center line. Any exception during drawing is swallowed, so a failing
    ''' frame keeps whatever was already drawn.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics = e.Graphics
        Try

            Select Case Main.ScopeMode
                Case 1
                    DrawTimeDomain(True, g)
                    DrawTimeDomain(False, g)

                Case 2
                    DrawFreqDomainOutline(True, g)
                    DrawFreqDomainOutline(False, g)

                Case 3
                    DrawFreqDomain(True, False, g)
                    DrawFreqDomain(False, False, g)

                Case 4
                    DrawFreqDomain(True, True, g)
                    DrawFreqDomain(False, True, g)

            End Select

            ' The dividing line is drawn last so it lies over both halves.
            g.DrawLine(New Pen(_ScaleColor), 0, _Center, _Width, _Center)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shared handler for every context menu item: the item's index becomes the mode, then the
    ''' channels are cleared, as on double-click.
    ''' </summary>
    Private Sub ContextMenu_RightClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim m As MenuItem = sender
        Main.ScopeMode = m.Index
        ClearScope()
    End Sub

    ''' <summary>
    ''' Plots one channel as a polyline, one pixel column per step, around a center line in the
    ''' middle of that channel's half. For height 150 the left center is 38 and the right center
    ''' 112, after rounding half to even.
    ''' </summary>
    Private Sub DrawTimeDomain(ByVal LeFtChannel As Boolean, ByVal g As Graphics)
        Dim LimitExceedTop As Boolean
        Dim LimitExceedBottom As Boolean
        Dim Ypos As Integer
        Dim pYpos As Integer
        Dim peak As Double
        Dim channel() As Double

        ' Source samples per pixel column: column x reads sample x * _SampleRate / 8000. At 44100
        ' Hz, column 10 reads sample 55 (55.125 rounded), so the width spans the same time window
        ' at any rate.
        Dim SamplesRedux As Double = _SampleRate / 8000
        Dim Centerline As Integer

        If LeFtChannel Then
            channel = _WaveLeft
            Centerline = _Center / 2
        Else
            channel = _WaveRight
            Centerline = _Center + (_Height - _Center) / 2
        End If

        If channel Is Nothing Then Exit Sub

        ' The fixed scale maps the 16-bit amplitude 32767 to half of _Yheight, for example 35.5
        ' pixels when _Yheight is 71.
        If Not _ScaleAmplitude Then
            _Yscale = _Yheight / 2 / 32767
        Else
            ' find the peak of the waveform
            peak = 0.0#

            ' Only the largest positive sample sets the peak. If no sample is above zero, the
            ' division gives infinity, the scale falls to 0 and the trace is flat.
            For _Xaxis = 0 To channel.Length - 1
                If peak < channel(_Xaxis) Then peak = channel(_Xaxis)
            Next _Xaxis
            _Yscale = _Yheight / 2 / peak

            If _Yscale = Double.PositiveInfinity OrElse _
                _Yscale = Double.NegativeInfinity OrElse _
                _Yscale = Double.MaxValue OrElse _
                _Yscale = Double.MinValue OrElse _
                _Yscale = Double.NaN OrElse _
                Double.IsNaN(_Yscale) OrElse _
                _Yscale < 0 Then

                _Yscale = 0
            End If
        End If

        ' Columns whose scaled index passes the end of the channel are skipped, so a short array
        ' leaves the right side blank.
        For _Xaxis = 0 To _Width - 3
            If CInt(_Xaxis * SamplesRedux) < channel.Length Then

                ' Positive samples move the point down on screen, since Y grows downward.
                _Yaxis = Centerline + CInt(channel(_Xaxis * SamplesRedux) * _Yscale)
                ' The first column only seeds the previous point; drawing starts at column 1 and
                ' joins each point to the last.
                If _Xaxis = 0 Then
                    pYpos = 0
                    Ypos = _Yaxis
                Else
                    ' Points are clamped to one pixel inside Centerline ± _Center / 2, so the left
                    ' trace stays out of the right half. A clamp sets a flag that draws a black
                    ' line along that edge.
                    If _Yaxis < Centerline - _Center / 2 Then
                        _Yaxis = Centerline - CInt(_Center / 2) + 1
                        LimitExceedTop = True
                    End If
                    If _Yaxis > Centerline + _Center / 2 Then
                        _Yaxis = Centerline + CInt(_Center / 2) - 1
                        LimitExceedBottom = True
                    End If

                    g.DrawLine(New Pen(_LineColor), pYpos, Ypos, _Xaxis, _Yaxis)

                    If LimitExceedTop Then g.DrawLine(New Pen(Brushes.Black), pYpos, Centerline - CInt(_Center / 2) + 1, _Xaxis, Centerline - CInt(_Center / 2) + 1)
                    If LimitExceedBottom Then g.DrawLine(New Pen(Brushes.Black), pYpos, Centerline + CInt(_Center / 2) - 1, _Xaxis, Centerline + CInt(_Center / 2) - 1)

                    pYpos = _Xaxis
                    Ypos = _Yaxis
                End If
            End If
        Next _Xaxis

    End Sub

    ''' <summary>
    ''' Draws one channel's spectrum as a connected outline above a baseline at the bottom of its
    ''' half (_Center - 2 for left, _Height - 2 for right). In large size it then adds the red
    ''' cursor and the frequency labels.
    ''' </summary>
    Private Sub DrawFreqDomainOutline(ByVal LeFtChannel As Boolean, ByVal g As Graphics)
        Dim ar As Integer = 1

        Dim LimitExceedTop As Boolean
        Dim pYpos As Integer
        Dim Ypos As Integer
        Dim value As Double
        Dim RedrawBrush As Brush

        ' One column per slot, four pixels narrower than the box; for example, width 520 gives 516
        ' columns.
        Dim FFT_Length As Integer = _Width - 4
        Dim AbsoluteValues(FFT_Length - 1) As Double
        Dim FrequencyDivider As Integer = _FrequencyMarker - 1

        Dim Centerline As Integer
        Dim channel() As Double
        Dim peak As Double
        Dim Herz_Divider As Double
        Dim scale As Double
        Dim divider As Double
        Dim x As Integer


        If LeFtChannel Then
            channel = _WaveLeft
            Centerline = _Center - 2
            divider = _FrequencyLeft
            scale = _ScaleFreqLeft
        Else
            channel = _WaveRight
            Centerline = _Height - 2
            divider = _FrequencyRight
            scale = _ScaleFreqRight
        End If

        If channel Is Nothing Then Exit Sub

        ' Bins per column, which simplifies to 8000 * bins / (_SampleRate * FFT_Length). With 1024
        ' bins at 44100 Hz over 516 columns this is about 0.36, so column 515 reads bin 186 and
        ' the display covers 0 to about 4000 Hz.
        Herz_Divider = 1 / ((_SampleRate / channel.Length) / (8000 / (FFT_Length)))

        ' With blending on, the gradient runs from just below the baseline (position 0, line
        ' colour) to just above the top of the half (position 1, red).
        If Not _BrushBlend Then
            RedrawBrush = New SolidBrush(_LineColor)
        Else
            _BarBrush = New LinearGradientBrush(New Point(0, Centerline + 4), New Point(0, Centerline - _Yheight - 4), Color.Empty, Color.Empty)
            _BarBrush.InterpolationColors = _ColorBlend

            RedrawBrush = _BarBrush
        End If

        peak = 0.0#
        x = 0
        ' Walks the bins and keeps those whose scaled index is in range, filling columns in order.
        ' The peak covers every bin read, including those past the last column, and columns with
        ' no bin left stay 0.
        For _Xaxis = 0 To channel.Length - 1
            If CInt(_Xaxis * Herz_Divider) < channel.Length Then
                value = channel(_Xaxis * Herz_Divider)
                If peak < value Then peak = value
                If x < AbsoluteValues.Length Then AbsoluteValues(x) = value
                x += 1
            End If
        Next _Xaxis

        ' The fixed scale puts a magnitude of 149 at the full _Yheight; auto-scale puts the peak
        ' there instead.
        If Not _ScaleAmplitude Then
            _Yscale = _Yheight / 149
        Else
            _Yscale = _Yheight / peak

            If _Yscale = Double.PositiveInfinity OrElse _
                _Yscale = Double.NegativeInfinity OrElse _
                _Yscale = Double.MaxValue OrElse _
                _Yscale = Double.MinValue OrElse _
                _Yscale = Double.NaN OrElse _
                Double.IsNaN(_Yscale) OrElse _
                _Yscale < 0 Then

                _Yscale = 0
            End If
        End If

        For _Xaxis = 0 To AbsoluteValues.Length - 1
            If _Xaxis < AbsoluteValues.Length Then
                ' Larger values move up from the baseline, and the result is rounded into the
                ' Integer _Yaxis.
                _Yaxis = Centerline - AbsoluteValues(_Xaxis) * _Yscale

                If _Xaxis = 0 Then
                    pYpos = 0
                    Ypos = _Yaxis
                Else
                    If _Yaxis < Centerline - _Yheight Then
                        _Yaxis = Centerline - _Yheight
                        LimitExceedTop = True
                    End If

                    ' Segments ending on or below the baseline are skipped, so silent stretches
                    ' leave gaps instead of lines along the bottom.
                    If _Yaxis < Centerline Then g.DrawLine(New Pen(RedrawBrush), pYpos, Ypos, _Xaxis, _Yaxis)
                    If LimitExceedTop Then g.DrawLine(New Pen(Brushes.Black), pYpos, Centerline - _Yheight, _Xaxis, Centerline - _Yheight)

                    pYpos = _Xaxis
                    Ypos = _Yaxis
                End If
            End If
        Next _Xaxis


        ' The cursor line and both labels are drawn only in large size.
        If _LargeSize Then
            ' The cursor column is FrequencyMarker - 1.
            g.DrawLine(New Pen(Color.Red), FrequencyDivider, Centerline - _Yheight, FrequencyDivider, Centerline - 1)

            ' The red label appears only for cursor columns 0 to 515. Column 0 prints 0 Hz,
            ' columns 1 to 512 print 4000 * column / FFT_Length Hz (column 258 of 516 gives 2000
            ' Hz), and columns above 512 print CUTOFFFREQUENCY. The ± figure is (_SampleRate / 2)
            ' / FFT_Length, about 42.7 at 44100 Hz with 516 columns.
            If FrequencyDivider > -1 AndAlso FrequencyDivider < 516 Then
                g.FillRectangle(New SolidBrush(Color.Black), _Width - 104, Centerline - _Yheight + 20, 100, 14)

                If FrequencyDivider > 0 AndAlso FrequencyDivider < 513 Then

                    g.DrawString(((8000 / _SampleRate) * (_SampleRate / 2) * ((FrequencyDivider - 0) / (FFT_Length))).ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                ElseIf FrequencyDivider > 512 Then

                    g.DrawString(CUTOFFFREQUENCY.ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                Else

                    g.DrawString(0.ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                End If
            End If

            ' The white label in the top-right corner shows the strongest-bin frequency and the
            ' bin width computed in DrawGraph for this channel.
            g.FillRectangle(New SolidBrush(Color.Black), _Width - 104, Centerline - _Yheight, 100, 14)
            g.DrawString(divider.ToString("0000.00") & " Hz (±" & scale.ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.White), _Width - 100, Centerline - _Yheight)
        End If

    End Sub

    ''' <summary>
    ''' Draws one channel's spectrum as filled one-pixel columns, or in block mode as wide bars
    ''' snapped to steps and cut into cells by a black grid. It then draws the same large-size
    ''' cursor and labels as the outline view.
    ''' </summary>
    Private Sub DrawFreqDomain(ByVal LeFtChannel As Boolean, ByVal BlockMode As Boolean, ByVal g As Graphics)
        Dim ar As Integer = 1

        Dim value As Double
        Dim RedrawBrush As Brush

        Dim FFT_Length As Integer = _Width - 4
        Dim AbsoluteValues(FFT_Length - 1) As Double
        Dim FrequencyDivider As Integer = _FrequencyMarker - 1

        Dim BarMultiplier As Integer
        Dim BarWidthSize As Integer
        Dim BarDivider As Integer
        Dim BarWidth As Integer
        Dim Centerline As Integer
        Dim channel() As Double
        Dim peak As Double
        Dim Herz_Divider As Double
        Dim scale As Double
        Dim divider As Double
        Dim x As Integer
        Dim y As Integer


        ' Small size uses 16 bars, 7 grid rows and bars lowered one pixel; large size uses 32 bars
        ' and 15 rows. BarWidth is FFT_Length / bars rounded, so 516 / 32 = 16.125 gives 16.
        If Not _LargeSize Then
            BarMultiplier = 16
            BarDivider = 7
            BarWidthSize = 1
        Else
            BarMultiplier = 32
            BarDivider = 15
            BarWidthSize = 0
        End If

        BarWidth = FFT_Length / BarMultiplier


        If LeFtChannel Then
            channel = _WaveLeft
            Centerline = _Center - 2
            divider = _FrequencyLeft
            scale = _ScaleFreqLeft
        Else
            channel = _WaveRight
            Centerline = _Height - 2
            divider = _FrequencyRight
            scale = _ScaleFreqRight
        End If

        If channel Is Nothing Then Exit Sub

        Herz_Divider = 1 / ((_SampleRate / channel.Length) / (8000 / (FFT_Length)))

        If Not _BrushBlend Then
            RedrawBrush = New SolidBrush(_LineColor)
        Else
            _BarBrush = New LinearGradientBrush(New Point(0, Centerline + _Yheight + 2), New Point(0, Centerline), Color.Empty, Color.Empty)
            _BarBrush.InterpolationColors = _ColorBlend

            RedrawBrush = _BarBrush
        End If

        'if normal mode
        If Not BlockMode Then

            peak = 0.0#
            x = 0

            For _Xaxis = 0 To channel.Length - 1
                If CInt(_Xaxis * Herz_Divider) < channel.Length Then
                    value = channel(_Xaxis * Herz_Divider)

                    If peak < value Then peak = value

                    If x < AbsoluteValues.Length Then AbsoluteValues(x) = value

                    x += 1
                End If
            Next _Xaxis

            'if block mode
        Else

            ' Each bar takes the largest bin over its BarWidth columns, using the same
            ' column-to-bin factor as normal mode; with width 16, bar 1 covers columns 16 to 31.
            ReDim AbsoluteValues(BarMultiplier - 1)

            peak = 0.0#
            x = 0

            For _Xaxis = 0 To AbsoluteValues.Length - 1
                value = 0
                For y = x To x + BarWidth - 1
                    If CInt(y * Herz_Divider) < channel.Length Then
                        If value < channel(y * Herz_Divider) Then value = channel(y * Herz_Divider)
                    End If
                Next y
                x += BarWidth
                If peak < value Then peak = value

                AbsoluteValues(_Xaxis) = value

            Next _Xaxis


        End If

        For _Xaxis = 0 To AbsoluteValues.Length - 1

            value = AbsoluteValues(_Xaxis)

            ' Infinite, NaN and negative magnitudes are drawn at zero height.
            If value = Double.PositiveInfinity OrElse _
                value = Double.NegativeInfinity OrElse _
                value = Double.MaxValue OrElse _
                value = Double.MinValue OrElse _
                value = Double.NaN OrElse _
                Double.IsNaN(value) OrElse _
                value < 0 Then

                value = 0
            End If

            If Not _ScaleAmplitude Then
                _Yscale = _Yheight / 149
                _Yaxis = value * _Yscale

            Else
                ' find the peak of the waveform
                _Yscale = peak / _Yheight

                ' Here _Yscale is peak per pixel, the inverse of the other routines, and the
                ' height simplifies to value * _Yheight / peak. With peak 2, value 1 and _Yheight
                ' 71 it is 71 - CInt(35.5) = 35. A zero or invalid scale, as when every value is
                ' 0, gives height 0.
                If _Yscale = Double.PositiveInfinity OrElse _
                    _Yscale = Double.NegativeInfinity OrElse _
                    _Yscale = Double.MaxValue OrElse _
                    _Yscale = Double.MinValue OrElse _
                    _Yscale = Double.NaN OrElse _
                    Double.IsNaN(_Yscale) OrElse _
                    _Yscale < 0 OrElse _
                    _Yscale = 0 Then

                    _Yaxis = 0
                Else
                    _Yaxis = _Yheight - CInt((peak - value) / _Yscale)
                End If
            End If

            'if normal mode
            If Not BlockMode Then

                ' Normal mode caps each column at the full height and fills from the baseline up,
                ' one pixel wide at x = column + 1.
                If _Yaxis > _Yheight Then _Yaxis = _Yheight
                g.FillRectangle(RedrawBrush, 1 + _Xaxis, Centerline - _Yaxis + BarWidthSize, 1, _Yaxis)

                'if block mode
            Else

                ' Block heights snap up to the top of their step, 4 pixels in small size and 10 in
                ' large, and anything above the last step fills the full _Yheight. For example, 13
                ' becomes 15 in small size and 20 in large size.
                If Not _LargeSize Then
                    Select Case _Yaxis
                        Case Is < 1 : _Yaxis = 0
                        Case 1 To 3 : _Yaxis = 3
                        Case 4 To 7 : _Yaxis = 7
                        Case 8 To 11 : _Yaxis = 11
                        Case 12 To 15 : _Yaxis = 15
                        Case 16 To 19 : _Yaxis = 19
                        Case 20 To 23 : _Yaxis = 23
                        Case 24 To 27 : _Yaxis = 27
                        Case Is > 27 : _Yaxis = _Yheight
                    End Select
                Else
                    Select Case _Yaxis
                        Case Is < 1 : _Yaxis = 0
                        Case 1 To 10 : _Yaxis = 10
                        Case 11 To 20 : _Yaxis = 20
                        Case 21 To 30 : _Yaxis = 30
                        Case 31 To 40 : _Yaxis = 40
                        Case 41 To 50 : _Yaxis = 50
                        Case 51 To 60 : _Yaxis = 60
                        Case 61 To 70 : _Yaxis = 70
                        Case 71 To 80 : _Yaxis = 80
                        Case 81 To 90 : _Yaxis = 90
                        Case 91 To 100 : _Yaxis = 100
                        Case 101 To 110 : _Yaxis = 110
                        Case 111 To 120 : _Yaxis = 120
                        Case 121 To 130 : _Yaxis = 130
                        Case 131 To 140 : _Yaxis = 140
                        Case Is > 140 : _Yaxis = _Yheight
                    End Select

                End If

                ' Bar i starts at x = i * BarWidth and spans BarWidth pixels; the grid drawn next
                ' paints over its edges to separate the bars.
                g.FillRectangle(RedrawBrush, 1 - 1 + (_Xaxis * BarWidth), Centerline - _Yaxis + BarWidthSize, BarWidth, _Yaxis)
            End If

        Next _Xaxis

        ' Black horizontal lines step upward from the baseline by about _Yheight / BarDivider, and
        ' vertical lines fall every BarWidth pixels, cutting the filled bars into blocks.
        If BlockMode Then
            If Not _LargeSize Then
                For _Xaxis = Centerline + BarWidthSize To Centerline - _Yheight Step -1 * (_Yheight / BarDivider)
                    g.DrawLine(New Pen(Color.Black, 1), 1 - 1, _Xaxis, _Width - 1, _Xaxis)
                Next _Xaxis

                For _Xaxis = 0 To _Width Step BarWidth
                    g.DrawLine(New Pen(Color.Black, 1), 1 + _Xaxis - 1, Centerline - _Yheight, 1 + _Xaxis - 1, Centerline)
                Next _Xaxis

            Else
                For _Xaxis = Centerline To Centerline - _Yheight - 1 Step -1 * (_Yheight / BarDivider)
                    g.DrawLine(New Pen(Color.Black, 1), 1 - 1, _Xaxis, _Width - 1, _Xaxis)
                Next _Xaxis

                For _Xaxis = 0 To _Width Step BarWidth
                    g.DrawLine(New Pen(Color.Black, 1), 1 + _Xaxis - 1, Centerline - _Yheight, 1 + _Xaxis - 1, Centerline)
                Next _Xaxis

            End If
        End If

        ' Same cursor and label rules as in DrawFreqDomainOutline.
        If _LargeSize Then

            g.DrawLine(New Pen(Color.Red), FrequencyDivider, Centerline - _Yheight, FrequencyDivider, Centerline - 1)

            If FrequencyDivider > -1 AndAlso FrequencyDivider < 516 Then

                ' erase color frequency
                g.FillRectangle(New SolidBrush(Color.Black), _Width - 104, Centerline - _Yheight + 20, 100, 14)

                ' display color frequency
                If FrequencyDivider > 0 AndAlso FrequencyDivider < 513 Then

                    g.DrawString(((8000 / _SampleRate) * (_SampleRate / 2) * ((FrequencyDivider - 0) / (FFT_Length))).ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                ElseIf FrequencyDivider > 512 Then

                    g.DrawString(CUTOFFFREQUENCY.ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                Else

                    g.DrawString(0.ToString("0000.00") & " Hz (±" & ((_SampleRate / 2) / (FFT_Length)).ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.Red), _Width - 100, Centerline - _Yheight + 20)

                End If

            End If

            g.FillRectangle(New SolidBrush(Color.Black), _Width - 104, Centerline - _Yheight, 100, 14)
            g.DrawString(divider.ToString("0000.00") & " Hz (±" & scale.ToString(".#") & ")", New Font("Arial", 8), New SolidBrush(Color.White), _Width - 100, Centerline - _Yheight)
        End If

    End Sub

    ''' <summary>
    ''' Drops both channels and repaints, so only the center line shows until DrawGraph supplies new
    ''' data.
    ''' </summary>
    Public Sub ClearScope()
        _WaveLeft = Nothing
        _WaveRight = Nothing

        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Default indexed setter, used as scope(sampleRate) = {left, right}. value must hold at least
    ''' two entries, and a Nothing entry keeps that channel's previous array. In mode 0 it returns
    ''' before storing anything or repainting.
    ''' </summary>
    Default Public WriteOnly Property DrawGraph(ByVal SampleRate As Integer) As Double()()
        Set(ByVal value As Double()())
            If Main.ScopeMode = 0 Then Exit Property

            Const ar As Integer = 1

            _SampleRate = SampleRate

            Select Case Main.ScopeMode
                Case 1
                    Dim multi As Double = 1.4125375446227544
                    If value(0) IsNot Nothing Then
                        ' The caller's array is kept by reference and scaled in place by a fixed
                        ' factor, so the caller also sees the changed samples.
                        _WaveLeft = value(0)
                        For _Xaxis = 0 To _WaveLeft.Length - 1
                            _WaveLeft(_Xaxis) *= multi
                        Next _Xaxis
                    End If
                    If value(1) IsNot Nothing Then
                        _WaveRight = value(1)
                        For _Xaxis = 0 To _WaveRight.Length - 1
                            _WaveRight(_Xaxis) *= multi
                        Next _Xaxis
                    End If

                Case 2, 3, 4
                    Dim peak As Double
                    If value(0) IsNot Nothing Then
                        _WaveLeft = value(0)

                        ' Bin width in Hz, treating the array as covering 0 to half the sample
                        ' rate.
                        _ScaleFreqLeft = (_SampleRate / 2) / _WaveLeft.Length
                        _FrequencyLeft = 0.0#
                        peak = 0.0#
                        For _Xaxis = 0 To _WaveLeft.Length - 1
                            ' Each magnitude is divided by the sample rate in place (ar is 1)
                            ' while the first largest bin is tracked. That bin's index plus one,
                            ' times the bin width, becomes the frequency; index 99 with 21.5 Hz
                            ' bins gives about 2153 Hz.
                            _WaveLeft(_Xaxis) = _WaveLeft(_Xaxis) / (_SampleRate * ar)
                            If peak < _WaveLeft(_Xaxis) Then
                                peak = _WaveLeft(_Xaxis)
                                _FrequencyLeft = _Xaxis + 1
                            End If
                        Next _Xaxis
                        ' A peak under 0.3 after division reports 0 Hz.
                        If peak < 0.3 Then _FrequencyLeft = 0

                        _FrequencyLeft *= _ScaleFreqLeft

                    End If
                    If value(1) IsNot Nothing Then
                        _WaveRight = value(1)

                        _ScaleFreqRight = (_SampleRate / 2) / _WaveRight.Length
                        _FrequencyRight = 0.0#
                        peak = 0.0#
                        For _Xaxis = 0 To _WaveRight.Length - 1
                            _WaveRight(_Xaxis) = _WaveRight(_Xaxis) / (_SampleRate * 1.0#)

                            If peak < _WaveRight(_Xaxis) Then
                                peak = _WaveRight(_Xaxis)
                                _FrequencyRight = _Xaxis + 1

                            End If
                        Next _Xaxis
                        If peak < 0.3 Then _FrequencyRight = 0

                        _FrequencyRight *= _ScaleFreqRight

                    End If

                ' Any other mode is reset to 0 and both channels are cleared.
                Case Else
                    Main.ScopeMode = 0
                    _WaveLeft = Nothing
                    _WaveRight = Nothing
            End Select

            ' Repaints through PictureBox1_Paint with the new data.
            PictureBox1.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Blend stops run in the line colour from 0 to 0.4, turn yellow at 0.6 and red at 1. When
    ''' blending is off the stops are left as they were, and the draw routines use a solid brush.
    ''' </summary>
    Private Sub SetBlendColors()
        If _BrushBlend Then
            _ColorBlend.Colors = New Color() {_LineColor, _LineColor, Color.Yellow, Color.Red}
            _ColorBlend.Positions = New Single() {0.0F, 0.4F, 0.6F, 1.0F}
        End If
    End Sub

    Public Property LineColor() As Color
        Get
            Return _LineColor
        End Get
        Set(ByVal value As Color)
            ' Setting the same colour does nothing. Otherwise the scale colour and blend stops are
            ' recomputed from the new colour before repainting.
            If value = _LineColor Then Exit Property

            _LineColor = value
            _ScaleColor = RGBHSL.SetBrightness(_LineColor, SCALEDARKFACTOR)
            SetBlendColors()

            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property BrushBlend() As Boolean
        Get
            Return _BrushBlend
        End Get
        Set(ByVal value As Boolean)
            If value = _BrushBlend Then Exit Property

            _BrushBlend = value

            SetBlendColors()
            PictureBox1.Invalidate()

        End Set
    End Property
    ''' <summary>
    ''' Does not repaint; the new bar count, cursor and labels take effect at the next paint.
    ''' </summary>
    Public Property LargeSize() As Boolean
        Get
            Return _LargeSize
        End Get
        Set(ByVal value As Boolean)
            _LargeSize = value
        End Set
    End Property

    ''' <summary>
    ''' On, each view scales its traces to their own peak (auto-scale Y-axis); off, a fixed scale.
    ''' </summary>
    Public Property ScaleAmplitude() As Boolean
        Get
            Return _ScaleAmplitude
        End Get
        Set(ByVal value As Boolean)
            ' Repaints at once with the stored data, since scaling happens at draw time.
            _ScaleAmplitude = value
            PictureBox1.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Column of the red frequency cursor plus one, drawn in large size only; 0 puts it out of
    ''' sight.
    ''' </summary>
    Public Property FrequencyMarker() As Integer
        Get
            Return _FrequencyMarker
        End Get
        Set(ByVal value As Integer)
            ' The value is stored as given; the label range checks in the draw routines treat
            ' resulting columns below 0 or above 515 as out of range.
            _FrequencyMarker = value
            PictureBox1.Invalidate()
        End Set
    End Property

End Class
