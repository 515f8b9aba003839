Partial Class FrmCommRF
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
    Public WithEvents DataGridView1 As DMDataGridView
    Public WithEvents Label3 As DMLabel
    Public WithEvents Button1 As DMButton
    Public WithEvents Button2 As DMButton
    Public WithEvents Button3 As DMButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New DMLabel()
        Label2 = New DMLabel()
        DataGridView1 = New DMDataGridView()
        Label3 = New DMLabel()
        Button1 = New DMButton()
        Button2 = New DMButton()
        Button3 = New DMButton()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Label1.Text = "Scanner Type"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = SystemColors.Control
        Label2.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        Label2.ForeColor = Color.Black
        Label2.Location = New Point(110, 16)
        Label2.Name = "Label2"
        Label2.Size = New Size(0, 15)
        Label2.TabIndex = 1
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToResizeRows = False
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridView1.Location = New Point(16, 42)
        DataGridView1.MultiSelect = False
        DataGridView1.Name = "DataGridView1"
        DataGridView1.ReadOnly = True
        DataGridView1.RowHeadersVisible = False
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.Size = New Size(400, 160)
        DataGridView1.TabIndex = 2
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.ForeColor = Color.Black
        Label3.Location = New Point(16, 210)
        Label3.Name = "Label3"
        Label3.Size = New Size(0, 15)
        Label3.TabIndex = 3
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(16, 236)
        Button1.Name = "Button1"
        Button1.Size = New Size(100, 26)
        Button1.TabIndex = 4
        Button1.Text = "Detect"
        ' 
        ' Button2
        ' 
        Button2.Enabled = False
        Button2.Location = New Point(216, 236)
        Button2.Name = "Button2"
        Button2.Size = New Size(100, 26)
        Button2.TabIndex = 5
        Button2.Text = "Use Port"
        ' 
        ' Button3
        ' 
        Button3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button3.Location = New Point(326, 236)
        Button3.Name = "Button3"
        Button3.Size = New Size(90, 26)
        Button3.TabIndex = 6
        Button3.Text = "Close"
        ' 
        ' FrmCommRF
        ' 
        AcceptButton = Button2
        AutoScaleMode = AutoScaleMode.None
        CancelButton = Button3
        ClientSize = New Size(432, 276)
        ControlBox = False
        Controls.Add(Button3)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(Label3)
        Controls.Add(DataGridView1)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmCommRF"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Auto Detect Ports"
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
