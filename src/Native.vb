' Declares the Windows API calls the program makes into winmm, user32, uxtheme, dwmapi and
' shell32, with the structures they fill in: wave-out playback, window text and visibility, icon
' and GUI-handle cleanup, combo box parts, window theming and colours, and known folder paths.
' Inheriting Wave brings in the wave-in declarations and the WAVEFORMATEX and WAVEHDR structures
' that the wave-out calls take. The winmm calls return an MMRESULT, which is zero on success.
Option Compare Text
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Windows API declarations used across the program. The winmm wave-in structures and device
''' queries come from Wave; this class adds wave-out and the window, theme and shell calls.
''' </summary>
Public Class Native
    Inherits Wave

    ''' <summary>
    ''' The winmm call order applies here: a header is prepared before waveOutWrite, and
    ''' waveOutReset hands back the queued headers so they can be unprepared before waveOutClose.
    ''' </summary>
    Public Declare Function waveOutOpen Lib "winmm.dll" (ByRef hWaveOut As IntPtr, ByVal uDeviceID As Integer, ByRef lpFormat As WAVEFORMATEX, ByVal dwCallback As IntPtr, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
    Public Declare Function waveOutPrepareHeader Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByRef lpWaveOutHdr As WAVEHDR, ByVal uSize As Integer) As Integer
    Public Declare Function waveOutUnprepareHeader Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByRef lpWaveOutHdr As WAVEHDR, ByVal uSize As Integer) As Integer
    Public Declare Function waveOutWrite Lib "winmm.dll" (ByVal hWaveOut As IntPtr, ByRef lpWaveOutHdr As WAVEHDR, ByVal uSize As Integer) As Integer
    Public Declare Function waveOutReset Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Integer
    Public Declare Function waveOutClose Lib "winmm.dll" (ByVal hWaveOut As IntPtr) As Integer

    Public Declare Function GetWindowTextLength Lib "user32.dll" Alias "GetWindowTextLengthA" (ByVal hWnd As IntPtr) As Integer
    ''' <summary>
    ''' This uses the ANSI alias. lpString must already hold nMaxCount characters, such as
    ''' GetWindowTextLength plus one for the terminator.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32.dll" Alias "GetWindowTextA" (ByVal hWnd As IntPtr, ByVal lpString As String, ByVal nMaxCount As Integer) As Integer
    Public Declare Function IsWindowVisible Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean
    Public Declare Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean
    Public Declare Function GetGuiResources Lib "user32.dll" (ByVal hProcess As IntPtr, ByVal uiFlags As Integer) As Integer
    ''' <summary>
    ''' cbSize has to be set to the structure's marshalled size before the call, or the call fails.
    ''' </summary>
    Public Declare Function GetComboBoxInfo Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef pcbi As ComboBoxInfo) As Boolean
    Public Declare Unicode Function SetWindowTheme Lib "uxtheme.dll" (ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer
    ''' <summary>
    ''' attrValue is an array so that it marshals as a pointer; attrSize is its length in bytes,
    ''' which is 4 for one element.
    ''' </summary>
    Public Declare Function DwmSetWindowAttribute Lib "dwmapi.dll" (ByVal hwnd As IntPtr, ByVal attr As Integer, ByVal attrValue As Integer(), ByVal attrSize As Integer) As Integer

    ''' <summary>
    ''' This entry point is bound by ordinal, not by name.
    ''' </summary>
    <DllImport("dwmapi.dll", EntryPoint:="#127")>
    Public Shared Sub DwmGetColorizationParameters(ByRef parameters As DWMCOLORIZATIONPARAMS)
    End Sub

    ''' <summary>
    ''' On success (0), pszPath holds a string that the caller frees with Marshal.FreeCoTaskMem.
    ''' </summary>
    <DllImport("shell32.dll")>
    Public Shared Function SHGetKnownFolderPath(<MarshalAs(UnmanagedType.LPStruct)> ByVal rfid As Guid, ByVal dwFlags As UInteger, ByVal hToken As IntPtr, ByRef pszPath As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The sequential layout matches the native structure, so these fields must keep their order
    ''' and types.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure ComboBoxInfo
        Public cbSize As Integer
        Public rcItem As RECT
        Public rcButton As RECT
        Public stateButton As Integer
        Public hwndCombo As IntPtr
        Public hwndEdit As IntPtr
        Public hwndList As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)> Public Structure DWMCOLORIZATIONPARAMS
        Public ColorizationColor As UInteger
        Public ColorizationAfterglow As UInteger
        Public ColorizationColorBalance As UInteger
        Public ColorizationAfterglowBalance As UInteger
        Public ColorizationBlurBalance As UInteger
        Public ColorizationGlassReflectionIntensity As UInteger
        Public ColorizationOpaqueBlend As UInteger
    End Structure

End Class
