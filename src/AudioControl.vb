' Draws a signal-routing diagram on the control's surface from lines, arrow heads, speaker icons
' and an ellipse labelled "Internet". The Paint handler picks a layout from _Type (0 or 1) and
' _Channels ("Stereo", "Mono" or "MonoBoth"). For type 1 it also uses _Loopback and whether the
' object matching AudioTestService exists. The Channels and Loopback setters store the value and
' call Invalidate so the next paint uses it. Under Option Compare Text the channel names match
' regardless of case, and a _Type other than 0 or 1 draws nothing.
Option Compare Text

Imports System.Drawing.Drawing2D

Public Class AudioControl

    Private _Type As Integer
    Private _Channels As String
    Private _Loopback As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub AudioControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Starts False and stays False when AudioTestService matches neither case.
        Dim DrawSpeakers As Boolean

        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        If _Type = 0 Then

            ' Type 0
            ' Source Client ==> Audio Device
            ' Audio Device ==> Web Server

            If _Channels = "Stereo" Then

                ' Two parallel channels at y 10 and y 77, each with an arrow head at both ends. An
                ' arrow placed at (0,0) has its tip at (10,10), where the line starts.
                e.Graphics.DrawLine(Type_1_Pen, 10, 10, 345, 10)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 0)
                DrawArrow(e.Graphics, Type_1_Pen, 335, 0)

                e.Graphics.DrawLine(Type_1_Pen, 10, 77, 345, 77)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 67)
                DrawArrow(e.Graphics, Type_1_Pen, 335, 67)

            ElseIf _Channels = "Mono" Then

                e.Graphics.DrawLine(Type_1_Pen, 10, 10, 245, 10)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 0)

                e.Graphics.DrawLine(Type_1_Pen, 10, 77, 245, 77)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 67)

                ' Both inputs meet at (279,44), roughly midway between y 10 and y 77, and continue
                ' as one line whose arrow at (335,34) points to (345,44).
                e.Graphics.DrawLine(Type_1_Pen, 245, 10, 279, 44)
                e.Graphics.DrawLine(Type_1_Pen, 245, 77, 279, 44)
                e.Graphics.DrawLine(Type_1_Pen, 279, 44, 345, 44)
                DrawArrow(e.Graphics, Type_1_Pen, 335, 34)

            ElseIf _Channels = "MonoBoth" Then

                ' One line at y 44 with an arrow head at each end.
                DrawArrow(e.Graphics, Type_1_Pen, 0, 34)
                e.Graphics.DrawLine(Type_1_Pen, 10, 44, 345, 44)
                DrawArrow(e.Graphics, Type_1_Pen, 335, 34)

            End If

        ElseIf _Type = 1 Then

            ' Type 1
            ' Source Client Or Web Server ==> Audio Device
            ' Audio Device ==> Speakers
            ' Audio Device ==> Web Server

            Select Case AudioTestService
                Case "Source Client"
                    DrawSpeakers = (fMain.SourceClient1 IsNot Nothing)
                Case "Web Server"
                    DrawSpeakers = (fMain.WebServer1 IsNot Nothing)
            End Select

            If _Channels = "Stereo" Then

                DrawArrow(e.Graphics, Type_1_Pen, 0, 10)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 77)

                ' Without speakers the lines stop at x 310. With them they reach x 359, inside the
                ' Internet ellipse, which spans x 344 to 416.
                If Not DrawSpeakers Then
                    e.Graphics.DrawLine(Type_1_Pen, 10, 20, 310, 20)
                    e.Graphics.DrawLine(Type_1_Pen, 10, 87, 310, 87)
                Else
                    e.Graphics.DrawLine(Type_1_Pen, 10, 20, 359, 20)
                    e.Graphics.DrawLine(Type_1_Pen, 10, 87, 359, 87)
                End If

                ' The output side runs from x 452 to the speaker at x 752. DrawSpeaker with y 5
                ' draws its box from y 10 to y 30, centred on the line at y 20.
                e.Graphics.DrawLine(Type_1_Pen, 452, 20, 752, 20)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 5)

                e.Graphics.DrawLine(Type_1_Pen, 452, 87, 752, 87)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 72)

            ElseIf _Channels = "Mono" Then

                e.Graphics.DrawLine(Type_1_Pen, 10, 20, 245, 20)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 10)

                e.Graphics.DrawLine(Type_1_Pen, 10, 87, 245, 87)
                DrawArrow(e.Graphics, Type_1_Pen, 0, 77)

                ' The two inputs merge at x 279 and continue as one line at y 55, between the
                ' channel rows at 20 and 87.
                e.Graphics.DrawLine(Type_1_Pen, 245, 20, 279, 54)
                e.Graphics.DrawLine(Type_1_Pen, 245, 87, 279, 55)

                If Not DrawSpeakers Then
                    e.Graphics.DrawLine(Type_1_Pen, 279, 55, 310, 55)
                Else
                    e.Graphics.DrawLine(Type_1_Pen, 279, 55, 344, 55)
                End If

                e.Graphics.DrawLine(Type_1_Pen, 517, 20, 752, 20)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 5)
                e.Graphics.DrawLine(Type_1_Pen, 517, 87, 752, 87)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 72)

                ' On the output side a single line at y 55 splits at x 483 to feed both speaker
                ' rows.
                e.Graphics.DrawLine(Type_1_Pen, 483, 55, 517, 20)
                e.Graphics.DrawLine(Type_1_Pen, 483, 55, 517, 87)
                e.Graphics.DrawLine(Type_1_Pen, 452, 55, 482, 55)

            ElseIf _Channels = "MonoBoth" Then
                DrawArrow(e.Graphics, Type_1_Pen, 0, 44)

                If Not DrawSpeakers Then
                    e.Graphics.DrawLine(Type_1_Pen, 10, 55, 310, 55)
                Else
                    e.Graphics.DrawLine(Type_1_Pen, 10, 55, 344, 55)
                End If

                e.Graphics.DrawLine(Type_1_Pen, 517, 20, 752, 20)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 5)
                e.Graphics.DrawLine(Type_1_Pen, 517, 87, 752, 87)
                DrawSpeaker(e.Graphics, Type_1_Pen, 752, 72)

                e.Graphics.DrawLine(Type_1_Pen, 483, 55, 517, 20)
                e.Graphics.DrawLine(Type_1_Pen, 483, 55, 517, 87)
                e.Graphics.DrawLine(Type_1_Pen, 452, 55, 482, 55)
            End If

            ' Drawn after the lines, so the ellipse outline sits over the lines that enter it.
            DrawInternet(e.Graphics, Type_1_Pen, Type_1_SB)

            ' Loopback repaints the segments that entered the ellipse in the background colour. It
            ' then routes the signal around the ellipse (y 14 to 94) along y 0 and/or y 107,
            ' rejoining at x 452.
            If _Loopback Then
                ' Created on each loopback paint and released at the end of the block.
                Dim b As Pen = New Pen(BackColor)

                If _Channels = "Stereo" Then

                    e.Graphics.DrawLine(b, 312, 20, 359, 20)
                    e.Graphics.DrawLine(b, 312, 87, 359, 87)

                    e.Graphics.DrawLine(Type_1_Pen, 311, 20, 311, 0)
                    e.Graphics.DrawLine(Type_1_Pen, 311, 0, 452, 0)
                    e.Graphics.DrawLine(Type_1_Pen, 452, 0, 452, 20)

                    e.Graphics.DrawLine(Type_1_Pen, 311, 87, 311, 107)
                    e.Graphics.DrawLine(Type_1_Pen, 311, 107, 452, 107)
                    e.Graphics.DrawLine(Type_1_Pen, 452, 107, 452, 87)

                Else
                    ' Mono layouts have only one centre line, so only the lower detour along y 107
                    ' is drawn.
                    e.Graphics.DrawLine(b, 312, 55, 343, 55)
                    e.Graphics.DrawLine(Type_1_Pen, 311, 55, 311, 107)
                    e.Graphics.DrawLine(Type_1_Pen, 311, 107, 452, 107)
                    e.Graphics.DrawLine(Type_1_Pen, 452, 107, 452, 55)
                End If

                b.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Draws two strokes forming a "&gt;" 10 wide and 20 high, with its tip at (Left1+10, Top1+10).
    ''' </summary>
    Private Sub DrawArrow(ByVal g As Graphics, ByVal p As Pen, ByVal Left1 As Integer, ByVal Top1 As Integer)

        g.DrawLine(p, Left1, Top1, Left1 + 10, Top1 + 10)
        g.DrawLine(p, Left1, Top1 + 20, Left1 + 10, Top1 + 10)

    End Sub

    ''' <summary>
    ''' The ellipse's bounding box is x 344 to 416 and y 14 to 94. The label uses the control's own
    ''' Font.
    ''' </summary>
    Private Sub DrawInternet(ByVal g As Graphics, ByVal p As Pen, ByVal b As SolidBrush)

        g.DrawEllipse(p, 344, 14, 72, 80)
        g.DrawString("Internet", Font, b, 360, 47)

    End Sub

    ''' <summary>
    ''' Draws a 10×20 box at (x, y+5) with a cone flaring out to a vertical edge at x+20 spanning y
    ''' to y+30.
    ''' </summary>
    Private Sub DrawSpeaker(ByVal g As Graphics, ByVal p As Pen, ByVal x As Integer, ByVal y As Integer)

        g.DrawRectangle(p, x, y + 5, 10, 20)
        g.DrawLine(p, x + 10, y + 5, x + 20, y)
        g.DrawLine(p, x + 10, y + 25, x + 20, y + 30)
        g.DrawLine(p, x + 20, y, x + 20, y + 30)

    End Sub

    Property Type() As Integer
        Get
            Return _Type
        End Get
        Set(ByVal Value As Integer)
            _Type = Value
        End Set
    End Property

    WriteOnly Property Channels() As String
        Set(ByVal Value As String)
            _Channels = Value
            Invalidate()
        End Set
    End Property

    WriteOnly Property Loopback() As Boolean
        Set(ByVal Value As Boolean)
            _Loopback = Value
            Invalidate()
        End Set
    End Property
End Class
