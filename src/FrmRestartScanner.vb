Option Compare Text

#Region " Restart Scanner form "

''' <summary>
''' Shown by the main form's one-second tick once no Ethernet audio has come from the scanner for
''' 30 seconds. The main form fills Label3 with the time the loss began and refreshes Label5 with
''' the elapsed time; it closes the form itself when the audio returns.
''' </summary>
Public Class FrmRestartScanner

    Private Sub FrmRestartScanner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)
    End Sub

    ''' <summary>
    ''' Close hides the prompt for this loss only: the main form keeps the reference and updates the
    ''' elapsed label until the audio returns or the setting is turned off.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Hide()
    End Sub

End Class

#End Region
