' Handles an unhandled Windows Forms thread exception. It saves a PNG of the screen area under the
' main form, builds a report with environment details, appends the report to a log file and shows
' it in a modal dialog. Choosing Abort in the dialog shuts the application down, and any other
' result returns and lets it continue. If any step of that path throws, the Catch path repeats the
' steps with the report marked fatal and no ignore button, then always closes the application.
Option Compare Text
Imports System.Threading

Public Class UnhandledExceptionManager
    Private Declare Function BitBlt Lib "gdi32" (ByVal hDestDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal dwRop As Integer) As Integer
    Private Declare Function ReleaseDC Lib "user32" (ByVal hWnd As Integer, ByVal hdc As Integer) As Integer
    Private Declare Function GetDC Lib "user32" (ByVal hWnd As Integer) As Integer

    Public Sub ApplicationThreadException(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        'Handle a Windows Forms application exception

        Dim StrError As String
        Dim Res As DialogResult
        Try

            ' The capture runs before the dialog opens, so the image shows the form rather than
            ' the dialog covering it.
            TakeScreenshotPrivate(General.AppPath & "UnhandledException.png")

            StrError = BuildStr(e.Exception.ToString, False)
            ' The final True appends, so reports from earlier exceptions stay in the same log.
            General.FileWrite(General.AppPath & "UnhandledExceptionLog.txt", StrError, True)

            Res = ShowDialog(StrError, True, General.AppPath & "UnhandledException.png")

            ' Only Abort ends the process; every other dialog result returns to the message loop.
            If Res = Windows.Forms.DialogResult.Abort Then
                'quit program
                Main.fMain.Close()
                Application.Exit()
                End
            Else
                Exit Sub 'continue
            End If

        Catch 'last ditch
            Try
                ' A screenshot that fails again does not keep the error from the log and dialog.
                Try
                    TakeScreenshotPrivate(General.AppPath & "UnhandledException.png")
                Catch
                End Try

                ' Passing True adds a "Fatal Error" line to the report, because this path offers
                ' no way to continue.
                StrError = BuildStr(e.Exception.ToString, True)
                General.FileWrite(General.AppPath & "UnhandledExceptionLog.txt", StrError, True)

                Res = ShowDialog(StrError, False, General.AppPath & "UnhandledException.png")

                'no ignore allowed
                'quit program
                Main.fMain.Close()
                Application.Exit()
                End
            Finally
                ' This shutdown also runs when the fallback steps throw, so a second failure still
                ' ends the application.
                Main.fMain.Close()
                Application.Exit()
                End
            End Try
        End Try
    End Sub

    Private Function BuildStr(ByVal errorstr As String, ByVal Fatal As Boolean) As String
        Dim Msg As New Text.StringBuilder

        With Msg
            .Append("Date and Time:        ")
            .Append(General.GetCurrentDateTimeVariantCulture(2)(2))
            .Append(Environment.NewLine)
            .Append("Application:              ")
            .Append(AppDomain.CurrentDomain.FriendlyName)
            .Append("  ")
            .Append(ParentAssembly.GetName.Version.ToString)
            .Append(Environment.NewLine)
            .Append("Operating System:    ")
            .Append(My.Computer.Info.OSFullName)
            .Append(Environment.NewLine)
            .Append("                                 ")
            .Append(My.Computer.Info.OSPlatform)
            .Append(Environment.NewLine)
            .Append("                                 ")
            .Append(My.Computer.Info.OSVersion)
            .Append(Environment.NewLine)
            .Append("                                 ")
            .Append(General.Is64bit)
            .Append(Environment.NewLine)
            .Append(Environment.NewLine)
            ' With Fatal set, the "Fatal Error" line goes between the environment block and the
            ' exception text.
            If Fatal Then
                .Append("Fatal Error")
                .Append(Environment.NewLine)
            End If
            .Append("Exception Message:")
            .Append(Environment.NewLine)
            .Append(errorstr.ToString)
            .Append(Environment.NewLine)
            .Append(Environment.NewLine)
        End With

        BuildStr = Msg.ToString
    End Function

    Private Function ShowDialog(ByVal ErrorStr As String, ByVal IgnoreBtn As Boolean, ByVal ScreenshotFullPath As String) As System.Windows.Forms.DialogResult
        Dim Dlg As New FrmUnhandledExceptionDialog
        With Dlg
            .Text = Dlg.Text
            .Label1.Text = General.AppPath & "UnhandledExceptionLog.txt"
            .TextBox1.Text = ErrorStr
            ' Button2 is the ignore choice, so hiding it leaves the user only the options that
            ' close the application.
            .Button2.Visible = IgnoreBtn
            .Tag = ScreenshotFullPath
        End With
        ' The modal form is not disposed when it closes, so it is disposed here after the result
        ' has been read.
        Dim DlgResult As System.Windows.Forms.DialogResult = Dlg.ShowDialog(TryCast(Me, IWin32Window))
        Dlg.Dispose()
        Return DlgResult
    End Function

    Private Function ParentAssembly() As System.Reflection.Assembly
        ' find assembly that created dialog
        Dim cParent As System.Reflection.Assembly = Nothing

        ' cParent is still Nothing at this point, so the entry assembly is used whenever one
        ' exists, and the calling assembly is used otherwise.
        If cParent Is Nothing Then
            If Reflection.Assembly.GetEntryAssembly Is Nothing Then
                cParent = Reflection.Assembly.GetCallingAssembly()
            Else
                cParent = Reflection.Assembly.GetEntryAssembly
            End If
        End If
        ParentAssembly = cParent
    End Function

    Private Sub TakeScreenshotPrivate(ByVal strFilename As String)
        Dim R As Rectangle = Main.fMain.Bounds
        ' A zero width or height makes the Bitmap constructor throw, and that exception reaches
        ' the caller's Catch.
        Dim B As New Bitmap(R.Width, R.Height)

        ' Pending paint messages are handled first so the form is fully drawn before its pixels
        ' are copied.
        Application.DoEvents()

        Dim G As Graphics = Graphics.FromImage(B)
        Dim sshDC As Integer
        sshDC = GetDC(0)
        Dim bitBltDC As IntPtr = G.GetHdc
        ' The copy reads screen pixels, not the form's own rendering. For example, a form at Left
        ' 100, Top 50 with size 800x600 copies the screen rectangle from (100,50) to (900,650)
        ' into the bitmap at (0,0).
        BitBlt(bitBltDC.ToInt32, 0, 0, R.Width, R.Height, sshDC, R.Left, R.Top, 13369376) '13369376 = SRCCOPY &HCC0020
        ' The GDI+ handle must be released before the Graphics is disposed, and the screen DC must
        ' be released after use.
        G.ReleaseHdc(bitBltDC)
        G.Dispose()
        ReleaseDC(0, sshDC)
        B.Save(strFilename, System.Drawing.Imaging.ImageFormat.Png)
        B.Dispose()
    End Sub
End Class
