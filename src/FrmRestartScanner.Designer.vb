Partial Class FrmRestartScanner
    Inherits BaseForm

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public WithEvents Label1 As DMLabel
    Public WithEvents Label2 As DMLabel
    Public WithEvents Label3 As DMLabel
    Public WithEvents Label4 As DMLabel
    Public WithEvents Label5 As DMLabel
    Public WithEvents Label6 As DMLabel
    Public WithEvents Label7 As DMLabel
    Public WithEvents Button1 As DMButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New DMLabel()
        Label2 = New DMLabel()
        Label3 = New DMLabel()
        Label4 = New DMLabel()
        Label5 = New DMLabel()
        Label6 = New DMLabel()
        Label7 = New DMLabel()
        Button1 = New DMButton()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.Font = New Font("Arial", 11.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.Red
        Label1.Location = New Point(16, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(260, 18)
        Label1.TabIndex = 0
        Label1.Text = "No Ethernet Audio From The Scanner"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(16, 48)
        Label2.Name = "Label2"
        Label2.Size = New Size(93, 15)
        Label2.TabIndex = 1
        Label2.Text = "Audio Lost At"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(130, 48)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 15)
        Label3.TabIndex = 2
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(16, 72)
        Label4.Name = "Label4"
        Label4.Size = New Size(84, 15)
        Label4.TabIndex = 3
        Label4.Text = "Time Elapsed"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.BackColor = SystemColors.Control
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(130, 72)
        Label5.Name = "Label5"
        Label5.Size = New Size(55, 15)
        Label5.TabIndex = 4
        Label5.Text = "0:00:00:00"
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.BackColor = SystemColors.Control
        Label6.Font = New Font("Arial", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label6.ForeColor = Color.Blue
        Label6.Location = New Point(16, 104)
        Label6.Name = "Label6"
        Label6.Size = New Size(130, 17)
        Label6.TabIndex = 5
        Label6.Text = "Restart the scanner"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.BackColor = SystemColors.Control
        Label7.Location = New Point(16, 128)
        Label7.Name = "Label7"
        Label7.Size = New Size(247, 15)
        Label7.TabIndex = 6
        Label7.Text = "or disable the IP in the scanner then reenable."
        ' 
        ' Button1
        ' 
        Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button1.Location = New Point(228, 156)
        Button1.Name = "Button1"
        Button1.Size = New Size(79, 26)
        Button1.TabIndex = 7
        Button1.Text = "Close"
        ' 
        ' FrmRestartScanner
        ' 
        AcceptButton = Button1
        AutoScaleMode = AutoScaleMode.None
        CancelButton = Button1
        ClientSize = New Size(322, 195)
        ControlBox = False
        Controls.Add(Button1)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(Label5)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmRestartScanner"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.Manual
        Text = "Restart Scanner"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
