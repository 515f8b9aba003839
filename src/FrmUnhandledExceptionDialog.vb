Option Compare Text

''' <summary>
''' Shows the text of an exception nothing else caught. Close Program answers Abort, which makes
''' UnhandledExceptionManager close the main form; Ignore (only when the caller shows it) answers
''' Ignore and the program goes on.
''' </summary>
Public Class FrmUnhandledExceptionDialog

    Private Sub FrmUnhandledExceptionDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)
        Text = ProgramName & " - Unhandled Exception"
        Button1.Select()
    End Sub

    ''' <summary>
    ''' Copies the exception text, so the user can pass it on.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            Clipboard.SetText(TextBox1.Text)
        Catch ex As Exception
            Common_PS_RF.Message(Me, "Unable To Copy The Text To The Clipboard.", False)
        End Try
    End Sub

End Class
