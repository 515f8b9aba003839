' Gives Windows Forms controls a dark look driven by the shared flag Main.IsDarkMode, which
' SetDarkMode derives from Main.DarkModeMode and, in follow-system mode, from the registry.
' DMColors holds the palette, and part of it switches on that flag. The first time each DM control
' subclass becomes visible at runtime, it records its light-mode colours, applies the current mode
' once and subscribes to Main.dmMain.DarkModeChangeEvent so it restyles on every change. Its
' Dispose removes that subscription. In dark mode DMComboBox also draws its own frame and
' drop-down button by handling window messages around the native painting.
Option Strict On

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports Microsoft.Win32

''' <summary>
''' The dark palette as fixed RGB values. These fields are Shared but not ReadOnly, so assigning one
''' changes the colour that every control picks up on its next restyle.
''' </summary>
Public Class DMColors
    Public Shared Black As Color = Color.FromArgb(0, 0, 0)
    Public Shared Menu As Color = Color.FromArgb(35, 35, 35)
    Public Shared Background As Color = Color.FromArgb(35, 35, 35)
    Public Shared TabSelected As Color = Color.FromArgb(52, 52, 52)
    Public Shared Control As Color = Color.FromArgb(60, 60, 60)
    Public Shared ControlLight As Color = Color.FromArgb(90, 90, 90)
    Public Shared BorderColor As Color = Color.FromArgb(110, 110, 110)
    Public Shared Text As Color = Color.FromArgb(220, 220, 220)
    Public Shared TextDisabled As Color = Color.FromArgb(170, 170, 170)
    Public Shared HighLight As Color = Color.FromArgb(0, 120, 212)
    Public Shared HighLightLight As Color = Color.FromArgb(0, 160, 252)
    Public Shared Button_Lable_Highlight As Color = Color.FromArgb(159, 197, 198)
    Public Shared GridBackgroundDisabled As Color = Color.FromArgb(90, 90, 90)
    Public Shared ButtonHighLight As Color = Color.FromArgb(95, 158, 160)

    Public Shared Transparent As Color = Color.FromArgb(0, 255, 255, 255)
    Public Shared RedBright As Color = Color.FromArgb(255, 0, 0)
    Public Shared Red As Color = Color.FromArgb(180, 0, 0)
    Public Shared RedDark As Color = Color.FromArgb(110, 0, 0)
    Public Shared Green As Color = Color.FromArgb(1, 73, 66)
    Public Shared Blue As Color = Color.FromArgb(0, 0, 180)
    Public Shared BlueDark As Color = Color.FromArgb(0, 0, 110)

    ''' <summary>
    ''' The four properties below are worked out on each read, so they follow Main.IsDarkMode at the
    ''' moment they are used. In light mode they return system, named or Main colours.
    ''' </summary>
    Public Shared ReadOnly Property GridBackColorGray As Color
        Get
            Return If(Main.IsDarkMode, GridBackgroundDisabled, SystemColors.ControlLight)
        End Get
    End Property

    Public Shared ReadOnly Property LimeGreen As Color
        Get
            Return If(Main.IsDarkMode, Color.FromArgb(200, 255, 200), Color.LimeGreen)
        End Get
    End Property

    Public Shared ReadOnly Property GridTreeHighLightLight As Color
        Get
            Return If(Main.IsDarkMode, HighLight, Main.ColorLightHighlight)
        End Get
    End Property

    Public Shared ReadOnly Property GridTreeHighLight As Color
        Get
            Return If(Main.IsDarkMode, HighLightLight, SystemColors.Highlight)
        End Get
    End Property

End Class

''' <summary>
''' A plain holder that pairs a tag string with a back colour and a fore colour; this class stores
''' them and applies neither.
''' </summary>
Public Class DMForms

    Public Sub New(DMTag As String, BackColor As Color, ForeColor As Color)
        Me._DMTag = DMTag
        Me._BackColor = BackColor
        Me._ForeColor = ForeColor
    End Sub

    Private _DMTag As String

    Public Property DMTag As String
        Set
            Me._DMTag = Value
        End Set
        Get
            Return Me._DMTag
        End Get
    End Property

    Private _BackColor As Color

    Public Property BackColor As Color
        Set
            Me._BackColor = Value
        End Set
        Get
            Return Me._BackColor
        End Get
    End Property

    Private _ForeColor As Color

    Public Property ForeColor As Color
        Set(value As Color)
            _ForeColor = value
        End Set
        Get
            Return _ForeColor
        End Get
    End Property

End Class

Public Class DarkMode

    ''' <summary>
    ''' The font family name used in dark mode. When it is Nothing or empty, each control keeps its
    ''' font; otherwise the family is replaced and the existing size is kept.
    ''' </summary>
    Public Shared DMFont As String = Nothing

    ''' <summary>
    ''' Any value of Main.DarkModeMode other than 0, 1 or 2 leaves Main.IsDarkMode unchanged.
    ''' Controls read that flag each time they restyle, so it has to be current before they do.
    ''' </summary>
    Public Shared Sub SetDarkMode()
        Select Case Main.DarkModeMode
            Case 0 'dark mode will be off
                Main.IsDarkMode = False
            Case 1 'dark mode will be on
                Main.IsDarkMode = True
            Case 2 'system determines mode
                Main.IsDarkMode = DarkMode.IsSystemDarkMode
        End Select
    End Sub

    ''' <summary>
    ''' Passes DarkMode_Explorer or LightMode_Explorer as the theme name, with no id list. Any
    ''' exception is swallowed, which leaves the window's theme as it was.
    ''' </summary>
    Public Shared Sub SetWindowTheme(Handle As IntPtr, DarkMode As Boolean)
        Try
            Native.SetWindowTheme(Handle, CStr(IIf(DarkMode = False, "LightMode_Explorer", "DarkMode_Explorer")), Nothing)
        Catch ex As Exception
            'avoid exception during designmode
        End Try
    End Sub

    ''' <summary>
    ''' Reading control.Handle creates the window if it does not exist yet. After theming, attribute
    ''' 19 is set to the four-byte value 1 or 0; attribute 20 is tried with the same value only when
    ''' that first call returns non-zero.
    ''' </summary>
    Public Shared Sub ApplySystemDarkTheme(control As Control, DarkMode As Boolean)
        Try
            SetWindowTheme(control.Handle, DarkMode)
            Try
                Dim attributes = CType(IIf(DarkMode = False, New Integer() {0}, New Integer() {1}), Integer())
                If Native.DwmSetWindowAttribute(control.Handle, 19, attributes, 4) <> 0 Then
                    Native.DwmSetWindowAttribute(control.Handle, 20, attributes, 4)
                End If
            Catch ex As Exception
                'ToolStrip throws an exception
            End Try
            ' The recursion happens only for children that have children of their own, and the
            ' recursive call themes that child first; a child with no children is not themed here.
            For Each c In control.Controls 'apply the same to all child controls
                If DirectCast(c, Control).Controls.Count <> 0 Then
                    ApplySystemDarkTheme(DirectCast(c, Control), DarkMode)
                End If
            Next
        Catch ex As Exception
            'avoid exception during designmode
        End Try
    End Sub

    ''' <summary>
    ''' Only a stored value of exactly 0 counts as dark. A missing value name yields the default -1
    ''' and a read exception keeps the initial -1, so both give False.
    ''' </summary>
    Public Shared Function IsSystemDarkMode() As Boolean
        Dim val As Integer = -1
        Try
            val = CInt(Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Themes\Personalize", "AppsUseLightTheme", -1))
        Catch ex As Exception
        End Try
        Return If(val = 0, True, False)
    End Function

End Class

Public Class DMButton
    Inherits System.Windows.Forms.Button


    ''' <summary>
    ''' _Flag becomes True on the first runtime show. It stops the originals from being captured
    ''' again on later shows and tells Dispose that a handler was added. Every DM control below uses
    ''' the same pattern.
    ''' </summary>
    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalFlatStyle As FlatStyle

    ''' <summary>
    ''' Runs on every visibility change, but the setup body runs only once, on the first show
    ''' outside design mode. A name containing _no_dm opts the control out completely, so it never
    ''' subscribes.
    ''' </summary>
    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Return
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            If _Flag = False Then
                _Flag = True
                'save the original properties
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalFlatStyle = Me.FlatStyle
                ' Applied here directly because the handler added next runs only when the event is
                ' raised later.
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        ' Setting BackColor can switch UseVisualStyleBackColor off, so the current value is kept
        ' and put back after restyling.
        Dim UVS = Me.UseVisualStyleBackColor
        If Main.IsDarkMode Then
            Me.BackColor = DMColors.Control
            Me.FlatStyle = FlatStyle.Flat
            Me.FlatAppearance.CheckedBackColor = DMColors.ButtonHighLight
            ' The form's accept button gets the accent border so it still stands out. FindForm
            ' returns Nothing while the button is not on a form, and that case falls through to
            ' the grey border.
            Dim parentFormTmp As Form = Me.FindForm()
            If Not parentFormTmp Is Nothing AndAlso parentFormTmp.AcceptButton Is Me Then
                Me.FlatAppearance.BorderColor = DMColors.ButtonHighLight
            Else
                Me.FlatAppearance.BorderColor = DMColors.ControlLight
            End If
            ' Color equality also compares the known-colour identity, so only the named Red,
            ' DarkRed, Blue and DarkBlue match. For example, Color.FromArgb(255, 0, 0) is not
            ' equal to Color.Red, so it gets the plain text colour.
            If Me.ForeColor = Color.Red OrElse Me.ForeColor = Color.DarkRed _
                OrElse Me.ForeColor = Color.Blue OrElse Me.ForeColor = Color.DarkBlue Then
                Me.ForeColor = DMColors.Button_Lable_Highlight
                If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                    Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
                End If
            Else
                Me.ForeColor = DMColors.Text
                If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                    Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
                End If
            End If
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
        Else
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.FlatStyle = _OriginalFlatStyle
        End If
        Me.UseVisualStyleBackColor = UVS
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Through the handler, Main.dmMain holds a reference to this control. Removing the handler
    ''' stops restyling calls after disposal and drops that reference.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Public Class DMCheckBox
    Inherits Windows.Forms.CheckBox

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalAppearance As Appearance

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Return
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            If _Flag = False Then
                _Flag = True
                'save the original properties
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalAppearance = Me.Appearance
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dark mode forces Appearance.Normal, so a checkbox shown as a button becomes a plain box; the
    ''' captured Appearance comes back in light mode.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        Dim UVS = Me.UseVisualStyleBackColor
        If Main.IsDarkMode Then
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
            Me.Appearance = Appearance.Normal
        Else
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.Appearance = _OriginalAppearance
        End If
        Me.UseVisualStyleBackColor = UVS
        Me.Invalidate()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Public Class DMCheckedListBox
    Inherits System.Windows.Forms.CheckedListBox

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Return
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            If _Flag = False Then
                _Flag = True
                'save the original properties
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalBorderStyle = Me.BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the button and the checkbox, the list box also re-themes its native window on every
    ''' change, so that window gets the theme name that matches the mode.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If Main.IsDarkMode Then
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
            Me.BorderStyle = BorderStyle.FixedSingle
        Else
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor

            Me.BorderStyle = _OriginalBorderStyle
        End If
        Try
            DarkMode.SetWindowTheme(Me.Handle, Main.IsDarkMode)
        Catch ex As Exception

        End Try
        Me.Invalidate()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

''' <summary>
''' In dark mode the native control still draws its text area, but WndProc clips it to an inner
''' rectangle and then draws the frames, the button and the arrow with GDI+. The mouse handlers only
''' track hover over the button area.
''' </summary>
Public Class DMComboBox
    Inherits ComboBox

    ''' <summary>
    ''' Sequential layout matching the Win32 structure that BeginPaint fills: a DC, an erase flag,
    ''' the paint rectangle as four Integers, two flags and 32 reserved bytes. Boolean fields
    ''' marshal as four-byte BOOL values.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure PAINTSTRUCT
        Public hdc As IntPtr
        Public fErase As Boolean
        Public rcPaint_left As Integer
        Public rcPaint_top As Integer
        Public rcPaint_right As Integer
        Public rcPaint_bottom As Integer
        Public fRestore As Boolean
        Public fIncUpdate As Boolean
        Public reserved1 As Integer
        Public reserved2 As Integer
        Public reserved3 As Integer
        Public reserved4 As Integer
        Public reserved5 As Integer
        Public reserved6 As Integer
        Public reserved7 As Integer
        Public reserved8 As Integer
    End Structure

    Public Enum RegionFlags
        [ERROR] = 0
        NULLREGION = 1
        SIMPLEREGION = 2
        COMPLEXREGION = 3
    End Enum

    Private Const WM_PAINT As Integer = &HF

    <DllImport("user32.dll")>
    Private Shared Function BeginPaint(ByVal hWnd As IntPtr, <[In](), Out()> ByRef lpPaint As PAINTSTRUCT) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function EndPaint(ByVal hWnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As Boolean
    End Function

    ''' <summary>
    ''' SelectClipRgn works on a copy of the region, so the caller still owns hRgn and deletes it
    ''' afterwards, as WndProc does.
    ''' </summary>
    <DllImport("gdi32.dll")>
    Public Shared Function SelectClipRgn(ByVal hDC As IntPtr, ByVal hRgn As IntPtr) As Integer
    End Function

    <DllImport("user32.dll")>
    Public Shared Function GetUpdateRgn(ByVal hwnd As IntPtr, ByVal hrgn As IntPtr, ByVal fErase As Boolean) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll")>
    Friend Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function CreateRectRgn(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As IntPtr
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function CreateSolidBrush(ByVal color As Integer) As IntPtr
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function SetBkColor(ByVal hdc As IntPtr, ByVal color As Integer) As Integer
    End Function

    Private _Flag As Boolean
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalFlatStyle As FlatStyle
    ''' <summary>
    ''' The drop-down button area from the last dark-mode paint. The mouse handlers test it and
    ''' invalidate it, and it stays Nothing until the first such paint.
    ''' </summary>
    Private _Region As Region
    ''' <summary>
    ''' The border colours are set only when entering dark mode. In WndProc, _OuterBorderColor draws
    ''' the two frames just inside the edge and _InnerBorderColor draws the outermost frame.
    ''' </summary>
    Private _InnerBorderColor, _OuterBorderColor, _ArrowColor, _ButtonColor As Color
    ''' <summary>
    ''' True while the pointer is over the button area; the next paint then fills the button with
    ''' DimGray.
    ''' </summary>
    Private _OverRegion As Boolean = False
    ''' <summary>
    ''' The width of the button strip, taken from the system's horizontal scroll-arrow width on the
    ''' first show.
    ''' </summary>
    Private _DropDownButtonWidth As Integer
    Private _Backbrush As IntPtr

    Public Sub New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Return
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            If _Flag = False Then
                _Flag = True
                'save the original properties
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalFlatStyle = Me.FlatStyle
                _DropDownButtonWidth = SystemInformation.HorizontalScrollBarArrowWidth
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        If Main.IsDarkMode Then
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
            Me.FlatStyle = FlatStyle.Flat
            _OuterBorderColor = Me.BackColor
            _InnerBorderColor = DMColors.BorderColor
        Else
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.FlatStyle = _OriginalFlatStyle
        End If
        ' GetComboBoxInfo needs cbSize set to the structure size before the call. On success,
        ' hwndList is the drop-down list window, which gets the same theme name as the mode.
        Dim C As New Native.ComboBoxInfo
        C.cbSize = Runtime.InteropServices.Marshal.SizeOf(C)
        Dim ok As Boolean = False
        Try
            ok = Native.GetComboBoxInfo(Me.Handle, C)
            If ok Then
                DarkMode.SetWindowTheme(C.hwndList, Main.IsDarkMode)
            End If
        Catch ex As Exception

        End Try
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Overridden as empty, so Paint handlers attached to this control are not raised from here;
    ''' the dark drawing comes from WM_PAINT in WndProc.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If Not Main.IsDarkMode Then
            MyBase.WndProc(m)
            Exit Sub
        End If
        ' Without the user32 and gdi32 paint calls (Mono has neither), the first call throws and
        ' the message goes to the native control as in light mode.
        Try
        Select Case m.Msg
            ' For this message wParam is a device context. Its background is set to BackColor and
            ' a brush of that colour is returned as the result. The brush of the previous message
            ' is deleted first, and the last one when the control is disposed.
            Case &H138
                MyBase.WndProc(m)
                SetBkColor(m.WParam, System.Drawing.ColorTranslator.ToWin32(Me.BackColor))
                If _Backbrush <> IntPtr.Zero Then DeleteObject(_Backbrush)
                _Backbrush = CreateSolidBrush(System.Drawing.ColorTranslator.ToWin32(Me.BackColor))
                m.Result = _Backbrush
            Case WM_PAINT
                If Me.DropDownStyle <> ComboBoxStyle.Simple Then
                    ' Worked example with a 121 x 21 client area and a 17 px button: rBorder1 is
                    ' (0,0,120,20), rBorder2 is (1,1,101,18), rBorder3 is (2,2,99,16) and rButton
                    ' is (103,1,17,19), so the button ends at x 120, the right edge of rBorder1.
                    Dim rBounds As Rectangle = Me.ClientRectangle
                    Dim rBorder1 As New Rectangle(rBounds.Location, New Size(rBounds.Width - 1, rBounds.Height - 1))
                    Dim rBorder2 As New Rectangle(rBorder1.X + 1, rBorder1.Y + 1, rBorder1.Width - _DropDownButtonWidth - 2, rBorder1.Height - 2)
                    Dim rBorder3 As New Rectangle(rBorder2.X + 1, rBorder2.Y + 1, rBorder2.Width - 2, rBorder2.Height - 2)
                    Dim rButton As New Rectangle(rBorder2.Right + 1, rBorder2.Y, _DropDownButtonWidth, rBorder2.Height + 1)
                    _Region = New Region(rButton)
                    ' CInt rounds halves to even. With the example rButton the centre is (111.5,
                    ' 10.5), which gives the point (112, 10).
                    Dim arrowHead As New Point(CInt((rButton.Left + (rButton.Width / 2))), CInt((rButton.Top + (rButton.Height / 2))))
                    Dim ps As New PAINTSTRUCT()
                    Dim hdc As IntPtr
                    Dim bHook As Boolean = False
                    ' When WParam carries no DC, BeginPaint supplies one and must later be matched
                    ' by EndPaint. Storing it in WParam makes DefWndProc draw into that same DC.
                    If m.WParam = IntPtr.Zero Then
                        hdc = BeginPaint(Me.Handle, ps)
                        m.WParam = hdc
                        bHook = True
                    Else
                        hdc = m.WParam
                    End If

                    ' The native control draws first, clipped to rBorder3, so its own border and
                    ' button never show; the region is deleted right after because the DC keeps a
                    ' copy.
                    Dim hInsideRgn As IntPtr = CreateRectRgn(rBorder3.Left, rBorder3.Top, rBorder3.Right, rBorder3.Bottom)
                    SelectClipRgn(hdc, hInsideRgn)
                    Me.DefWndProc(m)
                    DeleteObject(hInsideRgn)


                    hInsideRgn = CreateRectRgn(rBounds.Left, rBounds.Top, rBounds.Right, rBounds.Bottom)
                    SelectClipRgn(hdc, hInsideRgn)

                    ' The Graphics draws through the paint DC and is disposed before EndPaint
                    ' releases that DC.
                    Using G As Graphics = Graphics.FromHdc(hdc)
                        Dim buttonColour As Color = Me.BackColor
                        If Me.Enabled Then
                            If _OverRegion Then
                                buttonColour = Color.DimGray
                            End If
                        Else
                            buttonColour = Color.DimGray
                        End If
                        Using brush As New SolidBrush(buttonColour)
                            ' The fill reaches 2 px left of rButton and 1 px above it. In the
                            ' example it covers x 101 to 119 and y 0 to 19.
                            G.FillRectangle(brush, rButton.X - 2, rButton.Y - 1, rButton.Width + 2, rButton.Height + 1)
                        End Using
                        Using arrowPen As New Pen(If(Me.Enabled, DMColors.Text, Color.Black))
                            ' Two strokes run from 4 px left and right of the centre down to 4 px
                            ' below it, forming a downward chevron; a disabled control draws it
                            ' black.
                            G.DrawLine(arrowPen, New Point(arrowHead.X - 4, arrowHead.Y - 0), New Point(arrowHead.X, arrowHead.Y + 4))
                            G.DrawLine(arrowPen, New Point(arrowHead.X + 4, arrowHead.Y - 0), New Point(arrowHead.X, arrowHead.Y + 4))
                        End Using
                        Using STEP2Pen As New Pen(_OuterBorderColor)
                            G.DrawRectangle(STEP2Pen, rBorder2)
                            G.DrawRectangle(STEP2Pen, rBorder3)
                        End Using
                        Using STEP4Pen As New Pen(_InnerBorderColor)
                            G.DrawRectangle(STEP4Pen, rBorder1)
                        End Using
                    End Using

                    ' EndPaint is called only when this code called BeginPaint, because a DC
                    ' passed in WParam belongs to the sender.
                    If bHook Then
                        EndPaint(Me.Handle, ps)
                    End If
                    DeleteObject(hInsideRgn)
                Else
                    MyBase.WndProc(m)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
        Catch ex As Exception
            MyBase.WndProc(m)
        End Try
    End Sub

    ''' <summary>
    ''' Invalidates only the button area on each move, so the hover colour follows the pointer.
    ''' Nothing happens before the first dark paint has set _Region.
    ''' </summary>
    Private Sub Me_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        If Not Main.IsDarkMode Then Exit Sub
        If _Region Is Nothing Then Return
        If _Region.IsVisible(e.X, e.Y) Then
            _OverRegion = True
        Else
            _OverRegion = False
        End If
        Me.Invalidate(_Region)
    End Sub

    Private Sub Me__MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        If Not Main.IsDarkMode Then Exit Sub
        If _Region Is Nothing Then Return
        _OverRegion = False
        Me.Invalidate(_Region)
    End Sub

    ''' <summary>
    ''' The brush is an unmanaged GDI handle, so it is deleted whether the call comes from Dispose
    ''' or from finalization.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        If _Backbrush <> IntPtr.Zero Then DeleteObject(_Backbrush)
        MyBase.Dispose(disposing)
    End Sub

End Class

''' <summary>
''' Sets the renderer on construction regardless of Main.IsDarkMode and, unlike the other DM
''' classes, does not subscribe to the mode-change event.
''' </summary>
Public Class DMContextMenuStrip
    Inherits System.Windows.Forms.ContextMenuStrip

    Public Sub New()
        Me.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.Renderer = New DMRendererMenuStripContextMenuStrip
    End Sub
End Class

Public Class DMDataGrid : Inherits DataGrid

    Private _Flag As Boolean

    Private _OriginalBorderStyle As BorderStyle
    Private _OriginalBackgroundColor As Color
    Private _OriginalCaptionBackColor As Color
    Private _OriginalCaptionForeColor As Color
    Private _OriginalGridLineColor As Color
    Private _OriginalAlternatingBackColor As Color
    Private _OriginalBackColor As Color
    Private _OriginalForeColor As Color
    Private _OriginalHeaderBackColor As Color
    Private _OriginalHeaderForeColor As Color
    Private _OriginalSelectionBackColor As Color
    Private _OriginalSelectionForeColor As Color

    ''' <summary>
    ''' Besides the usual first-show capture, it returns while Main.ProgramClosing is set, and On
    ''' Error Resume Next lets the capture carry on past any property that throws.
    ''' </summary>
    Private Sub Me_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Common_PS_RF.IsDesignMode Then Return
        If Main.ProgramClosing Then Return
        On Error Resume Next
        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            If _Flag = False Then
                _Flag = True
                'save the original properties
                _OriginalBorderStyle = Me.BorderStyle
                _OriginalBackgroundColor = Me.BackgroundColor
                _OriginalCaptionBackColor = Me.CaptionBackColor
                _OriginalCaptionForeColor = Me.CaptionForeColor
                ' Only the first table style is captured and restyled; with no table style, only
                ' the grid-level colours change.
                If Me.TableStyles.Count > 0 Then
                    _OriginalGridLineColor = Me.TableStyles(0).GridLineColor
                    _OriginalAlternatingBackColor = Me.TableStyles(0).AlternatingBackColor
                    _OriginalBackColor = Me.TableStyles(0).BackColor
                    _OriginalForeColor = Me.TableStyles(0).ForeColor
                    _OriginalHeaderBackColor = Me.TableStyles(0).HeaderBackColor
                    _OriginalHeaderForeColor = Me.TableStyles(0).HeaderForeColor
                    _OriginalSelectionBackColor = Me.TableStyles(0).SelectionBackColor
                    _OriginalSelectionForeColor = Me.TableStyles(0).SelectionForeColor
                End If
                dmMain_DarkModeChangeEvent()
                AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns at once during shutdown. On Error Resume Next lets each later assignment, including
    ''' the reflection below, run even if an earlier one throws.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If Main.ProgramClosing Then Return
        On Error Resume Next
        If Not Main.IsDarkMode Then
            Me.BorderStyle = _OriginalBorderStyle
            Me.BackgroundColor = _OriginalBackgroundColor
            Me.CaptionBackColor = _OriginalCaptionBackColor
            Me.CaptionForeColor = _OriginalCaptionForeColor
            If Me.TableStyles.Count > 0 Then
                Me.TableStyles(0).GridLineColor = _OriginalGridLineColor
                Me.TableStyles(0).AlternatingBackColor = _OriginalAlternatingBackColor
                Me.TableStyles(0).BackColor = _OriginalBackColor
                Me.TableStyles(0).ForeColor = _OriginalForeColor
                Me.TableStyles(0).HeaderBackColor = _OriginalHeaderBackColor
                Me.TableStyles(0).HeaderForeColor = _OriginalHeaderForeColor
                Me.TableStyles(0).SelectionBackColor = _OriginalSelectionBackColor
                Me.TableStyles(0).SelectionForeColor = _OriginalSelectionForeColor
            End If
        Else
            Me.BorderStyle = BorderStyle.None
            Me.BackgroundColor = DMColors.Background
            Me.CaptionBackColor = DMColors.Background
            Me.CaptionForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then
                Me.CaptionFont = New Font(DarkMode.DMFont, Me.CaptionFont.Size)
            End If
            If Me.TableStyles.Count > 0 Then
                Me.TableStyles(0).GridLineColor = DMColors.Control
                Me.TableStyles(0).AlternatingBackColor = DMColors.Background
                Me.TableStyles(0).BackColor = DMColors.Background
                Me.TableStyles(0).ForeColor = DMColors.Text
                Me.TableStyles(0).HeaderBackColor = DMColors.Background
                Me.TableStyles(0).HeaderForeColor = DMColors.Text
                Me.TableStyles(0).SelectionBackColor = DMColors.HighLight
                Me.TableStyles(0).SelectionForeColor = DMColors.Text
            End If
        End If
        ' The scrollbars are reached through DataGrid's non-public HorizScrollBar and
        ' VertScrollBar properties by reflection so that their native windows can be themed. If a
        ' property is not found, the resulting exception is skipped by On Error Resume Next.
        Dim DGHSB As HScrollBar = DirectCast(GetType(DataGrid).GetProperty("HorizScrollBar", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(Me), HScrollBar)
        Dim DGVSB As VScrollBar = DirectCast(GetType(DataGrid).GetProperty("VertScrollBar", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).GetValue(Me), VScrollBar)
        DarkMode.SetWindowTheme(DGHSB.Handle, Main.IsDarkMode)
        DarkMode.SetWindowTheme(DGVSB.Handle, Main.IsDarkMode)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _Flag Then
            RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
