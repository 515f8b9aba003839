<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyMessageBoxForm
	Inherits BaseForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
		Me.PictureBox1 = New System.Windows.Forms.PictureBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button3 = New System.Windows.Forms.Button
		Me.Panel1.SuspendLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Panel1.BackColor = System.Drawing.Color.White
		Me.Panel1.Controls.Add(Me.RichTextBox1)
		Me.Panel1.Controls.Add(Me.PictureBox1)
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Location = New System.Drawing.Point(1, 1)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(295, 162)
		Me.Panel1.TabIndex = 0
		' 
		'RichTextBox1
		'
		Me.RichTextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.RichTextBox1.BackColor = System.Drawing.Color.White
		Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.RichTextBox1.DetectUrls = False
		Me.RichTextBox1.Location = New System.Drawing.Point(66, 44)
		Me.RichTextBox1.Name = "RichTextBox1"
		Me.RichTextBox1.ReadOnly = True
		Me.RichTextBox1.Size = New System.Drawing.Size(236, 114)
		Me.RichTextBox1.TabIndex = 1
		Me.RichTextBox1.TabStop = False
		Me.RichTextBox1.Text = "Text"
		' 
		'PictureBox1
		'
		Me.PictureBox1.Location = New System.Drawing.Point(12, 34)
		Me.PictureBox1.Name = "PictureBox1"
		Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
		Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.PictureBox1.TabIndex = 4
		Me.PictureBox1.TabStop = False
		' 
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.ForeColor = System.Drawing.SystemColors.HighlightText
		Me.Label1.Location = New System.Drawing.Point(4, 4)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(63, 18)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Caption"
		' 
		'Button1
		'
		Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button1.Location = New System.Drawing.Point(32, 173)
		Me.Button1.Name = "Button1"
		Me.Button1.Size = New System.Drawing.Size(75, 26)
		Me.Button1.TabIndex = 1
		Me.Button1.Text = "Button1"
		Me.Button1.UseVisualStyleBackColor = True
		Me.Button1.Visible = False
		' 
		'Button2
		'
		Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button2.Location = New System.Drawing.Point(120, 173)
		Me.Button2.Name = "Button2"
		Me.Button2.Size = New System.Drawing.Size(75, 26)
		Me.Button2.TabIndex = 2
		Me.Button2.Text = "Button2"
		Me.Button2.UseVisualStyleBackColor = True
		Me.Button2.Visible = False
		' 
		'Button3
		'
		Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
		Me.Button3.Location = New System.Drawing.Point(210, 173)
		Me.Button3.Name = "Button3"
		Me.Button3.Size = New System.Drawing.Size(75, 26)
		Me.Button3.TabIndex = 3
		Me.Button3.Text = "Button3"
		Me.Button3.UseVisualStyleBackColor = True
		Me.Button3.Visible = False
		' 
		'MyMessageBoxForm
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(297, 209)
		Me.ControlBox = False
		Me.Controls.Add(Me.Button3)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.Panel1)
		Me.Font = New System.Drawing.Font("Arial", 9.5!)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "MyMessageBoxForm"
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Panel1 As Panel
	Friend WithEvents Label1 As Label
	Friend WithEvents Button1 As Button
	Friend WithEvents Button2 As Button
	Friend WithEvents Button3 As Button
	Friend WithEvents RichTextBox1 As RichTextBox
	Friend WithEvents PictureBox1 As PictureBox
End Class
