Partial Class FrmRRAutoConfig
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
    Public WithEvents TextBox1 As DMTextBox
    Public WithEvents Label2 As DMLabel
    Public WithEvents TextBox2 As DMTextBox
    Public WithEvents Button1 As DMButton
    Public WithEvents Label3 As DMLabel
    Public WithEvents ComboBox1 As DMComboBox
    Public WithEvents Label4 As DMLabel
    Public WithEvents Button2 As DMButton
    Public WithEvents Button3 As DMButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New DMLabel()
        TextBox1 = New DMTextBox()
        Label2 = New DMLabel()
        TextBox2 = New DMTextBox()
        Button1 = New DMButton()
        Label3 = New DMLabel()
        ComboBox1 = New DMComboBox()
        Label4 = New DMLabel()
        Button2 = New DMButton()
        Button3 = New DMButton()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(16, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(158, 15)
        Label1.TabIndex = 0
        Label1.Text = "RadioReference User Name"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TextBox1
        ' 
        TextBox1.Location = New Point(16, 34)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New Size(214, 21)
        TextBox1.TabIndex = 1
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(16, 64)
        Label2.Name = "Label2"
        Label2.Size = New Size(146, 15)
        Label2.TabIndex = 2
        Label2.Text = "RadioReference Password"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TextBox2
        ' 
        TextBox2.Location = New Point(16, 82)
        TextBox2.Name = "TextBox2"
        TextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        TextBox2.Size = New Size(214, 21)
        TextBox2.TabIndex = 3
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(246, 79)
        Button1.Name = "Button1"
        Button1.Size = New Size(95, 26)
        Button1.TabIndex = 4
        Button1.Text = "Get Feeds"
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(16, 114)
        Label3.Name = "Label3"
        Label3.Size = New Size(33, 15)
        Label3.TabIndex = 5
        Label3.Text = "Feed"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' ComboBox1
        ' 
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox1.ItemHeight = 15
        ComboBox1.Location = New Point(16, 132)
        ComboBox1.MaxDropDownItems = 10
        ComboBox1.Name = "ComboBox1"
        ComboBox1.Size = New Size(325, 23)
        ComboBox1.TabIndex = 6
        ' 
        ' Label4
        ' 
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Red
        Label4.Location = New Point(16, 164)
        Label4.Name = "Label4"
        Label4.Size = New Size(325, 34)
        Label4.TabIndex = 7
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Button2
        ' 
        Button2.Enabled = False
        Button2.Location = New Point(178, 208)
        Button2.Name = "Button2"
        Button2.Size = New Size(79, 26)
        Button2.TabIndex = 8
        Button2.Text = "OK"
        ' 
        ' Button3
        ' 
        Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button3.Location = New Point(262, 208)
        Button3.Name = "Button3"
        Button3.Size = New Size(79, 26)
        Button3.TabIndex = 9
        Button3.Text = "Cancel"
        ' 
        ' FrmRRAutoConfig
        ' 
        AcceptButton = Button1
        AutoScaleMode = AutoScaleMode.None
        CancelButton = Button3
        ClientSize = New Size(358, 248)
        ControlBox = False
        Controls.Add(Label1)
        Controls.Add(TextBox1)
        Controls.Add(Label2)
        Controls.Add(TextBox2)
        Controls.Add(Button1)
        Controls.Add(Label3)
        Controls.Add(ComboBox1)
        Controls.Add(Label4)
        Controls.Add(Button2)
        Controls.Add(Button3)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmRRAutoConfig"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Broadcastify Auto Configure"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
