Imports System.ComponentModel.Design

''' <summary>
''' Draws a scrolling graph of readings clamped to 0 to 100 on a black panel, with three text labels
''' along the top. Each Value assignment adds a reading while plotting is on and redraws everything
''' into an off-screen buffer. It then invalidates the control, so OnPaint only copies that buffer
''' to the screen. The buffer is reallocated on every resize, and turning plotting off empties the
''' history.
''' </summary>
Public Class Graph

    Private GraphicManager As BufferedGraphicsContext
    Private ManagedBackBuffer As BufferedGraphics

    Private _LineColor As Color = Color.Lime
    Private _LineHeight As Integer
    ''' <summary>
    ''' Readings in arrival order, oldest first; each one becomes one pixel column of the trace.
    ''' </summary>
    Private _List As New List(Of Integer)
    Private _Text1 As String
    Private _Text2 As String
    Private _Text3 As String
    Private _Plot As Boolean

    Public Sub New()

        InitializeComponent()

        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, False)
        SetStyle(ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint, True)

        GraphicManager = BufferedGraphicsManager.Current
        ' Allocates the first buffer here, so OnPaint always has one to render.
        Me_Resize(Nothing, Nothing)

        DoubleBuffered = True

    End Sub

#Region "Overrides"

    Private Sub Me_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire while InitializeComponent sets the size, which is before the constructor
        ' assigns the manager.
        If GraphicManager Is Nothing Then Return
        If ManagedBackBuffer IsNot Nothing Then ManagedBackBuffer.Dispose()

        GraphicManager.MaximumBuffer = New Size(Width + 1, Height + 1)
        ' The old buffer fits the old dimensions, so a buffer matching the current size is taken
        ' on every resize.
        Using target As Graphics = CreateGraphics()
            ManagedBackBuffer = GraphicManager.Allocate(target, New Rectangle(0, 0, Width, Height))
        End Using

        DrawToBuffer()
    End Sub

    Private Sub Me_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If ManagedBackBuffer IsNot Nothing Then ManagedBackBuffer.Dispose()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        ManagedBackBuffer.Render(g)
    End Sub

    Private Sub DrawToBuffer()

        Dim g As Graphics = ManagedBackBuffer.Graphics
        ' The whole picture is redrawn from scratch on each call.
        g.Clear(Color.Black)

        Using brWhite As New SolidBrush(Color.White)
            Using sf As New StringFormat
                sf.LineAlignment = StringAlignment.Center
                g.DrawString(_Text1, Font, brWhite, New Point(4, 10), sf)
                ' From here on the text is right-aligned, so Text2 ends at x 216 and Text3 ends at
                ' x 312.
                sf.Alignment = StringAlignment.Far
                g.DrawString(_Text2, Font, brWhite, New Point(216, 10), sf)
                g.DrawString(_Text3, Font, brWhite, New Point(312, 10), sf)
            End Using
        End Using

        If _Plot Then
            Using pn As New Pen(_LineColor)
                Dim x As Integer
                Dim ox As Integer
                Dim oy As Integer
                Dim s As Integer
                For x = 0 To _List.Count - 1
                    ' Maps 0 to the bottom row and 100 to the top; with Height 93, a reading of 50
                    ' gives 91 - CInt(45.5) = 45.
                    _LineHeight = Height - 2 - CInt((Height - 2) * _List.Item(x) / 100)
                    ' For the first point the segment starts at its own height, so no line runs up
                    ' from the corner.
                    If ox = 0 AndAlso oy = 0 Then oy = _LineHeight
                    g.DrawLine(pn, ox, oy, s, _LineHeight)
                    ox = x
                    oy = _LineHeight
                    s += 1
                Next
            End Using
        End If
        ' Queues a paint, so OnPaint copies the finished buffer to the screen.
        Invalidate()
    End Sub

    Public WriteOnly Property Value As Integer
        Set(value As Integer)
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            If _Plot Then
                _List.Add(value)
                ' Keeps at most Width - 3 readings by dropping the oldest, which scrolls the trace
                ' left; at width 444 it holds 441.
                While _List.Count > 0 AndAlso _List.Count > Width - 3
                    _List.RemoveAt(0)
                End While
            End If
            ' Redraws even when not plotting, which also shows any new label text.
            DrawToBuffer()
        End Set
    End Property
    Public WriteOnly Property Text1 As String
        Set(value As String)
            ' Labels only appear after the next Value, turning Plot off, or a resize.
            _Text1 = value
        End Set
    End Property
    Public WriteOnly Property Text2 As String
        Set(value As String)
            _Text2 = value
        End Set
    End Property
    Public WriteOnly Property Text3 As String
        Set(value As String)
            _Text3 = value
        End Set
    End Property
    Public WriteOnly Property Plot As Boolean
        Set(value As Boolean)
            _Plot = value
            ' Turning plotting on changes nothing until the next Value arrives.
            If Not _Plot Then
                _List.Clear()
                DrawToBuffer()
            End If
        End Set
    End Property

#End Region

End Class
