' Moves the next standard dialog on the current thread to the centre of an owner form. The
' constructor queues findDialog with BeginInvoke, so it runs once the owner's message loop runs
' again, for example while a modal message box is showing. findDialog enumerates the thread's
' windows. checkWindow centres the first window of class "#32770", the standard dialog class, and
' returns False to stop the enumeration. If enumeration finishes without a match, findDialog
' requeues itself, up to ten runs in total. Dispose sets mTries to -1 so any queued run exits at
' once.
Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Text

Friend Class CenteredMessageBox
    Implements IDisposable

    <DllImport("user32.dll")> _
    Private Shared Function EnumThreadWindows(ByVal tid As Integer, ByVal callback As EnumThreadWndProc, ByVal lp As IntPtr) As Boolean
    End Function
    <DllImport("kernel32.dll")> _
    Private Shared Function GetCurrentThreadId() As Integer
    End Function
    <DllImport("user32.dll")> _
    Private Shared Function GetClassName(ByVal hWnd As IntPtr, ByVal buffer As StringBuilder, ByVal buflen As Integer) As Integer
    End Function
    <DllImport("user32.dll")> _
    Private Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef rc As RECT) As Boolean
    End Function
    <DllImport("user32.dll")> _
    Private Shared Function MoveWindow(ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal repaint As Boolean) As Boolean
    End Function
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Delegate Function EnumThreadWndProc(ByVal hWnd As IntPtr, ByVal lp As IntPtr) As Boolean
    Private mTries As Integer = 0
    Private mOwner As Form

    Public Sub New(ByVal owner As Form)
        ' With no owner nothing is queued, so the object does nothing.
        If owner Is Nothing Then
            Return
        End If
        mOwner = owner
        owner.BeginInvoke(New MethodInvoker(AddressOf findDialog))
    End Sub

    Private Sub findDialog()
        If mTries < 0 Then
            Return
        End If

        ' Held in a local so the delegate stays referenced during the synchronous enumeration.
        Dim callback As EnumThreadWndProc = AddressOf checkWindow
        If EnumThreadWindows(GetCurrentThreadId(), callback, IntPtr.Zero) Then
            ' Increment returns the new count, so calls 1 to 9 requeue and findDialog runs at most
            ' ten times.
            If Threading.Interlocked.Increment(mTries) < 10 Then
                mOwner.BeginInvoke(New MethodInvoker(AddressOf findDialog))
            End If
        End If
    End Sub

    Private Function checkWindow(ByVal hWnd As IntPtr, ByVal lp As IntPtr) As Boolean
        Dim sb As New StringBuilder(260)
        GetClassName(hWnd, sb, sb.Capacity)
        If sb.ToString() <> "#32770" Then
            Return True
        End If

        ' Center the message box on the owner form
        Dim frmRect As New Rectangle(mOwner.Location, mOwner.Size)
        Dim dlgRect As RECT
        GetWindowRect(hWnd, dlgRect)
        ' Integer-centres the dialog on the owner. For example, a form at left 100 and width 800
        ' with a 300-wide dialog gives x = 100 + (800 − 300) \ 2 = 350.
        MoveWindow(hWnd, _
                   frmRect.Left + (frmRect.Width - dlgRect.Right + dlgRect.Left) \ 2, _
                   frmRect.Top + (frmRect.Height - dlgRect.Bottom + dlgRect.Top) \ 2, _
                   dlgRect.Right - dlgRect.Left, dlgRect.Bottom - dlgRect.Top, True)
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Any pending findDialog sees a negative count and returns without searching.
        mTries = -1
    End Sub

End Class
