''' <summary>
''' Static front of MyMessageBoxForm: Show works like MessageBox.Show with the program's own
''' dialog. Called from a worker thread, it hands the dialog to the main form's thread and waits
''' for the answer.
''' </summary>
Public Class MyMessageBox

    ''' <summary>
    ''' Shows a new MyMessageBoxForm centred on owner and returns the button pressed (None when the
    ''' dialog could not be shown).
    ''' </summary>
    Public Shared Function Show(ByVal owner As IWin32Window,
                                ByVal text As String,
                                ByVal caption As String,
                                ByVal buttons As MessageBoxButtons,
                                ByVal icon As MessageBoxIcon,
                                Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult

        If Main.fMain IsNot Nothing AndAlso Main.fMain.InvokeRequired Then
            Return CType(Main.fMain.Invoke(New Func(Of DialogResult)(Function() Show(owner, text, caption, buttons, icon, defaultButton))), DialogResult)
        End If

        Using Box As New MyMessageBoxForm
            Return Box.Show(owner, text, caption, buttons, icon, defaultButton)
        End Using
    End Function

End Class
