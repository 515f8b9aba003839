Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security

''' <summary>
''' Holds the dark palette and the logic that decides and applies the theme. DMColors supplies fixed
''' dark colours plus a few properties that return either a light system colour or a palette colour,
''' depending on the shared IsDarkMode flag. DarkMode.SetDarkMode sets that flag from the
''' DarkModeMode setting, reading the Windows registry when the setting is System. The properties
''' and themed controls read the flag at call time, so they reflect whatever SetDarkMode last
''' decided. ApplySystemDarkTheme pushes the chosen theme to native window parts through
''' SetWindowTheme and DWM, walking down the control tree.
''' </summary>
Public Class DMColors

    'System Controls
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
    Public Shared Button_Lable_Highlight As Color = Color.FromArgb(159, 197, 198) 'nice combination Dark
    Public Shared GridBackgroundDisabled As Color = Color.FromArgb(90, 90, 90)
    Public Shared ButtonHighLight As Color = Color.FromArgb(95, 158, 160)


    ''' <summary>
    ''' Alpha 0 makes this fully transparent, so the white RGB part never shows.
    ''' </summary>
    Public Shared Transparent As Color = Color.FromArgb(0, 255, 255, 255)
    Public Shared RedBright As Color = Color.FromArgb(255, 0, 0)
    Public Shared Red As Color = Color.FromArgb(180, 0, 0)
    Public Shared RedDark As Color = Color.FromArgb(110, 0, 0)
    Public Shared Green As Color = Color.FromArgb(1, 73, 66)
    Public Shared Blue As Color = Color.FromArgb(0, 0, 180)
    Public Shared BlueDark As Color = Color.FromArgb(0, 0, 110)

    ''' <summary>
    ''' These properties are computed on every read, so a theme switch shows up without resetting
    ''' any field; light mode returns system or framework colours and dark mode returns palette
    ''' colours.
    ''' </summary>
    Public Shared ReadOnly Property GridBackColorGray As Color
        Get
            Return If(IsDarkMode = False, System.Drawing.SystemColors.ControlLight, GridBackgroundDisabled)
        End Get
    End Property

    Public Shared ReadOnly Property LimeGreen As Color
        Get
            ' In dark mode the saturated framework LimeGreen is swapped for the pale (200, 255,
            ' 200).
            Return If(IsDarkMode = False, Color.LimeGreen, Color.FromArgb(200, 255, 200))
        End Get
    End Property


    Public Shared ReadOnly Property GridTreeHighLightLight As Color
        Get
            Return If(IsDarkMode = False, ColorLightHighlight, HighLight)
        End Get
    End Property


    Public Shared ReadOnly Property GridTreeHighLight As Color
        Get
            Return If(IsDarkMode = False, SystemColors.Highlight, HighLightLight)
        End Get
    End Property

End Class


Public Class DMForms
    ''' <summary>
    ''' The constructor stores all three values as given, with no checks, so a Nothing tag is kept.
    ''' </summary>
    Public Sub New(DMTag As String, BackColor As Color, ForeColor As Color)
        _DMTag = DMTag
        _BackColor = BackColor
        _ForeColor = ForeColor
    End Sub

    Private _DMTag As String

    Public Property DMTag() As String
        Get
            Return _DMTag
        End Get
        Set(value As String)
            _DMTag = value
        End Set
    End Property

    Private _BackColor As Color

    Public Property BackColor() As Color
        Get
            Return _BackColor
        End Get
        Set(value As Color)
            _BackColor = value
        End Set
    End Property

    Private _ForeColor As Color

    Public Property ForeColor() As Color
        Get
            Return _ForeColor
        End Get
        Set(value As Color)
            _ForeColor = value
        End Set
    End Property
End Class

Public Class DarkMode

    ''' <summary>
    ''' Nothing or empty means the themed controls keep their current font family; otherwise they
    ''' switch to this family at their existing size.
    ''' </summary>
    Public Shared DMFont As String = Nothing

    ' sets the DM based on the General Setting default, Light & Dark & System
    Public Shared Sub SetDarkMode()
        ' A DarkModeMode value that matches none of the three cases leaves IsDarkMode unchanged.
        Select Case DarkModeMode
            Case Custom.GeneralSettings.DarkMode.Light
                IsDarkMode = False
            Case Custom.GeneralSettings.DarkMode.Dark
                IsDarkMode = True
            Case Custom.GeneralSettings.DarkMode.System
                IsDarkMode = IsSystemDarkMode()
        End Select
    End Sub


    ' sets DarkMode and LightMode to windows compontents like, window, scroowbar, menubar, titlebar,...
    ' that controled by the Windows like Titlebar
    ' https://learn.microsoft.com/en-us/windows/win32/api/uxtheme/nf-uxtheme-setwindowtheme
    Public Shared Sub SetWindowTheme(ByVal Handle As IntPtr, ByVal DarkMode As Boolean)
        Try
            ' IIf returns Object, hence the ToString. Any failure of the native call is swallowed,
            ' and the window keeps its current theme.
            Native.SetWindowTheme(Handle, IIf(DarkMode = False, "LightMode_Explorer", "DarkMode_Explorer").ToString, Nothing)
        Catch ex As Exception

        End Try
    End Sub


    ' DarkMode for Titlebar and Scrollbar
    ' https://learn.microsoft.com/en-us/windows/win32/api/dwmapi/ne-dwmapi-dwmwindowattribute
    Public Shared Sub ApplySystemDarkTheme(ByVal control As Control, ByVal DarkMode As Boolean)

        Try

            SetWindowTheme(control.Handle, DarkMode)

            ' if WindowsBuild >= 18985 then DWMWA_USE_IMMERSIVE_DARK_MODE = 20 else DWMWA_USE_IMMERSIVE_DARK_MODE = 19
            Try
                ' A one-element Integer array holding 1 for dark or 0 for light is passed with
                ' size 4, the byte size of one Integer.
                Dim BorderColor As Integer() = IIf(DarkMode = False, New Integer(0) {0}, New Integer(0) {1})
                ' A nonzero return means attribute 19 was rejected, so 20 is tried with the same
                ' value; the result of that second call is not checked.
                If Native.DwmSetWindowAttribute(control.Handle, 19, BorderColor, 4) <> 0 Then
                    Native.DwmSetWindowAttribute(control.Handle, 20, BorderColor, 4)
                End If
            Catch ex As Exception

            End Try


            ' Recursively apply the system dark theme to child controls
            For Each childControl As Control In control.Controls
                ' Only children that themselves contain controls are visited, so leaf controls get
                ' no SetWindowTheme or DWM call from this loop.
                If childControl.Controls.Count <> 0 Then
                    ApplySystemDarkTheme(childControl, DarkMode)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


    ' Check the system theme is setted on light or dark
    ' https://learn.microsoft.com/en-us/windows/apps/desktop/modernize/ui/apply-windows-themes#know-when-dark-mode-is-enabled
    Public Shared Function IsSystemDarkMode() As Boolean
        ' Stays -1 if the registry read throws.
        Dim result As Integer = -1
        Try
            ' GetValue returns the -1 default when the AppsUseLightTheme value is absent under an
            ' existing key.
            result = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Microsoft\Windows\CurrentVersion\Themes\Personalize", "AppsUseLightTheme", -1)
        Catch ex As Exception

        End Try
        ' Windows stores 0 when apps should use the dark theme, so only a result of 0 returns
        ' True; 1, the -1 default or a failed read return False.
        Return IIf(result = 0, True, False)
    End Function

End Class
