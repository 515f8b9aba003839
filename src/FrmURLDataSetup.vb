' Shows the live state of a UDP link for URL data and lets the user change its host. On load it
' fills the host combo from the shared URLDataList and then refreshes the port, elapsed-time,
' byte-count and disconnected-indicator labels every second from a timer that runs on the form's
' thread. Reconnect moves the typed host to the top of a list of at most 20, writes the list back
' to URLDataList and asks fMain to reopen the port. Auto-detect takes a host from a dialog and
' reconnects when it differs.
Option Compare Text

#Region " URL Data Setup form "

Imports System.Threading

Public Class FrmURLDataSetup
    Private _Timer As Timers.Timer
#Region " Form Load/Unload "

    Private Sub FrmURLDataSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)

        For Each a As String In URLDataList
            ComboBox1.Items.Add(a)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0

        ' Filled once here so the labels are correct before the first tick, a second later.
        TimerEvent(Nothing, Nothing)
        _Timer = New Timers.Timer(1000)
        AddHandler _Timer.Elapsed, AddressOf TimerEvent
        ' Elapsed is marshalled onto the form's thread, so TimerEvent can set label properties
        ' directly.
        _Timer.SynchronizingObject = Me
        _Timer.Start()
        Button2.Select()
    End Sub

#End Region

#Region " Timer Event "

    Private Sub TimerEvent(ByVal source As Object, ByVal e As Timers.ElapsedEventArgs)

        Label3.Text = URLDataUDPScannerPort
        Label5.Text = URLDataUDPComputerPort
        ' With no start time the clock reads zero; with one set but disconnected, the label keeps
        ' its last value, so the time freezes.
        If URLDataStartTime = Nothing Then
            Label7.Text = "00:00:00"
        Else
            If URLDataUDPConnected = True Then
                Label7.Text = FormatDuration(URLDataStartTime)
            End If
        End If
        Label9.Text = URLDataBytesTX.ToString("#,##0")
        Label11.Text = URLDataBytesRX.ToString("#,##0")

        Label19.Visible = Not URLDataUDPConnected
    End Sub

#End Region

#Region " Reconnect Button "

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Stopped so a tick during DoEvents cannot refill the blanked labels before the reconnect.
        _Timer.Stop()
        Label3.Text = String.Empty
        Label5.Text = String.Empty
        Label7.Text = "00:00:00"
        Label9.Text = "0"
        Label11.Text = "0"
        Label19.Visible = True
        Application.DoEvents()

        'Put in top spot
        Dim newurlhost As String = ComboBox1.Text.Trim
        If newurlhost <> String.Empty Then
            ' An existing match is removed first, so a host at index 5 moves to index 0 instead of
            ' appearing twice.
            Dim ndx As Integer = ComboBox1.FindStringExact(newurlhost)
            If ndx > -1 Then
                ComboBox1.Items.RemoveAt(ndx)
            End If
            ComboBox1.Items.Insert(0, newurlhost)
            If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
            ' After inserting, a 21st entry at index 20 is dropped, keeping at most 20 hosts.
            If ComboBox1.Items.Count > 20 Then ComboBox1.Items.RemoveAt(20)
        End If

        URLDataList.Clear()
        For Each a As String In ComboBox1.Items
            URLDataList.Add(a)
        Next
        Application.DoEvents()
        _Timer.Start()
        fMain.SerialPortOpen(True)
    End Sub

#End Region

#Region " Close Button "

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

#End Region

#Region " Auto Detect IP Scanner "

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim frm As New FrmAutoDetectIPScanners(ComboBox1.Text)

        frm.Location = New Point(Me.Width + Me.Location.X, Me.Location.Y + 26)
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If frm.DataGridView19.SelectedRows.Count > 0 Then
                Dim tempstr As String = ComboBox1.Text
                Dim rw As DataGridViewRow = frm.DataGridView19.SelectedRows(0)
                ComboBox1.Text = rw.Cells(2).Value.ToString  'IP Address
                ' Reconnect only when the chosen address differs from the previous text.
                If tempstr <> ComboBox1.Text Then Button1_Click(Nothing, Nothing)

                ' Any failure while setting fMain's radio type is ignored.
                If _RadioType.ToString <> CStr(rw.Cells(0).Value).Trim Then 'Radio Type
                    If CStr(rw.Cells(0).Value).Trim <> String.Empty Then
                        Try
                            fMain.ComboBox11.Text = CStr(rw.Cells(0).Value).Trim
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
        End If

        frm.Dispose()
        frm = Nothing
    End Sub

#End Region

    Private Sub FrmURLDataSetup_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If _Timer IsNot Nothing Then
            _Timer.Close()
            RemoveHandler _Timer.Elapsed, AddressOf TimerEvent
            _Timer.Dispose()
            _Timer = Nothing
        End If
    End Sub
End Class

#End Region
