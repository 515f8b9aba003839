' Button1_Click closes the scanner link, copies the port list and the baud list out of the main
' form, and starts Detect on a background thread. Detect tries each port in turn and sends every
' grid and label change back to the form thread through Invoke. The worker and the form share
' _Cancel, _FoundPort and _FoundBaud. Closing the form stops the worker first, then reopens the
' link if a search had closed it.
Option Compare Text

Imports System.Threading

#Region " Auto Detect Ports form "

''' <summary>
''' Auto Detect Ports: closes the scanner port, then tries every serial port at each baud rate the
''' selected scanner type offers with that type's identify command, and offers the first port that
''' answers. "Use Port" puts the port and baud rate into the main form; the scanner link is reopened
''' when the window closes, on the chosen or the previous port.
''' </summary>
Public Class FrmCommRF
    ''' <summary>
    ''' The thread running Detect; FormClosed waits up to three seconds for it to end.
    ''' </summary>
    Private _Thread As Thread
    ''' <summary>
    ''' Set only when the form closes. Detect checks it before each port and baud attempt and during
    ''' each reply wait, and returns without touching the form once it is set.
    ''' </summary>
    Private _Cancel As Boolean
    ''' <summary>
    ''' Set once a search has closed the link, so FormClosed calls SerialPortOpen only when a search
    ''' actually closed it.
    ''' </summary>
    Private _PortClosed As Boolean
    ''' <summary>
    ''' Empty means no scanner has been found yet. Detect fills this and _FoundBaud together, and
    ''' Button2 copies both into the main form.
    ''' </summary>
    Private _FoundPort As String = String.Empty
    Private _FoundBaud As String = String.Empty

#Region " Form Load/Unload "

    Private Sub FrmCommRF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFormIcon(Me)

        DataGridView1.RowTemplate.Height = 21
        DataGridView1.Columns.Add("Port", "Port")
        DataGridView1.Columns.Add("Baud", "Baud Rate")
        DataGridView1.Columns.Add("Result", "Result")
        DataGridView1.Columns(0).Width = 60
        DataGridView1.Columns(1).Width = 80
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        Label2.Text = fMain.ComboBox11.Text
        ' Without a scanner type there is no identify command to send, so detection is not
        ' offered.
        If _RadioType = RadioType.None Then
            Label3.Text = "Select The Scanner Type First"
            Button1.Enabled = False
        End If
    End Sub

    Private Sub FrmCommRF_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _Cancel = True
        If _Thread IsNot Nothing Then _Thread.Join(3000)
        If _PortClosed Then fMain.SerialPortOpen(False)
    End Sub

#End Region

#Region " Identify Command "

    ''' <summary>
    ''' The command that makes the selected type name itself, and the start of its answer. GRE
    ''' scanners have none; their display request is used and its frame start is the answer.
    ''' </summary>
    Private Shared Sub GetIdentifyCommand(ByRef Command As String, ByRef Answer As String)
        Select Case _RadioType
            Case RadioType.BC250D, RadioType.BC296D, RadioType.BC780XLT, RadioType.BC785D, RadioType.BC796D,
                 RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052
                Command = "SI" & vbCr : Answer = "SI "
            Case RadioType.PRO106, RadioType.PRO107, RadioType.PRO18, RadioType.PRO197, RadioType.PRO651, RadioType.PRO652, RadioType.PRO668,
                 RadioType.PSR310, RadioType.PSR410, RadioType.PSR500, RadioType.PSR600, RadioType.PSR800, RadioType.WS1040, RadioType.WS1065, RadioType.WS1080
                ' For these types Detect accepts the frame start alone as an answer, without
                ' waiting for a carriage return.
                Command = Chr(2) & "L" & Chr(3) & "O" : Answer = Chr(2) & "L"
            Case Else
                Command = "MDL" & vbCr : Answer = "MDL,"
        End Select
    End Sub

#End Region

#Region " Detect Button "

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Button1.Enabled = False
        Button2.Enabled = False
        DataGridView1.Rows.Clear()
        _FoundPort = String.Empty
        _FoundBaud = String.Empty
        Label3.Text = "Searching..."

        ' The scanner may sit on the port in use, so the link is closed while searching.
        fMain.TimerPollSerial.Stop()
        If SerialPort1 IsNot Nothing Then SerialPort1.Close()
        _PortClosed = True

        ' GetComPorts refreshes the port list first; the "None" and "URL" entries are not serial
        ' ports, so they are dropped. The remaining entries are port numbers, which Detect
        ' prefixes with "COM".
        GetComPorts(fMain.ComboBox12)
        Dim Ports As New List(Of String)
        For Each p As Object In fMain.ComboBox12.Items
            If CStr(p) <> "None" AndAlso CStr(p) <> "URL" Then Ports.Add(CStr(p))
        Next
        Dim Bauds As New List(Of String)
        For Each b As Object In fMain.ComboBox13.Items
            Bauds.Add(CStr(b))
        Next
        Dim Command As String = String.Empty
        Dim Answer As String = String.Empty
        GetIdentifyCommand(Command, Answer)

        Cursor = Cursors.WaitCursor
        ' The lists and the command are read here on the form thread, so the worker never reads
        ' the main form's controls itself.
        _Thread = New Thread(Sub() Detect(Ports, Bauds, Command, Answer))
        _Thread.IsBackground = True
        _Thread.Start()
    End Sub

    ''' <summary>
    ''' Worker: each port at each baud rate until one answers. A port that cannot be opened is not
    ''' tried at its other rates.
    ''' </summary>
    Private Sub Detect(ByVal Ports As List(Of String), ByVal Bauds As List(Of String), ByVal Command As String, ByVal Answer As String)
        For Each Port As String In Ports
            For Each Baud As String In Bauds
                If _Cancel Then Exit Sub
                ' Rows.Add returns the new row's index through Invoke, and the result is written
                ' back to that same row later.
                Dim Row As Integer = CInt(Invoke(Function() DataGridView1.Rows.Add(Port, Baud, "Trying")))
                Dim Result As String
                Dim Found As Boolean
                Dim Opened As Boolean
                Using p As New MySerialPort
                    Try
                        p.PortName = "COM" & Port
                        p.BaudRate = CInt(Baud)
                        p.ReadTimeout = 1
                        p.WriteTimeout = 500
                        ' Code page 28591 (ISO-8859-1) maps each byte to one character, so control
                        ' bytes such as Chr(2) are matched exactly.
                        p.Encoding = System.Text.Encoding.GetEncoding(28591)
                        p.RtsEnable = True
                        p.DtrEnable = True
                        p.Open()
                        Opened = True
                        ' Bytes left over from earlier traffic are dropped so they cannot be
                        ' mistaken for this command's answer.
                        p.DiscardInBuffer()
                        p.Write(Command)
                        Dim Reply As String = String.Empty
                        Dim sw As Stopwatch = Stopwatch.StartNew
                        ' The reply is read in 50 ms steps for up to 700 ms. A text answer such as
                        ' "MDL," only counts once the reply ends in a carriage return, so a
                        ' half-received line waits for the next read.
                        Do While sw.ElapsedMilliseconds < 700 AndAlso Not _Cancel
                            Thread.Sleep(50)
                            Reply &= p.ReadExisting()
                            Dim i As Integer = Reply.IndexOf(Answer, StringComparison.Ordinal)
                            If i > -1 AndAlso (Reply.EndsWith(vbCr) OrElse Answer = Chr(2) & "L") Then
                                Found = True
                                ' Anything received before the answer is cut away, so the grid
                                ' shows the answer alone.
                                Reply = Reply.Substring(i)
                                Exit Do
                            End If
                        Loop
                        Result = If(Found, CleanASCII_2(Reply.Replace(vbCr, " ")).Trim, "No Answer")
                        p.Close()
                    Catch ex As Exception
                        ' Opened tells a port that could not be opened apart from one that failed
                        ' after opening; the Not Opened case also ends the baud loop below.
                        Result = If(Opened, "Error: " & ex.Message, "Unable To Open")
                    End Try
                End Using

                Invoke(Sub()
                           DataGridView1.Rows(Row).Cells(2).Value = Result
                           If Found Then
                               DataGridView1.ClearSelection()
                               DataGridView1.Rows(Row).Selected = True
                           End If
                       End Sub)
                If Found Then
                    _FoundPort = Port
                    _FoundBaud = Baud
                    Exit For
                End If
                If Not Opened Then Exit For
            Next
            ' A find ends the search without trying the remaining ports.
            If _FoundPort <> String.Empty Then Exit For
        Next

        ' After a cancel the form may already be closed, so it is not updated.
        If _Cancel Then Exit Sub
        Invoke(Sub()
                   Cursor = Cursors.Default
                   Button1.Enabled = True
                   If _FoundPort <> String.Empty Then
                       Label3.Text = "Scanner Found On Port " & _FoundPort & " At " & _FoundBaud & " Baud"
                       Button2.Enabled = True
                       Button2.Select()
                   Else
                       Label3.Text = "No Scanner Found"
                   End If
               End Sub)
    End Sub

#End Region

#Region " Use Port / Close Buttons "

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Button2 is enabled only after a find, so both values are set here.
        fMain.ComboBox12.Text = _FoundPort
        fMain.ComboBox13.Text = _FoundBaud
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Close()
    End Sub

#End Region

End Class

#End Region
