Partial Class FrmSplash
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
    Public WithEvents Button1 As DMButton
    Public WithEvents Button2 As DMButton
    Public WithEvents Button3 As DMButton
    Public WithEvents Button4 As DMButton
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
        Button1 = New DMButton()
        Button2 = New DMButton()
        Button3 = New DMButton()
        Button4 = New DMButton()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.BackColor = SystemColors.Control
        Label1.Font = New Font("Arial", 20.0F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(12, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(376, 36)
        Label1.TabIndex = 0
        Label1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label2
        ' 
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(12, 56)
        Label2.Name = "Label2"
        Label2.Size = New Size(376, 18)
        Label2.TabIndex = 1
        Label2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label3
        ' 
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(12, 78)
        Label3.Name = "Label3"
        Label3.Size = New Size(376, 18)
        Label3.TabIndex = 2
        Label3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label4
        ' 
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(12, 104)
        Label4.Name = "Label4"
        Label4.Size = New Size(376, 18)
        Label4.TabIndex = 3
        Label4.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label5
        ' 
        Label5.BackColor = SystemColors.Control
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(12, 126)
        Label5.Name = "Label5"
        Label5.Size = New Size(376, 18)
        Label5.TabIndex = 4
        Label5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Button1
        ' 
        Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Button1.Location = New Point(52, 156)
        Button1.Name = "Button1"
        Button1.Size = New Size(91, 26)
        Button1.TabIndex = 5
        Button1.Text = "OK"
        ' 
        ' Button2
        ' 
        Button2.DialogResult = System.Windows.Forms.DialogResult.Retry
        Button2.Location = New Point(155, 156)
        Button2.Name = "Button2"
        Button2.Size = New Size(91, 26)
        Button2.TabIndex = 6
        Button2.Text = "Retry"
        ' 
        ' Button3
        ' 
        Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button3.Location = New Point(258, 156)
        Button3.Name = "Button3"
        Button3.Size = New Size(91, 26)
        Button3.TabIndex = 7
        Button3.Text = "Cancel"
        ' 
        ' Button4
        ' 
        Button4.Location = New Point(155, 156)
        Button4.Name = "Button4"
        Button4.Size = New Size(91, 26)
        Button4.TabIndex = 8
        Button4.Text = "Cancel"
        Button4.Visible = False
        ' 
        ' FrmSplash
        ' 
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(400, 214)
        ControlBox = False
        Controls.Add(Label1)
        Controls.Add(Label2)
        Controls.Add(Label3)
        Controls.Add(Label4)
        Controls.Add(Label5)
        Controls.Add(Button1)
        Controls.Add(Button2)
        Controls.Add(Button3)
        Controls.Add(Button4)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmSplash"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ResumeLayout(False)
    End Sub

End Class
