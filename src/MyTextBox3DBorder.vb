Imports System.ComponentModel

''' <summary>
''' Read-only text field with a sunken 3-D border, used to show addresses and file paths. With
''' AutoSize on, the control takes the size of its text plus the border whenever Text or Font
''' changes.
''' </summary>
Public Class MyTextBox3DBorder
    Inherits UserControl

    ' Space between the border and the text, on each side.
    Private Const TEXTPADDING As Integer = 2

    ' Dark mode: the colours the designer gave, restored in light mode.
    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.UserPaint _
                 Or ControlStyles.AllPaintingInWmPaint _
                 Or ControlStyles.OptimizedDoubleBuffer _
                 Or ControlStyles.ResizeRedraw, True)
        UpdateStyles()
    End Sub

    ''' <summary>
    ''' The text shown. UserControl hides Text from the designer; this brings it back.
    ''' </summary>
    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
        End Set
    End Property

    <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Overrides Property AutoSize As Boolean
        Get
            Return MyBase.AutoSize
        End Get
        Set(value As Boolean)
            MyBase.AutoSize = value
            FitToText()
        End Set
    End Property

    Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
        Dim s As Size = TextRenderer.MeasureText(If(Text, String.Empty), Font, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine)
        Return New Size(s.Width + 2 * (SystemInformation.Border3DSize.Width + TEXTPADDING),
                        s.Height + 2 * (SystemInformation.Border3DSize.Height + TEXTPADDING))
    End Function

    ''' <summary>
    ''' With AutoSize on, sets the size the text needs.
    ''' </summary>
    Private Sub FitToText()
        If AutoSize Then Size = GetPreferredSize(Size.Empty)
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        FitToText()
        Invalidate()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        FitToText()
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.Sunken)
        r.Inflate(-(SystemInformation.Border3DSize.Width + TEXTPADDING), -SystemInformation.Border3DSize.Height)
        TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor,
                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or
                              TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
    End Sub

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

End Class
