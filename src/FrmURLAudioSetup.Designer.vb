Partial Class FrmURLAudioSetup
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
    Public WithEvents ComboBox1 As DMComboBox
    Public WithEvents TextBox2 As DMTextBox
    Public WithEvents Label2 As DMLabel
    Public WithEvents Label3 As DMLabel
    Public WithEvents Label4 As DMLabel
    Public WithEvents Label5 As DMLabel
    Public WithEvents Label6 As DMLabel
    Public WithEvents Label7 As DMLabel
    Public WithEvents CheckBox1 As DMCheckBox
    Public WithEvents CheckBox2 As DMCheckBox
    Public WithEvents Label19 As DMLabel
    Public WithEvents Button1 As DMButton
    Public WithEvents Button2 As DMButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New DMLabel()
        ComboBox1 = New DMComboBox()
        TextBox2 = New DMTextBox()
        Label2 = New DMLabel()
        Label3 = New DMLabel()
        Label4 = New DMLabel()
        Label5 = New DMLabel()
        Label6 = New DMLabel()
        Label7 = New DMLabel()
        CheckBox1 = New DMCheckBox()
        CheckBox2 = New DMCheckBox()
        Label19 = New DMLabel()
        Button1 = New DMButton()
        Button2 = New DMButton()
        SuspendLayout()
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
        ' TextBox2
        ' 
        TextBox2.BackColor = SystemColors.Control
        TextBox2.BorderStyle = BorderStyle.None
        TextBox2.ForeColor = Color.Black
        TextBox2.Location = New Point(16, 61)
        TextBox2.Multiline = True
        TextBox2.Name = "TextBox2"
        TextBox2.ReadOnly = True
        TextBox2.Size = New Size(214, 21)
        TextBox2.TabIndex = 2
        TextBox2.TabStop = False
        TextBox2.Text = "Usage:  192.168.1.5"
        TextBox2.WordWrap = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(16, 92)
        Label2.Name = "Label2"
        Label2.Size = New Size(107, 15)
        Label2.TabIndex = 3
        Label2.Text = "TCP (RTSP)"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(141, 92)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 15)
        Label3.TabIndex = 4
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(16, 118)
        Label4.Name = "Label4"
        Label4.Size = New Size(107, 15)
        Label4.TabIndex = 5
        Label4.Text = "UDP (RTP Audio)"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.BackColor = SystemColors.Control
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(141, 118)
        Label5.Name = "Label5"
        Label5.Size = New Size(0, 15)
        Label5.TabIndex = 6
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.BackColor = SystemColors.Control
        Label6.ForeColor = Color.Black
        Label6.Location = New Point(16, 144)
        Label6.Name = "Label6"
        Label6.Size = New Size(107, 15)
        Label6.TabIndex = 7
        Label6.Text = "Since Last Audio"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.BackColor = SystemColors.Control
        Label7.ForeColor = Color.Black
        Label7.Location = New Point(141, 144)
        Label7.Name = "Label7"
        Label7.Size = New Size(55, 15)
        Label7.TabIndex = 8
        Label7.Text = "0:00:00:00"
        ' 
        ' CheckBox1
        ' 
        CheckBox1.AutoSize = True
        CheckBox1.Location = New Point(16, 172)
        CheckBox1.Name = "CheckBox1"
        CheckBox1.Size = New Size(300, 19)
        CheckBox1.TabIndex = 9
        CheckBox1.Text = "Log Loss Of Audio (Ethernet Audio Log.txt)"
        CheckBox1.UseVisualStyleBackColor = True
        ' 
        ' CheckBox2
        ' 
        CheckBox2.AutoSize = True
        CheckBox2.Location = New Point(16, 196)
        CheckBox2.Name = "CheckBox2"
        CheckBox2.Size = New Size(300, 19)
        CheckBox2.TabIndex = 10
        CheckBox2.Text = "Show Restart Scanner After 30 Sec. Loss Of Audio"
        CheckBox2.UseVisualStyleBackColor = True
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.BackColor = SystemColors.Control
        Label19.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label19.ForeColor = Color.Red
        Label19.Location = New Point(26, 234)
        Label19.Name = "Label19"
        Label19.Size = New Size(130, 15)
        Label19.TabIndex = 11
        Label19.Text = "Audio Not Connected"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(217, 229)
        Button1.Name = "Button1"
        Button1.Size = New Size(79, 26)
        Button1.TabIndex = 12
        Button1.Text = "Reconnect"
        ' 
        ' Button2
        ' 
        Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button2.Location = New Point(338, 229)
        Button2.Name = "Button2"
        Button2.Size = New Size(79, 26)
        Button2.TabIndex = 13
        Button2.Text = "Close"
        ' 
        ' FrmURLAudioSetup
        ' 
        AcceptButton = Button2
        AutoScaleMode = AutoScaleMode.None
        CancelButton = Button2
        ClientSize = New Size(432, 270)
        ControlBox = False
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(Label19)
        Controls.Add(CheckBox2)
        Controls.Add(CheckBox1)
        Controls.Add(Label7)
        Controls.Add(Label6)
        Controls.Add(Label5)
        Controls.Add(Label4)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(TextBox2)
        Controls.Add(ComboBox1)
        Controls.Add(Label1)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmURLAudioSetup"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "URL Audio Setup & Monitor"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
