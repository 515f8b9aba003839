' Draws a fixed-size signal-flow diagram on a control using GDI+ lines and shapes, chosen by three
' fields that callers set through properties. The Paint handler reads the fields and calls three
' helpers that draw chevrons, speakers and an "Internet" ellipse at given pixel offsets. Setting
' Channels or Loopback invalidates the control so it repaints, but setting Type does not. With
' Option Compare Text, the "Stereo" checks and the service-name cases are matched
' case-insensitively.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

Public Class AudioDiagram

    Private _Type As Integer
    Private _Channels As String
    Private _Loopback As Boolean

    Private Sub AudioDiagram_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim DrawPen As New Pen(Color.Black)
        Dim DrawBrush As New SolidBrush(Color.Black)
        Dim BackPen As New Pen(Me.BackColor)
        With e.Graphics
            .SmoothingMode = SmoothingMode.AntiAlias
            ' Type 0 draws two input lines with arrows. Stereo keeps both lines separate. Any
            ' other Channels value joins the two lines at (279,44) and sends one line out to
            ' x=345.
            If _Type = 0 Then
                If _Channels = "Stereo" Then
                    .DrawLine(DrawPen, 10, 10, 345, 10)
                    DrawArrow(e.Graphics, DrawPen, 0, 0)
                    DrawArrow(e.Graphics, DrawPen, 335, 0)
                    .DrawLine(DrawPen, 10, 77, 345, 77)
                    DrawArrow(e.Graphics, DrawPen, 0, 67)
                    DrawArrow(e.Graphics, DrawPen, 335, 67)
                Else
                    .DrawLine(DrawPen, 10, 10, 245, 10)
                    DrawArrow(e.Graphics, DrawPen, 0, 0)
                    .DrawLine(DrawPen, 10, 77, 245, 77)
                    DrawArrow(e.Graphics, DrawPen, 0, 67)
                    .DrawLine(DrawPen, 245, 10, 279, 44)
                    .DrawLine(DrawPen, 245, 77, 279, 44)
                    .DrawLine(DrawPen, 279, 44, 345, 44)
                    DrawArrow(e.Graphics, DrawPen, 335, 34)
                End If
            ElseIf _Type = 1 Then
                Dim PaintNow As Boolean
                ' PaintNow is true only when the object for the selected test service exists. It
                ' then lengthens the incoming lines from x=310 to x=359 (mono: to x=344) so they
                ' reach into the Internet ellipse, which spans x 344–416.
                Select Case Main.AudioTestService
                    Case "Source Client"
                        If Not Main.fMain.SourceClient1 Is Nothing Then PaintNow = True
                    Case "Web Server"
                        If Not Main.fMain.WebServer1 Is Nothing Then PaintNow = True
                End Select
                If _Channels = "Stereo" Then
                    ' Arrow tips are 10 pixels right and 10 pixels down from the given origin. An
                    ' arrow at (0,10) ends at (10,20), where the line starts.
                    DrawArrow(e.Graphics, DrawPen, 0, 10)
                    DrawArrow(e.Graphics, DrawPen, 0, 77)
                    If PaintNow = False Then
                        .DrawLine(DrawPen, 10, 20, 310, 20)
                        .DrawLine(DrawPen, 10, 87, 310, 87)
                    Else
                        .DrawLine(DrawPen, 10, 20, 359, 20)
                        .DrawLine(DrawPen, 10, 87, 359, 87)
                    End If
                    .DrawLine(DrawPen, 452, 20, 752, 20)
                    ' A speaker at (752,5) has its box centred on y=20, matching the line that
                    ' ends at x=752.
                    DrawSpeaker(e.Graphics, DrawPen, 752, 5)
                    .DrawLine(DrawPen, 452, 87, 752, 87)
                    DrawSpeaker(e.Graphics, DrawPen, 752, 72)
                Else
                    .DrawLine(DrawPen, 10, 20, 245, 20)
                    DrawArrow(e.Graphics, DrawPen, 0, 10)
                    .DrawLine(DrawPen, 10, 87, 245, 87)
                    DrawArrow(e.Graphics, DrawPen, 0, 77)
                    .DrawLine(DrawPen, 245, 20, 279, 54)
                    .DrawLine(DrawPen, 245, 87, 279, 55)
                    If PaintNow = False Then
                        .DrawLine(DrawPen, 279, 55, 310, 55)
                    Else
                        .DrawLine(DrawPen, 279, 55, 344, 55)
                    End If
                    .DrawLine(DrawPen, 517, 20, 752, 20)
                    DrawSpeaker(e.Graphics, DrawPen, 752, 5)
                    .DrawLine(DrawPen, 517, 87, 752, 87)
                    DrawSpeaker(e.Graphics, DrawPen, 752, 72)
                    .DrawLine(DrawPen, 483, 55, 517, 20)
                    .DrawLine(DrawPen, 483, 55, 517, 87)
                    .DrawLine(DrawPen, 452, 55, 482, 55)
                End If
                DrawInternet(e.Graphics, DrawPen, DrawBrush)
                ' Loopback first paints the segment from x=310 to 359 in the background colour to
                ' hide any extension drawn above. It then draws a bracket that goes around the
                ' ellipse from x=311 to x=452. This must run after the lines are drawn, or they
                ' would cover it.
                If _Loopback Then
                    If _Channels = "Stereo" Then
                        .DrawLine(BackPen, 310, 20, 359, 20)
                        .DrawLine(DrawPen, 311, 20, 311, 0)
                        .DrawLine(DrawPen, 311, 0, 452, 0)
                        .DrawLine(DrawPen, 452, 0, 452, 20)
                        .DrawLine(BackPen, 310, 87, 359, 87)
                        .DrawLine(DrawPen, 311, 87, 311, 107)
                        .DrawLine(DrawPen, 311, 107, 452, 107)
                        .DrawLine(DrawPen, 452, 107, 452, 87)
                    Else
                        .DrawLine(BackPen, 310, 55, 344, 55)
                        .DrawLine(DrawPen, 311, 55, 311, 107)
                        .DrawLine(DrawPen, 311, 107, 452, 107)
                        .DrawLine(DrawPen, 452, 107, 452, 55)
                    End If
                End If
            End If
        End With
        ' The pens and brush are created on every paint, so they are released here.
        DrawPen.Dispose()
        DrawBrush.Dispose()
        BackPen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws a right-pointing chevron 10 wide and 20 high with its tip at (Left1+10, Top1+10).
    ''' </summary>
    Private Sub DrawArrow(ByVal g As Graphics, ByVal p As Pen, ByVal Left1 As Integer, ByVal Top1 As Integer)
        With g
            .DrawLine(p, Left1, Top1, Left1 + 10, Top1 + 10)
            .DrawLine(p, Left1, Top1 + 20, Left1 + 10, Top1 + 10)
        End With
    End Sub

    ''' <summary>
    ''' Uses the control's Font. The ellipse sits at fixed coordinates, whatever size the control
    ''' is.
    ''' </summary>
    Private Sub DrawInternet(ByVal g As Graphics, ByVal p As Pen, ByVal b As SolidBrush)
        With g
            .DrawEllipse(p, 344, 14, 72, 80)
            .DrawString("Internet", Font, b, 360, 47)
        End With
    End Sub

    ''' <summary>
    ''' Draws a 10×20 box at (x, y+5) and a cone from x+10 to x+20 spanning y to y+30.
    ''' </summary>
    Private Sub DrawSpeaker(ByVal g As Graphics, ByVal p As Pen, ByVal x As Integer, ByVal y As Integer)
        With g
            .DrawRectangle(p, x, y + 5, 10, 20)
            .DrawLine(p, x + 10, y + 5, x + 20, y)
            .DrawLine(p, x + 10, y + 25, x + 20, y + 30)
            .DrawLine(p, x + 20, y, x + 20, y + 30)
        End With
    End Sub

    ''' <summary>
    ''' Changing Type does not call Invalidate, so the new layout appears only on the next repaint.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal value As Integer)
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' The value is only compared with "Stereo". Any other value, Nothing included, draws the mono
    ''' layout.
    ''' </summary>
    Public WriteOnly Property Channels() As String
        Set(ByVal value As String)
            _Channels = value
            Invalidate()
        End Set
    End Property


    Public WriteOnly Property Loopback() As Boolean
        Set(ByVal value As Boolean)
            _Loopback = value
            Invalidate()
        End Set
    End Property
End Class
