' Finds scanners on the local network over UDP and lists them in a grid so one can be picked. On
' first activation, or on Button1, a worker thread sends a fixed ASCII request in two rounds. The
' first goes to the subnet broadcast and the second to the limited broadcast, unless an override
' address is set. Each round reads replies until the socket times out. Valid replies go to the UI
' thread through Invoke and UpdateGrid, which keeps rows ordered and without duplicates. Option
' Compare Text makes = and <> on strings case-insensitive, including the "Up" status test and the
' IP match at the end.
Option Compare Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
Imports System.Threading

Public Class FrmAutoDetectIPScanners
    ''' <summary>
    ''' Used both as the local port the client binds and as the destination port of the broadcasts,
    ''' so replies come back to the same socket.
    ''' </summary>
    Private Const PORT As Integer = 50536
    ''' <summary>
    ''' After a search, the row whose IP Address cell equals this text is selected; if it is empty
    ''' or not found, the first row is.
    ''' </summary>
    Public _OriginalIPAddress As String
    Public Sub New(OriginalIPAddress As String)
        InitializeComponent()
        _OriginalIPAddress = OriginalIPAddress

    End Sub


    ''' <summary>
    ''' Columns must exist before widths are summed; the Fill column adds whatever Width it has at
    ''' this moment.
    ''' </summary>
    Private Sub FrmAutoDetectIPScanners_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FormatDataGridView()
        Dim TotalWidth As Integer
        For Each dc As DataGridViewColumn In DataGridView19.Columns
            TotalWidth += dc.Width
        Next
        DataGridView19.Width = TotalWidth + 2
        ' Adds the grid's left offset plus 2 on both sides, and 10 more, so the form wraps the
        ' grid symmetrically.
        Me.Width = DataGridView19.Width + (DataGridView19.Left + 2) * 2 + 10
        Me.Top = Me.Top - 24
        Me.Height = Button1.Bottom + 50
    End Sub
    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the automatic search
    ''' to the first activation.
    ''' </summary>
    Private AutoSearchDone As Boolean
    Private Sub FrmAutoDetectIPScanners_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        If AutoSearchDone = False Then
            SearchScanner()
            AutoSearchDone = True
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SearchScanner()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Column order matters: UpdateGrid and the final selection read the IP address from cell index
    ''' 2.
    ''' </summary>
    Private Sub FormatDataGridView()
        Dim Column1 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        Dim Column2 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        Dim Column3 As DataGridViewColumn = New DataGridViewTextBoxColumn()
        DataGridView19.RowTemplate.Height = 21
        With Column1
            .Name = "Scanner"
            .HeaderText = "Scanner"
            .Width = 90
        End With
        With Column2
            .Name = "ESN"
            .HeaderText = "ESN"
            .Width = 153
        End With
        With Column3
            .Name = "IPAddress"
            .HeaderText = "IP Address"
            .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
        DataGridView19.Columns.Add(Column1)
        DataGridView19.Columns.Add(Column2)
        DataGridView19.Columns.Add(Column3)
    End Sub

    ''' <summary>
    ''' Disabling Button1 stops a second search from starting while one runs; its bind on PORT would
    ''' fail and it would send nothing. DoEvents repaints the cleared grid and wait cursor before
    ''' the worker starts.
    ''' </summary>
    Private Sub SearchScanner()
        Button1.Enabled = False
        DataGridView19.Rows.Clear()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim ThreadCheckScanner = New Thread(Sub() SearchScanner1())
        ThreadCheckScanner.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and touches controls only through Me.Invoke. Invoke blocks until
    ''' the delegate finishes, so LogBuffer and the counters are never used by two threads at once.
    ''' </summary>
    Private Sub SearchScanner1()
        Dim LogBuffer As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim Count_B As Integer
        Dim Count_C As Integer

        LogBuffer.Append("SearchScanner" & vbNewLine)
        Dim InterfaceNames As String = String.Empty
        Try
            ' Get the Info for all Network Interfaces 
            Dim NetworkInterfaceArray() As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()
            For Each Interface1 As NetworkInterface In NetworkInterfaceArray
                ' Get the Default Gateway IP Address information 
                For Each DefaultGatewayAddress As GatewayIPAddressInformation In Interface1.GetIPProperties().GatewayAddresses
                    ' And does not short-circuit, so both tests run. An interface qualifies only
                    ' if it is up and has a gateway other than 0.0.0.0.
                    If DefaultGatewayAddress.Address.ToString() <> "0.0.0.0" And Interface1.OperationalStatus.ToString() = "Up" Then
                        For Each UnicastIpAddressInformation As UnicastIPAddressInformation In Interface1.GetIPProperties.UnicastAddresses
                            If UnicastIpAddressInformation.Address.AddressFamily = AddressFamily.InterNetwork Then ' Is IPv4 address
                                Dim CurrentIPAdd As String = String.Empty
                                Dim Ips() As String = UnicastIpAddressInformation.Address.ToString.Split(".")
                                If Ips.Length = 4 Then
                                    CurrentIPAdd = String.Join(".", Ips, 0, 3)
                                    InterfaceNames = CurrentIPAdd
                                    LogBuffer.Append("A=" & InterfaceNames & vbNewLine)
                                End If
                            End If
                        Next
                    End If
                Next
            Next
        Catch ex As Exception
        End Try
        If InterfaceNames = String.Empty Then
            InterfaceNames = "255.255.255" ' Defaults to the most common
        End If
        ' RF_SCANNER_DETECT_ADDRESS (e.g. 127.0.0.1) sends both rounds there instead of to the
        ' broadcast addresses, at the scanner port RF_SCANNER_UDP_PORT when that is set; unset, the
        ' broadcasts below go out as they are.
        Dim DetectAddress As String = Environment.GetEnvironmentVariable("RF_SCANNER_DETECT_ADDRESS")
        Dim DetectPort As Integer = MySerialPort.ScannerUDPPort()
        Dim sendbytes As Byte() = System.Text.Encoding.ASCII.GetBytes("SUS,UNIDEN,SCANNER" + Chr(13))
        ' Receive overwrites this endpoint with each reply's sender; nothing reads it afterwards.
        Dim anyIP As New IPEndPoint(IPAddress.Any, PORT)
        Dim Client As UdpClient
        Dim CanBound As Boolean
        ' If PORT is already bound, CanBound stays False, nothing is sent, the grid stays empty,
        ' and only the final UI reset runs.
        Try
            Client = New UdpClient(PORT)
            CanBound = True
        Catch ex As Exception

        End Try

        If CanBound Then
            Try
                ' The Do loops below have no exit. Each round ends only when Receive throws after
                ' 2000 ms without a datagram, which the Catch swallows. The timeout stays set for
                ' the second round.
                Client.Client.ReceiveTimeout = 2000
                If String.IsNullOrEmpty(DetectAddress) Then
                    Client.Send(sendbytes, sendbytes.Length, InterfaceNames & ".255", PORT)
                Else
                    Client.Send(sendbytes, sendbytes.Length, DetectAddress, DetectPort)
                End If
                Do
                    Dim ReturnData As String = System.Text.Encoding.ASCII.GetString(Client.Receive(anyIP)).Trim
                    ' A valid reply starts with "SUS," and has exactly four commas, giving five
                    ' fields. Fields 2, 3 and 4 fill the Scanner, ESN and IP Address columns.
                    If ReturnData.StartsWith("SUS,") Then
                        If Common_PS_RF.CountChar(ReturnData, ",") = 4 Then
                            Me.Invoke(Sub()
                                          UpdateGrid(ReturnData)
                                          Dim ScannerInfo As String = String.Empty
                                          Dim Fields() As String = ReturnData.ToString.Split(",")
                                          ' Four commas always split into five fields, so this
                                          ' test always passes here.
                                          If Fields.Length = 5 Then
                                              ScannerInfo = Fields(2) & "," & Fields(4)
                                              LogBuffer.Append("B=" & ScannerInfo & vbNewLine)
                                              Count_B = Count_B + 1
                                          End If
                                      End Sub)
                        End If
                    End If
                Loop
            Catch ex As Exception
                Dim e = ex
            End Try
            ' Scanners that already answered the first round are dropped by UpdateGrid's octet
            ' match, so each appears once. Count_C counts this round's valid replies.
            Try
                If String.IsNullOrEmpty(DetectAddress) Then
                    Client.Send(sendbytes, sendbytes.Length, "255.255.255.255", PORT)
                Else
                    Client.Send(sendbytes, sendbytes.Length, DetectAddress, DetectPort)
                End If
                Do
                    Dim ReturnData As String = System.Text.Encoding.ASCII.GetString(Client.Receive(anyIP)).Trim
                    If ReturnData.StartsWith("SUS,") Then
                        If Common_PS_RF.CountChar(ReturnData, ",") = 4 Then
                            Me.Invoke(Sub()
                                          UpdateGrid(ReturnData)
                                          Dim ScannerInfo As String = String.Empty
                                          Dim Fields() As String = ReturnData.ToString.Split(",")
                                          If Fields.Length = 5 Then
                                              ScannerInfo = Fields(2) & "," & Fields(4)
                                              LogBuffer.Append("C=" & ScannerInfo & vbNewLine)
                                              Count_C = Count_C + 1
                                          End If
                                      End Sub)
                        End If
                    End If
                Loop
            Catch ex As Exception
                Dim e = ex
            End Try
            Client.Close()
            Client.Dispose()
        End If

        ' If the form was closed while the worker ran, Invoke throws; the Catch ends the thread
        ' quietly.
        Try
            Me.Invoke(Sub()
                          Button1.Enabled = True
                          Button3.Focus()
                          Me.Cursor = Cursors.Arrow
                          If DataGridView19.Rows.Count > 0 Then
                              If String.IsNullOrEmpty(_OriginalIPAddress) = False Then
                                  Dim Selected As Boolean
                                  For Each row As DataGridViewRow In DataGridView19.Rows
                                      If row.Cells(2).Value.ToString = _OriginalIPAddress Then
                                          row.Selected = True
                                          Selected = True
                                          Exit For
                                      End If
                                  Next

                                  If Selected = False Then
                                      DataGridView19.Rows(0).Selected = True
                                  End If
                              Else
                                  DataGridView19.Rows(0).Selected = True
                              End If
                          End If
                      End Sub)

        Catch ex As Exception
        End Try
        ' Only records the two counts when the rounds received a different number of valid
        ' replies.
        If Count_C <> Count_B Then
            LogBuffer.Append("Count-C=" & Count_B & " Count-D=" & Count_C & vbNewLine)
        End If
        If LogBuffer.ToString.EndsWith(vbNewLine) Then
            LogBuffer.Length -= 1
        End If
    End Sub
    ''' <summary>
    ''' Keeps rows ascending by the last octet of the IP and treats a matching last octet as the
    ''' same scanner, whatever the first three octets are. For example, with rows .20 and .45, a
    ''' reply from .30 stops at .45 and is inserted at index 1. A reply from .45 is skipped, and one
    ''' from .60 is appended.
    ''' </summary>
    Private Sub UpdateGrid(ReturnData As String)
        Try
            Dim FieldData() As String = ReturnData.Split(",")
            Dim FoundScanner As Boolean
            ' A non-numeric octet or an address with fewer than four parts throws here, and the
            ' reply is ignored.
            Dim LastOct As Integer = CInt(FieldData(4).Split(".")(3))
            Dim InsertAt As Integer = -1
            For Each gRow As DataGridViewRow In DataGridView19.Rows
                Dim Oct As Integer = CInt(gRow.Cells(2).Value.ToString.Split(".")(3))
                If Oct = LastOct Then
                    FoundScanner = True
                    Exit For
                ElseIf Oct > LastOct Then
                    InsertAt = gRow.Index
                    Exit For
                End If
            Next
            If FoundScanner = False Then
                If InsertAt = -1 Then
                    DataGridView19.Rows.Add(FieldData(2).Trim, FieldData(3).Trim, FieldData(4).Trim)
                Else
                    DataGridView19.Rows.Insert(InsertAt, FieldData(2).Trim, FieldData(3).Trim, FieldData(4).Trim)
                End If
            End If
            ' Clears selection so nothing is highlighted until the final step picks a row.
            DataGridView19.ClearSelection()
        Catch ex As Exception

        End Try
    End Sub


End Class
