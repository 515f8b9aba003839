Option Compare Text

#Region " Broadcastify Auto Configure form "

Imports com.radioreference.api

''' <summary>
''' Asks for the RadioReference user name and password, fetches the account's feeds from the
''' RadioReference web service and lets the user pick one by its description. OK gives the chosen
''' feed back through Tag as a String array {server, port, mount, password, feed ID}; Cancel leaves
''' Tag as Nothing.
''' </summary>
Public Class FrmRRAutoConfig

    Private _Service As RRWebService
    Private _Feeds() As userFeedBroadcast

#Region " Form Load/Unload "

    Private Sub FrmRRAutoConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)
        TextBox1.Select()
    End Sub

    Private Sub FrmRRAutoConfig_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If _Service IsNot Nothing Then
            RemoveHandler _Service.getUserFeedBroadcastsCompleted, AddressOf Service_getUserFeedBroadcastsCompleted
            _Service.Dispose()
            _Service = Nothing
        End If
    End Sub

#End Region

#Region " Get Feeds Button "

    ''' <summary>
    ''' Starts the feed lookup for the entered account. The answer arrives on this form's thread
    ''' in Service_getUserFeedBroadcastsCompleted.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' A list from an earlier lookup no longer applies once a new one starts.
        _Feeds = Nothing
        ComboBox1.Items.Clear()
        Button2.Enabled = False
        Button1.Enabled = False
        Label4.Text = "Contacting RadioReference..."

        If _Service Is Nothing Then
            _Service = New RRWebService
            AddHandler _Service.getUserFeedBroadcastsCompleted, AddressOf Service_getUserFeedBroadcastsCompleted
        End If

        Dim Auth As New authInfo
        Auth.username = TextBox1.Text.Trim
        Auth.password = TextBox2.Text
        _Service.getUserFeedBroadcastsAsync(Auth)

    End Sub

    ''' <summary>
    ''' Lists the account's feeds by description. A wrong user name or password comes back from the
    ''' service as a SOAP fault, whose text is shown in Label4 like any other failure.
    ''' </summary>
    Private Sub Service_getUserFeedBroadcastsCompleted(ByVal sender As Object, ByVal e As getUserFeedBroadcastsCompletedEventArgs)

        ' The form may have been closed while the call was running.
        If IsDisposed Then Exit Sub
        Button1.Enabled = True

        If e.Error IsNot Nothing Then
            Label4.Text = e.Error.Message
            Exit Sub
        End If

        ' Result is read once: every read repeats the error check.
        Dim Feeds() As userFeedBroadcast = e.Result
        If Feeds Is Nothing OrElse Feeds.Length = 0 Then
            Label4.Text = "No Broadcastify feeds found for this account."
            Exit Sub
        End If

        _Feeds = Feeds
        For Each Feed As userFeedBroadcast In Feeds
            ComboBox1.Items.Add(Feed.descr)
        Next
        ComboBox1.SelectedIndex = 0
        Label4.Text = String.Empty
        Button2.Enabled = True
        AcceptButton = Button2

    End Sub

#End Region

#Region " OK Button "

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Feed As userFeedBroadcast = _Feeds(ComboBox1.SelectedIndex)
        Tag = New String() {Feed.hostname, Feed.port.ToString, Feed.mount, Feed.password, Feed.feedId.ToString}
        Close()
    End Sub

#End Region

#Region " Cancel Button "

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub

#End Region

End Class

#End Region
