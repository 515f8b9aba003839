<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGraphs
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Graph9 = New Graph()
        Me.Graph8 = New Graph()
        Me.Graph7 = New Graph()
        Me.Graph6 = New Graph()
        Me.Graph5 = New Graph()
        Me.Graph4 = New Graph()
        Me.Graph3 = New Graph()
        Me.Graph2 = New Graph()
        Me.Graph1 = New Graph()
        Me.SuspendLayout()
        '
        'Graph9
        '
        Me.Graph9.BackColor = System.Drawing.SystemColors.Control
        Me.Graph9.Location = New System.Drawing.Point(12, 285)
        Me.Graph9.Name = "Graph9"
        Me.Graph9.Size = New System.Drawing.Size(219, 39)
        Me.Graph9.TabIndex = 10
        '
        'Graph8
        '
        Me.Graph8.BackColor = System.Drawing.SystemColors.Control
        Me.Graph8.Location = New System.Drawing.Point(12, 243)
        Me.Graph8.Name = "Graph8"
        Me.Graph8.Size = New System.Drawing.Size(219, 39)
        Me.Graph8.TabIndex = 9
        '
        'Graph7
        '
        Me.Graph7.BackColor = System.Drawing.SystemColors.Control
        Me.Graph7.Location = New System.Drawing.Point(12, 201)
        Me.Graph7.Name = "Graph7"
        Me.Graph7.Size = New System.Drawing.Size(219, 39)
        Me.Graph7.TabIndex = 8
        '
        'Graph6
        '
        Me.Graph6.BackColor = System.Drawing.SystemColors.Control
        Me.Graph6.Location = New System.Drawing.Point(12, 159)
        Me.Graph6.Name = "Graph6"
        Me.Graph6.Size = New System.Drawing.Size(219, 39)
        Me.Graph6.TabIndex = 7
        '
        'Graph5
        '
        Me.Graph5.BackColor = System.Drawing.SystemColors.Control
        Me.Graph5.Location = New System.Drawing.Point(12, 117)
        Me.Graph5.Name = "Graph5"
        Me.Graph5.Size = New System.Drawing.Size(219, 39)
        Me.Graph5.TabIndex = 6
        '
        'Graph4
        '
        Me.Graph4.BackColor = System.Drawing.SystemColors.Control
        Me.Graph4.Location = New System.Drawing.Point(12, 75)
        Me.Graph4.Name = "Graph4"
        Me.Graph4.Size = New System.Drawing.Size(219, 39)
        Me.Graph4.TabIndex = 5
        '
        'Graph3
        '
        Me.Graph3.BackColor = System.Drawing.SystemColors.Control
        Me.Graph3.Location = New System.Drawing.Point(12, 33)
        Me.Graph3.Name = "Graph3"
        Me.Graph3.Size = New System.Drawing.Size(219, 39)
        Me.Graph3.TabIndex = 4
        '
        'Graph2
        '
        Me.Graph2.BackColor = System.Drawing.SystemColors.Control
        Me.Graph2.Location = New System.Drawing.Point(12, -9)
        Me.Graph2.Name = "Graph2"
        Me.Graph2.Size = New System.Drawing.Size(219, 39)
        Me.Graph2.TabIndex = 3
        '
        'Graph1
        '
        Me.Graph1.BackColor = System.Drawing.SystemColors.Control
        Me.Graph1.Location = New System.Drawing.Point(12, -51)
        Me.Graph1.Name = "Graph1"
        Me.Graph1.Size = New System.Drawing.Size(219, 39)
        Me.Graph1.TabIndex = 2
        '
        'FrmGraphs
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(342, 357)
        Me.Controls.Add(Me.Graph9)
        Me.Controls.Add(Me.Graph8)
        Me.Controls.Add(Me.Graph7)
        Me.Controls.Add(Me.Graph6)
        Me.Controls.Add(Me.Graph5)
        Me.Controls.Add(Me.Graph4)
        Me.Controls.Add(Me.Graph3)
        Me.Controls.Add(Me.Graph2)
        Me.Controls.Add(Me.Graph1)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(360, 404)
        Me.Name = "FrmGraphs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Performance Graphs"
        Me.ResumeLayout(False)

    End Sub

End Class
