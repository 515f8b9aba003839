Option Strict On

Imports System.Windows.Forms
Imports System.Threading


''' <summary>
''' Sends thread and AppDomain exceptions through one path: build the text, move to fMain's thread,
''' report it, show the dialog, and close if the user chooses.
''' </summary>
Public Class UnhandledExceptionManager

    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Application_ThreadException2(e.Exception.ToString)
    End Sub

    Public Sub Application_ThreadException1(ByVal sender As Object, ByVal args As UnhandledExceptionEventArgs)
        ' Adds the current thread's name, and leaves it blank when the thread is unnamed.
        Dim str As String = args.ExceptionObject.ToString & vbCr & vbLf & "Thread Name: "

        If Not Thread.CurrentThread.Name Is Nothing Then str &= Thread.CurrentThread.Name
        str &= vbCr & vbLf
        Application_ThreadException2(str)
    End Sub

    Public Sub Application_ThreadException2(ByVal Message As String)
        ' The dialog and Close must run on fMain's UI thread; Invoke blocks the calling thread
        ' until the dialog is dismissed.
        If fMain.InvokeRequired Then
            fMain.Invoke(Sub() Application_ThreadException3(Message))
        Else
            Application_ThreadException3(Message)
        End If
    End Sub

    Public Sub Application_ThreadException3(ByVal Message As String)
        ' Failures in reporting or showing the dialog are swallowed, so the handler itself never
        ' throws.
        Try
            Message = Message.Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty)
            ' The report goes out before the dialog appears, so it is sent whatever the user
            ' chooses.
            SendMonitorIssues("MI-1", Message)
            Dim Response As DialogResult = ShowDialog(Message, True)
            ' Only Abort closes the main form; any other result lets the application continue.
            If Response = DialogResult.Abort Then
                If fMain.InvokeRequired Then
                    fMain.Invoke(Sub() fMain.Close())
                Else
                    fMain.Close()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Function ShowDialog(ByVal errorstr As String, ByVal IgnoreBtn As Boolean) As DialogResult
        Using ExceptionDialog As New FrmUnhandledExceptionDialog
        With ExceptionDialog
            .Text = ExceptionDialog.Text
            .TextBox1.Text = errorstr
            .TextBox1.SelectionStart = 0
            .Button2.Visible = IgnoreBtn
        End With

        ' This class does not implement IWin32Window, so TryCast yields Nothing and the modal
        ' dialog gets no explicit owner.
        Return ExceptionDialog.ShowDialog(TryCast(Me, IWin32Window))
        End Using
    End Function

End Class
