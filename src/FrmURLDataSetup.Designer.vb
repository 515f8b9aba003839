Partial Class FrmURLDataSetup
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

    Public WithEvents Button2 As DMButton
    Public WithEvents TextBox2 As DMTextBox
    Public WithEvents Label7 As DMLabel
    Public WithEvents Label6 As DMLabel
    Public WithEvents Label3 As DMLabel
    Public WithEvents Label11 As DMLabel
    Public WithEvents Label9 As DMLabel
    Public WithEvents Label10 As DMLabel
    Public WithEvents Label8 As DMLabel
    Public WithEvents Label1 As DMLabel
    Public WithEvents Button1 As DMButton
    Public WithEvents Label4 As DMLabel
    Public WithEvents Label5 As DMLabel
    Public WithEvents Label19 As DMLabel
    Public WithEvents ComboBox1 As DMComboBox
    Friend WithEvents Button3 As DMButton
    Public WithEvents Label21 As DMLabel
    Public WithEvents Label23 As DMLabel
    Public WithEvents Label24 As DMLabel
    Public WithEvents Label2 As DMLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Button2 = New DMButton()
        TextBox2 = New DMTextBox()
        Label7 = New DMLabel()
        Label6 = New DMLabel()
        Label3 = New DMLabel()
        Label11 = New DMLabel()
        Label9 = New DMLabel()
        Label10 = New DMLabel()
        Label8 = New DMLabel()
        Label1 = New DMLabel()
        Label2 = New DMLabel()
        Button1 = New DMButton()
        Label4 = New DMLabel()
        Label5 = New DMLabel()
        Label19 = New DMLabel()
        ComboBox1 = New DMComboBox()
        Button3 = New DMButton()
        Label21 = New DMLabel()
        Label23 = New DMLabel()
        Label24 = New DMLabel()
        SuspendLayout()
        ' 
        ' Button2
        ' 
        Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button2.Location = New Point(338, 169)
        Button2.Name = "Button2"
        Button2.Size = New Size(79, 26)
        Button2.TabIndex = 19
        Button2.Text = "Close"
        ' 
        ' TextBox2
        ' 
        TextBox2.BackColor = SystemColors.Control
        TextBox2.BorderStyle = BorderStyle.None
        TextBox2.ForeColor = Color.Black
        TextBox2.Location = New Point(16, 61)
        TextBox2.Multiline = True
        TextBox2.Name = "TextBox2"
        TextBox2.ReadOnly = True
        TextBox2.Size = New Size(127, 21)
        TextBox2.TabIndex = 3
        TextBox2.TabStop = False
        TextBox2.Text = "Usage:  192.168.1.5"
        TextBox2.WordWrap = False
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.BackColor = SystemColors.Control
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(292, 92)
        Label7.Name = "Label7"
        Label7.Size = New Size(55, 15)
        Label7.TabIndex = 9
        Label7.Text = "00:00:00"
        Label7.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.BackColor = SystemColors.Control
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(203, 92)
        Label6.Name = "Label6"
        Label6.Size = New Size(84, 15)
        Label6.TabIndex = 8
        Label6.Text = "Time Elapsed"
        Label6.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(141, 92)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 15)
        Label3.TabIndex = 5
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.BackColor = SystemColors.Control
        Label11.ForeColor = Color.Black
        Label11.Location = New Point(292, 144)
        Label11.Name = "Label11"
        Label11.Size = New Size(14, 15)
        Label11.TabIndex = 13
        Label11.Text = "0"
        Label11.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.BackColor = SystemColors.Control
        Label9.ForeColor = Color.Black
        Label9.Location = New Point(292, 118)
        Label9.Name = "Label9"
        Label9.Size = New Size(14, 15)
        Label9.TabIndex = 11
        Label9.Text = "0"
        Label9.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.BackColor = SystemColors.Control
        Label10.ForeColor = Color.Black
        Label10.Location = New Point(203, 144)
        Label10.Name = "Label10"
        Label10.Size = New Size(56, 15)
        Label10.TabIndex = 12
        Label10.Text = "Bytes RX"
        Label10.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.BackColor = SystemColors.Control
        Label8.ForeColor = Color.Black
        Label8.Location = New Point(203, 118)
        Label8.Name = "Label8"
        Label8.Size = New Size(54, 15)
        Label8.TabIndex = 10
        Label8.Text = "Bytes TX"
        Label8.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(16, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(81, 15)
        Label1.TabIndex = 0
        Label1.Text = "Scanner URL"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(16, 92)
        Label2.Name = "Label2"
        Label2.Size = New Size(107, 15)
        Label2.TabIndex = 4
        Label2.Text = "UDP Scanner Port"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(217, 169)
        Button1.Name = "Button1"
        Button1.Size = New Size(79, 26)
        Button1.TabIndex = 18
        Button1.Text = "Reconnect"
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(16, 118)
        Label4.Name = "Label4"
        Label4.Size = New Size(116, 15)
        Label4.TabIndex = 6
        Label4.Text = "UDP Computer Port"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.BackColor = SystemColors.Control
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(141, 118)
        Label5.Name = "Label5"
        Label5.Size = New Size(0, 15)
        Label5.TabIndex = 7
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.BackColor = SystemColors.Control
        Label19.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label19.ForeColor = Color.Red
        Label19.Location = New Point(26, 174)
        Label19.Name = "Label19"
        Label19.Size = New Size(117, 15)
        Label19.TabIndex = 14
        Label19.Text = "UDP Not Connected"
        Label19.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ComboBox1
        ' 
        ComboBox1.ItemHeight = 15
        ComboBox1.Location = New Point(16, 34)
        ComboBox1.MaxDropDownItems = 10
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New Size(214, 23)
        ComboBox1.TabIndex = 1
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(246, 32)
        Button3.Name = "Button3"
        Button3.Size = New Size(171, 26)
        Button3.TabIndex = 2
        Button3.Text = "Auto Detect IP Scanners"
        Button3.UseVisualStyleBackColor = True
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.BackColor = SystemColors.Control
        Label21.Location = New Point(16, 252)
        Label21.Name = "Label21"
        Label21.Size = New Size(247, 15)
        Label21.TabIndex = 17
        Label21.Text = "Disable the IP in the scanner then reenable."
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.BackColor = SystemColors.Control
        Label23.Location = New Point(16, 232)
        Label23.Name = "Label23"
        Label23.Size = New Size(115, 15)
        Label23.TabIndex = 16
        Label23.Text = "Restart the scanner"
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.BackColor = SystemColors.Control
        Label24.Font = New Font("Arial", 11.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label24.ForeColor = Color.Blue
        Label24.Location = New Point(16, 212)
        Label24.Name = "Label24"
        Label24.Size = New Size(238, 17)
        Label24.TabIndex = 15
        Label24.Text = "If the data does not want to connect"
        ' 
        ' FrmURLDataSetup
        ' 
        AcceptButton = Button2
        AutoScaleMode = AutoScaleMode.None
        CancelButton = Button2
        ClientSize = New Size(432, 279)
        ControlBox = False
        Controls.Add(Label21)
        Controls.Add(Label23)
        Controls.Add(Label24)
        Controls.Add(Button3)
        Controls.Add(ComboBox1)
        Controls.Add(Label19)
        Controls.Add(Label5)
        Controls.Add(Label4)
        Controls.Add(Button1)
        Controls.Add(TextBox2)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(Label3)
        Controls.Add(Label11)
        Controls.Add(Label9)
        Controls.Add(Label10)
        Controls.Add(Label8)
        Controls.Add(Label1)
        Controls.Add(Label2)
        Controls.Add(Button2)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmURLDataSetup"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "URL Comm Port Setup & Monitor"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
