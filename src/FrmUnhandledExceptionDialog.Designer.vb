Partial Class FrmUnhandledExceptionDialog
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
    Public WithEvents Button1 As DMButton
    Public WithEvents Button2 As DMButton
    Public WithEvents Button3 As DMButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Label1 = New DMLabel()
        TextBox1 = New DMTextBox()
        Button1 = New DMButton()
        Button2 = New DMButton()
        Button3 = New DMButton()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.BackColor = SystemColors.Control
        Label1.ForeColor = Color.Black
        Label1.Location = New Point(12, 12)
        Label1.Name = "Label1"
        Label1.Size = New Size(560, 36)
        Label1.TabIndex = 0
        Label1.Text = "An unexpected error has occurred. Close the program, or ignore the error and continue."
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' TextBox1
        ' 
        TextBox1.Location = New Point(12, 54)
        TextBox1.Multiline = True
        TextBox1.Name = "TextBox1"
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.Size = New Size(560, 250)
        TextBox1.TabIndex = 1
        TextBox1.WordWrap = False
        ' 
        ' Button1
        ' 
        Button1.DialogResult = System.Windows.Forms.DialogResult.Abort
        Button1.Location = New Point(384, 316)
        Button1.Name = "Button1"
        Button1.Size = New Size(91, 26)
        Button1.TabIndex = 3
        Button1.Text = "Close Program"
        ' 
        ' Button2
        ' 
        Button2.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Button2.Location = New Point(481, 316)
        Button2.Name = "Button2"
        Button2.Size = New Size(91, 26)
        Button2.TabIndex = 4
        Button2.Text = "Ignore"
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(12, 316)
        Button3.Name = "Button3"
        Button3.Size = New Size(91, 26)
        Button3.TabIndex = 2
        Button3.Text = "Copy"
        ' 
        ' FrmUnhandledExceptionDialog
        ' 
        AcceptButton = Button1
        AutoScaleMode = AutoScaleMode.None
        ClientSize = New Size(584, 376)
        ControlBox = False
        Controls.Add(Label1)
        Controls.Add(TextBox1)
        Controls.Add(Button3)
        Controls.Add(Button1)
        Controls.Add(Button2)
        Font = New Font("Arial", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        MinimizeBox = False
        Name = "FrmUnhandledExceptionDialog"
        ShowInTaskbar = True
        StartPosition = FormStartPosition.CenterScreen
        Text = "Unhandled Exception"
        TopMost = True
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
