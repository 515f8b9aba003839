Option Compare Text

#Region " URL Audio Setup form "

''' <summary>
''' The network scanner's audio address (URLAudioList, most recent first), the state of its audio
''' session and the loss-of-audio options. Reconnect rebuilds the audio client the same way the
''' client's own restart request does.
''' </summary>
Public Class FrmURLAudioSetup
    Private _Timer As Timers.Timer
#Region " Form Load/Unload "

    Private Sub FrmURLAudioSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)

        For Each a As String In URLAudioList
            ComboBox1.Items.Add(a)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

        CheckBox1.Checked = URLAudioLog
        CheckBox2.Checked = URLAudioLossShowFrmRestartScanner

        TimerEvent(Nothing, Nothing)
        _Timer = New Timers.Timer(1000)
        AddHandler _Timer.Elapsed, AddressOf TimerEvent
        _Timer.SynchronizingObject = Me
        _Timer.Start()
        Button2.Select()
    End Sub

#End Region

#Region " Timer Event "

    Private Sub TimerEvent(ByVal source As Object, ByVal e As Timers.ElapsedEventArgs)
        Label3.Text = If(URLAudioTCPConnected, "Connected", "Not Connected")
        Label5.Text = If(URLAudioUDPConnected, "Receiving", "Not Receiving")
        Dim sw As Stopwatch = URLAudioSW
        If sw IsNot Nothing AndAlso sw.IsRunning Then
            Label7.Text = TimeSpan.FromSeconds(Math.Floor(sw.Elapsed.TotalSeconds)).ToString("d\:hh\:mm\:ss")
        Else
            Label7.Text = "0:00:00:00"
        End If
        Label19.Visible = Not (URLAudioTCPConnected AndAlso URLAudioUDPConnected)
    End Sub

#End Region

#Region " Options "

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        URLAudioLog = CheckBox1.Checked
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        URLAudioLossShowFrmRestartScanner = CheckBox2.Checked
    End Sub

#End Region

#Region " Reconnect Button "

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        _Timer.Stop()
        Label3.Text = String.Empty
        Label5.Text = String.Empty
        Label19.Visible = True
        Application.DoEvents()

        'Put in top spot
        Dim newurlhost As String = ComboBox1.Text.Trim
        If newurlhost <> String.Empty Then
            Dim ndx As Integer = ComboBox1.FindStringExact(newurlhost)
            If ndx > -1 Then
                ComboBox1.Items.RemoveAt(ndx)
            End If
            ComboBox1.Items.Insert(0, newurlhost)
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            If ComboBox1.Items.Count > 20 Then ComboBox1.Items.RemoveAt(20)
        End If

        URLAudioList.Clear()
        For Each a As String In ComboBox1.Items
            URLAudioList.Add(a)
        Next

        ' Rebuilds the client on the new first address when an input uses URL audio.
        If URLAudioList.Count > 0 Then fMain.UpdateGUI(37, True)

        Application.DoEvents()
        _Timer.Start()
    End Sub

#End Region

#Region " Close Button "

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

#End Region

    Private Sub FrmURLAudioSetup_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If _Timer IsNot Nothing Then
            _Timer.Close()
            RemoveHandler _Timer.Elapsed, AddressOf TimerEvent
            _Timer.Dispose()
            _Timer = Nothing
        End If
    End Sub
End Class

#End Region
