Option Compare Text

''' <summary>
''' Small window with the program's name and version over two status lines (Label4, Label5).
''' While the program waits for the internet connection at start, Button4 lets the user stop
''' waiting: it sets CancelCheckInternet, which the waiting loop reads on each pass.
''' </summary>
Public Class FrmSplash

    ''' <summary>Set by Button4; the caller's waiting loop stops when it is True.</summary>
    Public CancelCheckInternet As Boolean

    Private Sub FrmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)
        Text = ProgramName
        Label1.Text = ProgramName
        Label2.Text = "Version " & VersionNumber & BuildRevisionNumber
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        CancelCheckInternet = True
        Button4.Enabled = False
        Label5.Text = "Cancelled"
    End Sub

End Class
