Partial Class FrmCheckNewestVersion
    Inherits BaseForm

    ''' <summary>
    ''' NewVersionFound True: the start-up or daily check found a newer version, given in Tag.
    ''' False: opened from the menu; the window checks for itself.
    ''' </summary>
    Public Sub New(ByVal NewVersionFound As Boolean)
        InitializeComponent()
        _NewVersionFound = NewVersionFound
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
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = SystemColors.Control
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(16, 16)
        Label1.Name = "Label1"
        Label1.Size = New Size(98, 15)
        Label1.TabIndex = 0
        Label1.Text = "Current Version"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(140, 16)
        Label2.Name = "Label2"
        Label2.Size = New Size(0, 15)
        Label2.TabIndex = 1
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(16, 40)
        Label3.Name = "Label3"
        Label3.Size = New Size(98, 15)
        Label3.TabIndex = 2
        Label3.Text = "Newest Version"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.BackColor = SystemColors.Control
        Label4.ForeColor = Color.Black
        Label4.Location = New Point(140, 40)
        Label4.Name = "Label4"
        Label4.Size = New Size(0, 15)
        Label4.TabIndex = 3
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label5
        ' 
        Label5.BackColor = SystemColors.Control
        Label5.ForeColor = Color.Black
        Label5.Location = New Point(16, 68)
        Label5.Name = "Label5"
        Label5.Size = New Size(336, 36)
        Label5.TabIndex = 4
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(16, 114)
        Button1.Name = "Button1"
        Button1.Size = New Size(110, 26)
        Button1.TabIndex = 5
        Button1.Text = "Go To Website"
        Button1.Visible = False
        ' 
        ' Button2
        ' 
        Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button2.Location = New Point(273, 114)
        Button2.Name = "Button2"
        Button2.Size = New Size(79, 26)
        Button2.TabIndex = 6
        Button2.Text = "Close"
        ' 
        ' FrmCheckNewestVersion
        ' 
        AcceptButton = Button2
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(368, 178)
        CancelButton = Button2
        ControlBox = False
        Controls.Add(Label1)
        Controls.Add(Label2)
        Controls.Add(Label3)
        Controls.Add(Label4)
        Controls.Add(Label5)
        Controls.Add(Button1)
        Controls.Add(Button2)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmCheckNewestVersion"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Check For Newest Version"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
