Option Compare Text

Imports System.ComponentModel

''' <summary>
''' Shows this version beside the newest one. Opened with NewVersionFound True by the start-up or
''' daily check, which gives the newer version in Tag; opened from the menu with False, it asks
''' the same version address itself. When the address does not answer it says the check failed.
''' </summary>
Public Class FrmCheckNewestVersion

    Private _NewVersionFound As Boolean
    Private WithEvents CheckBackgroundWorker As BackgroundWorker

    Private Sub FrmCheckNewestVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)
        Text = ProgramName & " - Check For Newest Version"
        Label2.Text = VersionNumber & BuildRevisionNumber

        If _NewVersionFound Then
            ShowResult(New String() {String.Empty, String.Empty, CStr(Tag)})
        Else
            Label4.Text = "Checking..."
            CheckBackgroundWorker = New BackgroundWorker
            CheckBackgroundWorker.RunWorkerAsync()
        End If
        Button2.Select()
    End Sub

    ''' <summary>
    ''' Asks the version address, as the start-up check does, on a worker thread so the window
    ''' stays responsive. An address that does not answer gives an empty reply.
    ''' </summary>
    Private Sub CheckBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles CheckBackgroundWorker.DoWork
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.InvariantCulture
        e.Result = HTTPDownloadString(PSS.a17("ppnirvnru/r.asr.w/:pth.osetercgoncopww/sth"), Nothing, Nothing).Split(CChar(","))
    End Sub

    Private Sub CheckBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles CheckBackgroundWorker.RunWorkerCompleted
        CheckBackgroundWorker = Nothing
        If IsDisposed Then Exit Sub
        If e.Error Is Nothing Then ShowResult(DirectCast(e.Result, String())) Else ShowResult(New String() {})
    End Sub

    ''' <summary>
    ''' The reply's third field is the newest version, as in the start-up check. A reply with fewer
    ''' fields means the address did not answer.
    ''' </summary>
    Friend Sub ShowResult(ByVal A() As String)
        If A.Length > 2 AndAlso A(2).Trim <> String.Empty Then
            Label4.Text = A(2).Trim
            If NewerVersion(VersionNumber, A(2)) Then
                Label5.Text = "A Newer Version Of " & ProgramName & " Is Available."
                Button1.Visible = True
            Else
                Label5.Text = "You Have The Newest Version."
                Button1.Visible = False
            End If
        Else
            Label4.Text = "Unknown"
            Label5.Text = "Unable To Check For The Newest Version." & ControlChars.Cr & "Check The Internet Connection And Try Again Later."
            Button1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the program's website, the address shown on the About tab.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Process.Start(fMain.LinkLabel2.Text)
        Catch ex As Exception
            Common_PS_RF.Message(Me, "Unable To Open The Website" & ControlChars.Cr & ControlChars.Cr & fMain.LinkLabel2.Text, False)
        End Try
    End Sub

End Class
