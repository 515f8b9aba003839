' A user control that plots a scrolling line chart of 0–100 values on a picture box and draws
' three text labels over it. Each Value assignment clamps the number, appends it to the shared
' list, trims that list to the picture box width and requests a repaint. The Paint handler then
' draws one pixel column per sample. The Resize handler must run before values arrive, since it
' sets the width and height used for trimming and scaling.
Imports System.Drawing.Drawing2D

Public Class Graph
    Private _LineColor As Color = Color.Lime
    Private _PictureBoxWidth As Integer
    Private _PictureBoxHeight As Integer
    Private _LineHeight As Integer
    Private _List As New List(Of Integer)
    Private _Text1 As String
    Private _Text2 As String
    Private _Text3 As String
    Public Sub New()
        InitializeComponent()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint, True)
        UpdateStyles()
    End Sub
    Private Sub CPUGraph_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        PictureBox1.Size = Size
        _PictureBoxWidth = PictureBox1.Width
        ' Taking 3 off the height keeps a 0 value above the bottom edge.
        _PictureBoxHeight = PictureBox1.Height - 3
    End Sub
    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim ValueOld, NewX, OldY As Integer
        Dim px As New Pen(_LineColor)
        For Valueloop = 0 To _List.Count - 1
            ' Larger values sit higher on screen: with height 100 a value of 25 gives y = 100 − 25
            ' = 75.
            _LineHeight = _PictureBoxHeight - CInt(_PictureBoxHeight * _List.Item(Valueloop) / 100)
            ' On the first sample, start the segment at its own point so no line is drawn from the
            ' top edge.
            If ValueOld = 0 AndAlso OldY = 0 Then OldY = _LineHeight
            ' ValueOld holds the previous index, which equals the previous x because NewX also
            ' starts at 0 and advances by one per sample.
            e.Graphics.DrawLine(px, ValueOld, OldY, NewX, _LineHeight)
            ValueOld = Valueloop
            OldY = _LineHeight
            NewX += 1
        Next Valueloop
        Dim SF As New StringFormat
        SF.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(_Text1, Font, Brushes.White, New Point(4, 10), SF)
        ' With far alignment, the points for Text2 and Text3 mark their right edges, while Text1
        ' is left-aligned at x 4.
        SF.Alignment = StringAlignment.Far
        e.Graphics.DrawString(_Text2, Font, Brushes.White, New Point(216, 10), SF)
        e.Graphics.DrawString(_Text3, Font, Brushes.White, New Point(312, 10), SF)
        SF.Dispose()
        px.Dispose()
    End Sub
#Disable Warning IDE1006 ' Naming Styles
    Public WriteOnly Property Value() As Integer
#Enable Warning IDE1006 ' Naming Styles
        Set(ByVal value As Integer)
            If value < 0 Then value = 0
            If value > 100 Then value = 100
            _List.Add(value)
            ' Keeps at most width − 3 samples by dropping the oldest. Before the first resize the
            ' width is 0, so every sample is removed.
            While _List.Count > 0 AndAlso _List.Count > _PictureBoxWidth - 3
                _List.RemoveAt(0)
            End While
            PictureBox1.Invalidate()
        End Set
    End Property
#Disable Warning IDE1006 ' Naming Styles
    Public WriteOnly Property Text1() As String
#Enable Warning IDE1006 ' Naming Styles
        Set(ByVal value As String)
            ' The text setters do not invalidate, so new text appears only on the next repaint.
            _Text1 = value
        End Set
    End Property
#Disable Warning IDE1006 ' Naming Styles
    Public WriteOnly Property Text2() As String
#Enable Warning IDE1006 ' Naming Styles
        Set(ByVal value As String)
            _Text2 = value
        End Set
    End Property
#Disable Warning IDE1006 ' Naming Styles
    Public WriteOnly Property Text3() As String
#Enable Warning IDE1006 ' Naming Styles
        Set(ByVal value As String)
            _Text3 = value
        End Set
    End Property
End Class
