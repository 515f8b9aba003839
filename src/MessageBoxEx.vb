''' <summary>
''' MessageBox.Show centred on its owner form, through CenteredMessageBox.
''' </summary>
Public Class MessageBoxEx

    Public Shared Function Show(ByVal owner As IWin32Window,
                                ByVal text As String,
                                ByVal caption As String,
                                ByVal buttons As MessageBoxButtons,
                                ByVal icon As MessageBoxIcon) As DialogResult
        Using New CenteredMessageBox(TryCast(owner, Form))
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Using
    End Function

End Class
