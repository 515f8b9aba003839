' WinForms control subclasses and a menu renderer that switch between designer colors and the
' DMColors palette according to Main.IsDarkMode. Most controls share one cycle. The first time one
' becomes visible outside design mode, and its Name lacks "_no_dm", it saves its designer colors,
' applies the current mode at once and subscribes to Main.dmMain.DarkModeChangeEvent, which
' reapplies colors on every switch. The progress bar, renderer, color table, tab drawing and
' separator read Main.IsDarkMode each time they paint. Option Compare Text affects only VB string
' operators such as the separator's <> test, not the ordinal Name.Contains checks.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Public Class DMProgressBar
    Inherits ProgressBar

    Public Sub New()
        ' The mode is read only once, here. UserPaint routes painting to OnPaint below only if
        ' dark mode was on when the bar was built; otherwise the native bar draws itself for the
        ' control's whole life.
        If Main.IsDarkMode Then SetStyle(ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim rect As Rectangle = Me.ClientRectangle
        ' A pen-drawn rectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the
        ' right and bottom border lines inside the client area.
        rect.Height -= 1
        rect.Width -= 1

        Using bgBrush As New SolidBrush(DMColors.Background)
            e.Graphics.FillRectangle(bgBrush, rect)
        End Using
        Using borderPen As New Pen(DMColors.BorderColor)
            e.Graphics.DrawRectangle(borderPen, rect)
        End Using

        ' du kommer till denna punkt också om  Maximum = 0 därför blev det division med 0 om vi inte returnerar omedelbart
        If Me.Maximum < 1 Then Exit Sub

        Dim bar As Rectangle = Me.ClientRectangle
        bar.X += 1
        ' The fill is the share of Value over Maximum applied to the full client width, less 2 for
        ' the border. For example, width 200, Value 50 and Maximum 100 give 200*0.5-2 = 98 pixels.
        bar.Width = CInt(bar.Width * (CDbl(Me.Value) / CDbl(Me.Maximum))) - 2
        ' At Value 0 the formula gives -2, which is clamped to an empty bar here.
        If bar.Width < -1 Then bar.Width = 0
        bar.Y += 1
        bar.Height -= 2
        Dim GradientColor1 As Color = Color.RoyalBlue
        Dim GradientColor2 As Color = Color.DarkBlue
        ' The brush runs vertically over the whole control height. The two colors given here are
        ' replaced by the four-stop blend set below.
        Using gBrush As New Drawing2D.LinearGradientBrush(Point.Empty, New Point(0, Me.Height), GradientColor2, GradientColor1)
        Dim SurroundingColors(3) As Color
        Dim myBlend As New ColorBlend()
        SurroundingColors(0) = GradientColor2
        SurroundingColors(1) = GradientColor1
        SurroundingColors(2) = GradientColor1
        SurroundingColors(3) = GradientColor2
        myBlend.Colors = SurroundingColors
        ' GDI+ needs as many positions as colors, starting at 0 and ending at 1. These stops give
        ' dark blue at the top, a royal blue band from 20% to 30% of the height, then a fade back
        ' to dark blue at the bottom.
        myBlend.Positions = New Single() {0.0F, 0.2F, 0.3F, 1.0F}
        gBrush.InterpolationColors = myBlend
        e.Graphics.FillRectangle(gBrush, bar)
        End Using
    End Sub

End Class

Public Class DMRadioButton
    Inherits RadioButton

    ''' <summary>
    ''' Set once the designer colors are captured and the handler is attached. It stops a second
    ''' capture on later visibility changes and tells Dispose whether there is a handler to remove.
    ''' </summary>
    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                ' Originals must be saved before the first dark-mode application, or light mode
                ' would "restore" the dark colors.
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                ' Applies the current mode right away, because the event only fires on later
                ' switches.
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        ' Saved before the color assignments and written back afterwards, so those assignments
        ' leave the visual-style background setting as it was.
        Dim b As Boolean = UseVisualStyleBackColor

        If Main.IsDarkMode = False Then
            ' Light mode restores only the two colors. A font swapped in while dark stays in
            ' place.
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                ' The new font keeps the current size and style and changes only the family.
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size, Me.Font.Style)
            End If
        End If

        UseVisualStyleBackColor = b

        Me.Invalidate()

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Detaches only when VisibleChanged attached the handler, so the shared event source stops
        ' calling into this control once it is disposed.
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

''' <summary>
''' Menu and context-menu renderer. Every override and the nested color table check Main.IsDarkMode
''' while drawing, so one instance follows mode switches without being replaced.
''' </summary>
Public Class DMRendererMenuStripContextMenuStrip
    Inherits ToolStripProfessionalRenderer

    Public Sub New()
        ' ProfessionalRenderer takes its gradients, borders and dropdown background from this
        ' table instead of the system palette.
        MyBase.New(New ColorTable())
    End Sub

    Protected Overrides Sub OnRenderItemCheck(ByVal e As ToolStripItemImageRenderEventArgs)
        Dim g As Graphics = e.Graphics
        Dim color As Color = If(Not Main.IsDarkMode, SystemColors.MenuText, DMColors.Text)
        g.SmoothingMode = SmoothingMode.AntiAlias
        Using p As New Pen(color, 2.0F)
            ' The check glyph is two 2-pixel lines at fixed item coordinates, (13,11) to (17,14)
            ' to (24,6). The base check is never drawn, so its image and box do not appear.
            g.DrawLine(p, 13, 11, 17, 14)
            g.DrawLine(p, 17, 14, 24, 6)
        End Using
    End Sub

    Protected Overrides Sub OnRenderArrow(ByVal e As ToolStripArrowRenderEventArgs)
        Dim Item As ToolStripMenuItem = TryCast(e.Item, ToolStripMenuItem)

        If Item IsNot Nothing Then
            ' Only menu items have their arrow recolored. Other items keep whatever color the
            ' event args already carry, and the base class draws the arrow in every case.
            e.ArrowColor = If(Not Main.IsDarkMode, SystemColors.MenuText, DMColors.Text)
        End If

        MyBase.OnRenderArrow(e)

    End Sub

    Protected Overrides Sub OnRenderToolStripBackground(ByVal e As ToolStripRenderEventArgs)
        ' The strip's BackColor is reassigned on every background paint, so it follows the current
        ' mode before the base class fills it.
        e.ToolStrip.BackColor = If(Not Main.IsDarkMode, SystemColors.Menu, DMColors.Menu)
        MyBase.OnRenderToolStripBackground(e)
    End Sub

    Protected Overrides Sub OnRenderItemText(ByVal e As ToolStripItemTextRenderEventArgs)
        Dim paint As Boolean
        Dim dmFont As Font = Nothing

        If e.Item.Enabled Then
            If (Main.IsDarkMode = True) Then
                ' True when the item's text color is Red, DarkRed, Blue or DarkBlue, which then
                ' shows in the highlight color. System.Drawing color equality also compares how a
                ' color was made, so an ARGB-built red does not count as Color.Red.
                If Not (e.TextColor <> Color.Red AndAlso e.TextColor <> Color.DarkRed AndAlso e.TextColor <> Color.Blue) OrElse e.TextColor = Color.DarkBlue Then
                    e.TextColor = DMColors.Button_Lable_Highlight
                    If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                        ' A new font is built per call, and only the family changes. The style is
                        ' not copied, so bold or italic text drawn here comes out regular.
                        dmFont = New Font(DarkMode.DMFont, e.TextFont.Size)
                        e.TextFont = dmFont
                    End If
                Else
                    e.TextColor = DMColors.Text
                    If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                        dmFont = New Font(DarkMode.DMFont, e.TextFont.Size)
                        e.TextFont = dmFont
                    End If
                End If
                paint = True
            End If
        Else
            If (Main.IsDarkMode = True) Then
                ' Disabled items are recolored only in dark mode. In light mode the base renderer
                ' draws them with its usual disabled look.
                e.TextColor = DMColors.TextDisabled
                paint = True
            End If
        End If

        If paint Then
            ' Text drawn here bypasses the base renderer completely, which lets the chosen color
            ' and font take effect.
            TextRenderer.DrawText(e.Graphics, e.Text, e.TextFont, e.TextRectangle, e.TextColor, e.TextFormat)
            ' The per-call font is disposed only after DrawText has used it.
            If dmFont IsNot Nothing Then dmFont.Dispose()
        Else
            MyBase.OnRenderItemText(e)
        End If
    End Sub

    ''' <summary>
    ''' With no base call, no image-margin band is painted and the dropdown background shows through
    ''' under the check column.
    ''' </summary>
    Protected Overrides Sub OnRenderImageMargin(ByVal e As ToolStripRenderEventArgs)
        ' Gör inget för att ta bort bockgrafik bakgrund
    End Sub

    Private Class ColorTable
        Inherits ProfessionalColorTable

        Public Overrides ReadOnly Property ToolStripDropDownBackground() As Color
            Get
                ' Each property is read at render time, so dark mode gets DMColors values and
                ' light mode gets system colors or the fixed ARGB shades.
                Return If(Not Main.IsDarkMode, SystemColors.MenuBar, DMColors.Menu)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelectedGradientBegin() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(194, 224, 255), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelectedGradientEnd() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(194, 224, 255), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemSelected() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(194, 224, 255), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientBegin() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(252, 252, 252), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientMiddle() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(247, 247, 247), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemPressedGradientEnd() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(250, 250, 250), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuBorder() As Color
            Get
                Return If(Not Main.IsDarkMode, Color.FromArgb(128, 128, 128), DMColors.Control)
            End Get
        End Property

        Public Overrides ReadOnly Property MenuItemBorder() As Color
            Get
                Return If(Not Main.IsDarkMode, SystemColors.Highlight, DMColors.Control)
            End Get
        End Property
    End Class

End Class

Public Class DMRichTextBox
    Inherits RichTextBox

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalBorderStyle As BorderStyle
    ''' <summary>
    ''' Per-side thickness of the custom frame. WmNccalcsize writes it and WmNcpaint reads it to
    ''' find the area it must leave unpainted.
    ''' </summary>
    Private BorderRect As RECT

    Private Sub Me_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            ' Same one-time capture and subscription as the other controls, with BorderStyle also
            ' saved so light mode can restore it.
            If Me._Flag = False Then
                _Flag = True
                _OriginalBackColor = BackColor
                _OriginalForeColor = ForeColor
                _OriginalBorderStyle = BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()

        If Main.IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            ' Special-named boxes get plain black and white and no font change.
            If Me.Name.Contains("_special_dm_1") Then ' Denna förutsätter att BorderStyle = Fixedsingle i designer
                Me.BackColor = Color.Black
                Me.ForeColor = Color.White
                Me.BorderStyle = BorderStyle.None
            Else
                Me.BackColor = DMColors.Background
                Me.ForeColor = DMColors.Text
                If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                    Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
                End If
                Me.BorderStyle = BorderStyle.None
            End If
        End If

        Try
            ' Reading Handle creates the native window if it does not exist yet. Any failure of
            ' the theme call is ignored, and the repaint below still happens.
            DarkMode.SetWindowTheme(Me.Handle, Main.IsDarkMode)
        Catch ex As Exception

        End Try

        Invalidate()

    End Sub

    ' =============================
    ' Denna kod tar bort extra ram som dyker upp om TextBox.BorderStyle = FixedSingle
    ' =============================
    Public Structure RECT
        ''' <summary>
        ''' Member order matches the Win32 RECT of four 32-bit values. VB structures use sequential
        ''' layout by default, so the marshalling calls below can copy them directly.
        ''' </summary>
        Public Left, Top As Integer
        Public Right, Bottom As Integer
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.Left = left
            Me.Top = top
            Me.Right = right
            Me.Bottom = bottom
        End Sub
    End Structure
    Public Structure NCCALCSIZE_PARAMS
        ''' <summary>
        ''' After default processing, the first rectangle holds the client area that WmNccalcsize
        ''' shrinks. lppos is carried through unchanged.
        ''' </summary>
        Public rgrc0 As RECT
        Public rgrc1 As RECT
        Public rgrc2 As RECT
        Public lppos As IntPtr
    End Structure
    <Runtime.InteropServices.DllImport("user32.dll")>
    Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function
    <Runtime.InteropServices.DllImport("user32.dll")>
    Public Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("user32.dll")>
    Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
    End Function
    <Runtime.InteropServices.DllImport("gdi32.dll")>
    Public Shared Function ExcludeClipRect(ByVal hdc As IntPtr, ByVal nLeftRect As Integer, ByVal nTopRect As Integer _
        , ByVal nRightRect As Integer, ByVal nBottomRect As Integer) As Integer
    End Function

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The non-client messages are taken over only in dark mode. In light mode every message
        ' goes straight to the base control, so its normal border is kept.
        If Main.IsDarkMode = True Then
            Try
                Select Case m.Msg
                    ' Routed to the non-client paint handler below.
                    Case &H85
                        WmNcpaint(m)
                    ' Routed to the non-client size handler below.
                    Case &H83
                        WmNccalcsize(m)
                    Case Else
                        MyBase.WndProc(m)
                End Select
            Catch ex As Exception

            End Try
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ' Remove the extra border around of RichTextBoxStyle.BorderStyle = FixedSingle
    Private Sub WmNccalcsize(ByRef m As Message)
        ' The base control first computes its own client area. This method then trims that result
        ' further.
        MyBase.WndProc(m)
        Dim NCParam As NCCALCSIZE_PARAMS = New NCCALCSIZE_PARAMS()
        Dim WindowRect As RECT
        Dim ClientRect As RECT
        ' A zero WParam means LParam points to a single RECT. Otherwise it points to the larger
        ' parameter block, whose first rectangle is the one to adjust.
        If m.WParam = IntPtr.Zero Then
            WindowRect = CType(Marshal.PtrToStructure(m.LParam, GetType(RECT)), RECT)
        Else
            NCParam = CType(Marshal.PtrToStructure(m.LParam, GetType(NCCALCSIZE_PARAMS)), NCCALCSIZE_PARAMS)
            WindowRect = NCParam.rgrc0
        End If
        ClientRect = WindowRect
        ' One pixel is taken from each side. For example, a client of (100,50)-(300,150) becomes
        ' (101,51)-(299,149), and BorderRect becomes (1,1,1,1).
        ClientRect.Left += 1
        ClientRect.Top += 1
        ClientRect.Right -= 1
        ClientRect.Bottom -= 1
        BorderRect = New RECT(ClientRect.Left - WindowRect.Left, ClientRect.Top - WindowRect.Top, WindowRect.Right - ClientRect.Right, WindowRect.Bottom - ClientRect.Bottom)
        If m.WParam = IntPtr.Zero Then
            ' The adjusted rectangle is written back into the caller's memory in the same shape it
            ' was read in.
            Marshal.StructureToPtr(ClientRect, m.LParam, False)
        Else
            NCParam.rgrc0 = ClientRect
            Marshal.StructureToPtr(NCParam, m.LParam, False)
        End If
        m.Result = New IntPtr(&H300)
    End Sub

    Private Sub WmNcpaint(ByRef m As Message)
        ' The base non-client paint runs first, so this border is drawn over whatever it produced.
        MyBase.WndProc(m)
        Dim WindowRect As RECT
        GetWindowRect(Me.Handle, WindowRect)
        ' Converts the screen rectangle to window-relative coordinates. A window at
        ' (100,50)-(300,150) becomes (0,0)-(200,100), then (1,1)-(199,99) after the BorderRect
        ' inset.
        WindowRect.Right -= WindowRect.Left
        WindowRect.Bottom -= WindowRect.Top
        WindowRect.Top = 0
        WindowRect.Left = 0
        WindowRect.Left += BorderRect.Left
        WindowRect.Top += BorderRect.Top
        WindowRect.Right -= BorderRect.Right
        WindowRect.Bottom -= BorderRect.Bottom
        Dim DC As IntPtr = GetWindowDC(Me.Handle)
        ' The inner area is excluded from the clip, so the Clear below colors only the outer
        ' border ring.
        ExcludeClipRect(DC, WindowRect.Left, WindowRect.Top, WindowRect.Right, WindowRect.Bottom)
        ' The Graphics is disposed before ReleaseDC, so the window DC is released only after
        ' drawing has finished with it.
        Using Graphics As Graphics = System.Drawing.Graphics.FromHdc(DC)
            Graphics.Clear(DMColors.BorderColor)
        End Using
        ReleaseDC(Me.Handle, DC)
        m.Result = IntPtr.Zero
    End Sub
    ' =============================
    ' Slut på koden som tar bort extra ram som dyker upp om TextBox.BorderStyle = FixedSingle
    ' =============================

End Class

Public Class DMStatusStrip
    Inherits StatusStrip

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

    Public Sub New()
        _Flag = False
    End Sub

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Visible Then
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
            ' Dark mode uses the palette's transparent color for the strip background. Unlike the
            ' text boxes, nothing here calls Invalidate.
            Me.BackColor = DMColors.Transparent
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
        End If

    End Sub

End Class

Public Class DMTabControl
    Inherits TabControl

    ''' <summary>
    ''' Used in the tab-strip clip width, where it cancels with the literal 5.
    ''' </summary>
    Private Const MARGIN As Integer = 5

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    ''' <summary>
    ''' The colors currently given to every page. The mode handler sets them, and DrawControl falls
    ''' back on _BackColor when no tab is selected.
    ''' </summary>
    Private _BackColor As Color
    Private _ForeColor As Color

    Public Sub New()
        ' UserPaint lets DrawControl draw the whole control, and ResizeRedraw repaints it on every
        ' resize.
        SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer _
                 Or ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                ' The first page's designer colors become the light-mode colors for every page.
                ' This requires at least one page when the control first becomes visible, since
                ' TabPages(0) throws on an empty collection.
                _OriginalBackColor = Me.TabPages(0).BackColor
                _OriginalForeColor = Me.TabPages(0).ForeColor
                ' sätt TabPage färg enligt design
                For Each T As TabPage In Me.TabPages
                    T.BackColor = _OriginalBackColor
                    T.ForeColor = _OriginalForeColor
                Next
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub DMTabControl_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles Me.ControlAdded
        ' Runs for every added child, even before the first capture, so a newly added page picks
        ' up the current colors at once.
        dmMain_DarkModeChangeEvent()
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        If Main.IsDarkMode = False Then
            _BackColor = _OriginalBackColor
            _ForeColor = _OriginalForeColor
        Else
            _BackColor = DMColors.Background
            _ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                ' Only the control font is replaced. Pages draw their tab text with their own Font
                ' in DrawTab.
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
        End If

        For Each T As TabPage In Me.TabPages
            T.BackColor = _BackColor
            T.ForeColor = _ForeColor
        Next

        Me.Invalidate()

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        DrawControl(e.Graphics)
    End Sub

    Friend Sub DrawControl(ByVal g As Graphics)
        If Not Me.Visible Then Exit Sub

        Dim colorBorderColor As Color = If(Not Main.IsDarkMode, Color.FromArgb(220, 220, 220), DMColors.BorderColor)
        Dim colorTabSelected As Color = If(Not Main.IsDarkMode, Color.FromArgb(250, 250, 250), DMColors.TabSelected)

        ' The selected page's color wins over the stored color, so the background matches the
        ' visible page.
        Dim colorBackground As Color = Me._BackColor
        If Me.SelectedTab IsNot Nothing Then
            colorBackground = Me.SelectedTab.BackColor
        End If

        Dim border = SystemInformation.Border3DSize.Width

        Dim bg = Me.ClientRectangle
        Dim r = Me.DisplayRectangle
        Using bgBrush As New SolidBrush(colorBackground)
            g.FillRectangle(bgBrush, bg)
        End Using
        ' Grows the page area by the 3D border width so the frame line sits just outside the page.
        r.Inflate(border, border)
        Using borderPen As New Pen(colorBorderColor)
            g.DrawRectangle(borderPen, r)
        End Using

        Dim oClip = g.Clip

        ' The clip spans the full control height but only the frame's horizontal extent, keeping
        ' tab shapes from drawing past its right edge. The original clip is put back afterwards.
        Dim tabStripRect = New Rectangle(r.Left, bg.Top, r.Width + MARGIN - 5, bg.Height)

        g.SetClip(tabStripRect)

        For i = 0 To Me.TabCount - 1
            DrawTab(g, Me.TabPages(i), i, colorBorderColor, colorTabSelected)
        Next

        g.Clip = oClip
    End Sub

    Private Sub DrawTab(ByVal g As Graphics, ByVal tabPage As TabPage, ByVal nIndex As Integer,
                        ByVal BorderColor As Color, ByVal TabSelectedColor As Color)

        Dim tabBounds As Rectangle = Me.GetTabRect(nIndex)

        Dim tabPoints(6) As Point
        ' Seven points form a closed tab with 3-pixel beveled top corners. The selected tab's top
        ' edge sits one pixel higher, at Top-1 instead of Top.
        If Me.SelectedIndex = nIndex Then
            tabPoints(0) = New Point(tabBounds.Left, tabBounds.Bottom)
            tabPoints(1) = New Point(tabBounds.Left, tabBounds.Top + 2)
            tabPoints(2) = New Point(tabBounds.Left + 3, tabBounds.Top - 1)
            tabPoints(3) = New Point(tabBounds.Right - 3, tabBounds.Top - 1)
            tabPoints(4) = New Point(tabBounds.Right, tabBounds.Top + 2)
            tabPoints(5) = New Point(tabBounds.Right, tabBounds.Bottom)
            tabPoints(6) = New Point(tabBounds.Left, tabBounds.Bottom)
        Else
            tabPoints(0) = New Point(tabBounds.Left, tabBounds.Bottom)
            tabPoints(1) = New Point(tabBounds.Left, tabBounds.Top + 3)
            tabPoints(2) = New Point(tabBounds.Left + 3, tabBounds.Top)
            tabPoints(3) = New Point(tabBounds.Right - 3, tabBounds.Top)
            tabPoints(4) = New Point(tabBounds.Right, tabBounds.Top + 3)
            tabPoints(5) = New Point(tabBounds.Right, tabBounds.Bottom)
            tabPoints(6) = New Point(tabBounds.Left, tabBounds.Bottom)
        End If

        If Me.SelectedIndex = nIndex Then
            Using br As New SolidBrush(TabSelectedColor)
                g.FillPolygon(br, tabPoints)
            End Using
        Else
            Using br As New SolidBrush(tabPage.BackColor)
                g.FillPolygon(br, tabPoints)
            End Using
        End If

        Using borderPen As New Pen(BorderColor)
            g.DrawPolygon(borderPen, tabPoints)
        End Using

        If Me.SelectedIndex = nIndex Then
            Using p As New Pen(TabSelectedColor)
                ' Four lines from Bottom-1 to Bottom+2 in the selected color paint over the
                ' outline's bottom edge and the frame line, so the selected tab appears joined to
                ' its page.
                g.DrawLine(p, tabBounds.Left + 1, tabBounds.Bottom - 1, tabBounds.Right - 1, tabBounds.Bottom - 1)
                g.DrawLine(p, tabBounds.Left + 1, tabBounds.Bottom + 0, tabBounds.Right - 1, tabBounds.Bottom + 0)
                g.DrawLine(p, tabBounds.Left + 1, tabBounds.Bottom + 1, tabBounds.Right - 1, tabBounds.Bottom + 1)
                g.DrawLine(p, tabBounds.Left + 1, tabBounds.Bottom + 2, tabBounds.Right - 1, tabBounds.Bottom + 2)
            End Using

            ' Together with the +2 below, the selected tab's text box ends up unmoved, while other
            ' tabs' text drops 2 pixels. For example, with tab Y=2, unselected text uses Y=4 and
            ' selected text uses Y=2.
            tabBounds.Y -= 2
        End If

        tabBounds.Y += 2

        TextRenderer.DrawText(g, tabPage.Text, tabPage.Font, tabBounds, tabPage.ForeColor,
                              TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter _
                              Or TextFormatFlags.NoPrefix)
    End Sub

End Class

Public Class DMTextBox
    Inherits TextBox

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If Me._Flag = False Then
                _Flag = True
                _OriginalBackColor = BackColor
                _OriginalForeColor = ForeColor
                _OriginalBorderStyle = BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()

        If Main.IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            If Me.Name.Contains("_special_dm_1") Then
                Me.BackColor = Color.Black
                Me.ForeColor = Color.White
                ' Dark mode forces FixedSingle for every text box. Light mode puts back the saved
                ' designer style.
                Me.BorderStyle = BorderStyle.FixedSingle
            Else
                Me.BackColor = DMColors.Background
                Me.ForeColor = DMColors.Text
                If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                    Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
                End If
                Me.BorderStyle = BorderStyle.FixedSingle
            End If
        End If

        Try
            ' Same ignored-failure theme call as the rich text box. Reading Handle creates the
            ' window if needed.
            DarkMode.SetWindowTheme(Me.Handle, Main.IsDarkMode)
        Catch ex As Exception

        End Try

        Me.Invalidate()

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Detaches only when the handler was attached, so a disposed box is no longer called on
        ' mode switches.
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Public Class DMToolStripSeparator
    Inherits ToolStripSeparator

    Private _Text As String
    Private _NoShowLine As Boolean

    ''' <summary>
    ''' The label shown centered on the separator. An empty string leaves the separator line
    ''' untouched.
    ''' </summary>
    Public Property Text1() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            _Text = Value
        End Set
    End Property

    Public Property NoShowLine() As Boolean
        Get
            Return _NoShowLine
        End Get
        Set(ByVal Value As Boolean)
            _NoShowLine = Value
        End Set
    End Property

    Public Sub New()
        _Text = String.Empty
        _NoShowLine = False
        ' With AutoSize off, the designer's width and height decide how much room the label has.
        AutoSize = False
    End Sub

    Private Sub MyToolStripSeparator_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim colorMenu As Color = If(Not Main.IsDarkMode, SystemColors.Control, DMColors.Control)
        Dim colorText As Color = If(Not Main.IsDarkMode, SystemColors.ControlText, DMColors.Text)

        Dim rectWidth As Single = e.Graphics.MeasureString(_Text, Font).Width
        Dim strFormat As StringFormat = New StringFormat()
        strFormat.Alignment = StringAlignment.Center
        strFormat.LineAlignment = StringAlignment.Center
        If _NoShowLine = False Then
            ' For example, width 200 and text width 60 give leftMargin 70. The fill then covers x
            ' 67 to 133, three pixels past each side of the text, and the line stays visible on
            ' both sides.
            Dim leftMargin As Integer = CInt((Me.Width - rectWidth) / 2.0F)
            ' Om _Text <> Tom, måla hela området i menyns bakgrundsfärg för att ta bort linje
            ' Detta gör så att även omgivande linjer kan ritas
            If _Text <> String.Empty Then
                e.Graphics.FillRectangle(New SolidBrush(colorMenu),
                                         New Rectangle(leftMargin - 3, 0, Me.Width - leftMargin * 2 + 6, Me.Height))
            End If
        Else
            ' NoShowLine fills the whole item, hiding the line whether or not there is text.
            e.Graphics.FillRectangle(New SolidBrush(colorMenu),
                                     New Rectangle(0, 0, Me.Width, Me.Height))
        End If
        ' The text is centered in the full item rectangle, matching the centered gap cleared
        ' above.
        e.Graphics.DrawString(_Text, Me.Font, New SolidBrush(colorText),
                              New Rectangle(0, 0, Me.Width, Me.Height), strFormat)

    End Sub

End Class

Public Class DMTrackBar
    Inherits TrackBar

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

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
            ' The track bar only swaps colors and font. There is no theme call and no explicit
            ' repaint.
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
        End If

    End Sub

End Class

Public Class DMTreeView
    Inherits TreeView

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color

    Public Sub New()
        _Flag = False
    End Sub

    Private Sub DMTreeView_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        ' Denna rör sig först när funktioner som raderar och lägger till nya TreeView Nodes anropas.
        Me_VisibleChanged()
    End Sub

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Exit Sub
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = BackColor
                _OriginalForeColor = ForeColor
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        ' Sätt standard färg först
        BackColor = DMColors.Background
        ForeColor = DMColors.Text

        If Main.IsDarkMode = False Then
            BackColor = _OriginalBackColor
            ForeColor = _OriginalForeColor
        Else
            BackColor = DMColors.Background
            ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DarkMode.DMFont) = False Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
        End If

        Try
            ' Handle creation and theme failures are ignored here, as in the text boxes.
            DarkMode.SetWindowTheme(Me.Handle, Main.IsDarkMode)
        Catch ex As Exception

        End Try

        Me.Invalidate()

    End Sub

End Class
