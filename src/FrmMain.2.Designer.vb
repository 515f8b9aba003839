Partial Class FrmMain
    Inherits BaseForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.Label25.Text = "Double Click To Change Scope Mode"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TrackBar3.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar3.ButtonBorderRadius = 3
        Me.TrackBar3.ButtonColor1 = System.Drawing.Color.LightBlue
        Me.TrackBar3.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        Me.TrackBar3.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        Me.TrackBar3.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        Me.TrackBar3.ButtonControlType = MyButtons.ControlType.[Standard]
        Me.TrackBar3.ButtonStyleType = MyButtons.StyleType.Glass
        Me.TrackBar3.Center = False
        Me.TrackBar3.Location = New System.Drawing.Point(51, 216)
        Me.TrackBar3.Maximum = 1
        Me.TrackBar3.Name = "TrackBar3"
        Me.TrackBar3.Size = New System.Drawing.Size(174, 32)
        Me.TrackBar3.SmallChangePercent = 1
        Me.TrackBar3.TabIndex = 2
        Me.TrackBar3.UnLocked = True
        Me.TrackBar3.Value = 0
        '
        'TrackBar4
        '
        Me.TrackBar4.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar4.ButtonBorderRadius = 3
        Me.TrackBar4.ButtonColor1 = System.Drawing.Color.LightBlue
        Me.TrackBar4.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        Me.TrackBar4.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        Me.TrackBar4.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        Me.TrackBar4.ButtonControlType = MyButtons.ControlType.[Standard]
        Me.TrackBar4.ButtonStyleType = MyButtons.StyleType.Glass
        Me.TrackBar4.Center = False
        Me.TrackBar4.Location = New System.Drawing.Point(51, 283)
        Me.TrackBar4.Maximum = 1
        Me.TrackBar4.Name = "TrackBar4"
        Me.TrackBar4.Size = New System.Drawing.Size(174, 32)
        Me.TrackBar4.SmallChangePercent = 1
        Me.TrackBar4.TabIndex = 7
        Me.TrackBar4.UnLocked = True
        Me.TrackBar4.Value = 0
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.SystemColors.Control
        Me.Label87.Location = New System.Drawing.Point(17, 275)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(31, 14)
        Me.Label87.TabIndex = 6
        Me.Label87.Text = "Right"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.SystemColors.Control
        Me.Label86.Location = New System.Drawing.Point(17, 208)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(26, 14)
        Me.Label86.TabIndex = 1
        Me.Label86.Text = "Left"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button13
        '
        Me.Button13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button13.Location = New System.Drawing.Point(191, 117)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(102, 23)
        Me.Button13.TabIndex = 14
        Me.Button13.Text = "Windows Mixer"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'AudioMeter3
        '
        Me.AudioMeter3.BackColor = System.Drawing.Color.Black
        Me.AudioMeter3.Location = New System.Drawing.Point(49, 251)
        Me.AudioMeter3.Name = "AudioMeter3"
        Me.AudioMeter3.Size = New System.Drawing.Size(178, 10)
        Me.AudioMeter3.TabIndex = 4
        Me.AudioMeter3.Value = 0
        '
        'AudioMeter4
        '
        Me.AudioMeter4.BackColor = System.Drawing.Color.Black
        Me.AudioMeter4.Location = New System.Drawing.Point(49, 318)
        Me.AudioMeter4.Name = "AudioMeter4"
        Me.AudioMeter4.Size = New System.Drawing.Size(178, 10)
        Me.AudioMeter4.TabIndex = 9
        Me.AudioMeter4.Value = 0
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(15, 35)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(180, 22)
        Me.ComboBox7.TabIndex = 17
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Location = New System.Drawing.Point(15, 17)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(100, 14)
        Me.Label33.TabIndex = 16
        Me.Label33.Text = "Input Sound Device"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"Mono", "Stereo"})
        Me.ComboBox8.Location = New System.Drawing.Point(15, 83)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(102, 22)
        Me.ComboBox8.TabIndex = 20
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.Location = New System.Drawing.Point(15, 65)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 14)
        Me.Label34.TabIndex = 19
        Me.Label34.Text = "Mode"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Items.AddRange(New Object() {"8000", "11025", "16000", "22050", "44100"})
        Me.ComboBox9.Location = New System.Drawing.Point(138, 83)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(106, 22)
        Me.ComboBox9.TabIndex = 22
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.SystemColors.Control
        Me.Label35.Location = New System.Drawing.Point(138, 65)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(67, 14)
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "Sample Rate"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Location = New System.Drawing.Point(265, 65)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(61, 14)
        Me.Label36.TabIndex = 23
        Me.Label36.Text = "MP3 Bitrate"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(265, 83)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(102, 22)
        Me.ComboBox10.TabIndex = 24
        '
        'AudioControl2
        '
        Me.AudioControl2.AutoSize = True
        Me.AudioControl2.Location = New System.Drawing.Point(12, 220)
        Me.AudioControl2.Margin = New System.Windows.Forms.Padding(4)
        Me.AudioControl2.Name = "AudioControl2"
        Me.AudioControl2.Size = New System.Drawing.Size(346, 108)
        Me.AudioControl2.TabIndex = 0
        Me.AudioControl2.Type = 0
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Location = New System.Drawing.Point(9, 460)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(785, 183)
        Me.TabControl2.TabIndex = 3
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.DataGridView10)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(777, 154)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Client Connections"
        '
        'DataGridView10
        '
        Me.DataGridView10.AllowUserToAddRows = False
        Me.DataGridView10.AllowUserToDeleteRows = False
        Me.DataGridView10.AllowUserToResizeColumns = False
        Me.DataGridView10.AllowUserToResizeRows = False
        Me.DataGridView10.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView10.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView10.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView10.ColumnHeadersHeight = 19
        Me.DataGridView10.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView10.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DataGridView10.DisableSelectionChange = False
        Me.DataGridView10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView10.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView10.EnableHeadersVisualStyles = False
        Me.DataGridView10.EnablePaint = True
        Me.DataGridView10.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView10.MultiSelect = False
        Me.DataGridView10.Name = "DataGridView10"
        Me.DataGridView10.ReadOnly = True
        Me.DataGridView10.RowHeadersVisible = False
        Me.DataGridView10.RowHeadersWidth = 19
        Me.DataGridView10.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView10.RowTemplate.Height = 18
        Me.DataGridView10.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView10.ShowRowErrors = False
        Me.DataGridView10.Size = New System.Drawing.Size(771, 148)
        Me.DataGridView10.StandardTab = True
        Me.DataGridView10.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.Button8)
        Me.TabPage8.Controls.Add(Me.DataGridView7)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(777, 154)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Status Log"
        '
        'Button8
        '
        Me.Button8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button8.Location = New System.Drawing.Point(662, 21)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(103, 20)
        Me.Button8.TabIndex = 23
        Me.Button8.Text = "Clear Status Log"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'DataGridView7
        '
        Me.DataGridView7.AllowUserToAddRows = False
        Me.DataGridView7.AllowUserToDeleteRows = False
        Me.DataGridView7.AllowUserToResizeColumns = False
        Me.DataGridView7.AllowUserToResizeRows = False
        Me.DataGridView7.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView7.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView7.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView7.ColumnHeadersHeight = 19
        Me.DataGridView7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView7.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DataGridView7.DisableSelectionChange = False
        Me.DataGridView7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView7.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView7.EnableHeadersVisualStyles = False
        Me.DataGridView7.EnablePaint = True
        Me.DataGridView7.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView7.MultiSelect = False
        Me.DataGridView7.Name = "DataGridView7"
        Me.DataGridView7.ReadOnly = True
        Me.DataGridView7.RowHeadersVisible = False
        Me.DataGridView7.RowHeadersWidth = 51
        Me.DataGridView7.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView7.RowTemplate.Height = 18
        Me.DataGridView7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView7.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView7.ShowRowErrors = False
        Me.DataGridView7.Size = New System.Drawing.Size(771, 148)
        Me.DataGridView7.StandardTab = True
        Me.DataGridView7.TabIndex = 24
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.MyTextBox3DBorder7)
        Me.GroupBox7.Controls.Add(Me.Label175)
        Me.GroupBox7.Controls.Add(Me.MyTextBox3DBorder3)
        Me.GroupBox7.Controls.Add(Me.MyTextBox3DBorder2)
        Me.GroupBox7.Controls.Add(Me.Label78)
        Me.GroupBox7.Controls.Add(Me.Label91)
        Me.GroupBox7.Controls.Add(Me.Label79)
        Me.GroupBox7.Controls.Add(Me.Label90)
        Me.GroupBox7.Controls.Add(Me.Label80)
        Me.GroupBox7.Controls.Add(Me.Label81)
        Me.GroupBox7.Controls.Add(Me.Button14)
        Me.GroupBox7.Controls.Add(Me.Label82)
        Me.GroupBox7.Controls.Add(Me.Label83)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.Label39)
        Me.GroupBox7.Controls.Add(Me.Label40)
        Me.GroupBox7.Controls.Add(Me.Button7)
        Me.GroupBox7.Controls.Add(Me.Label41)
        Me.GroupBox7.Location = New System.Drawing.Point(9, 360)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(780, 91)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Statistics"
        '
        'MyTextBox3DBorder7
        '
        Me.MyTextBox3DBorder7.AutoSize = True
        Me.MyTextBox3DBorder7.BackColor = System.Drawing.SystemColors.Control
        Me.MyTextBox3DBorder7.Location = New System.Drawing.Point(588, 63)
        Me.MyTextBox3DBorder7.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTextBox3DBorder7.Name = "MyTextBox3DBorder7"
        Me.MyTextBox3DBorder7.Size = New System.Drawing.Size(182, 19)
        Me.MyTextBox3DBorder7.TabIndex = 50
        Me.MyTextBox3DBorder7.TabStop = False
        Me.MyTextBox3DBorder7.Text = "0000::0000:0000:0000:0000"
        '
        'Label175
        '
        Me.Label175.AutoSize = True
        Me.Label175.BackColor = System.Drawing.SystemColors.Control
        Me.Label175.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label175.Location = New System.Drawing.Point(519, 63)
        Me.Label175.Name = "Label175"
        Me.Label175.Size = New System.Drawing.Size(56, 14)
        Me.Label175.TabIndex = 49
        Me.Label175.Text = "Local IPv6"
        Me.Label175.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyTextBox3DBorder3
        '
        Me.MyTextBox3DBorder3.BackColor = System.Drawing.SystemColors.Control
        Me.MyTextBox3DBorder3.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MyTextBox3DBorder3.Location = New System.Drawing.Point(658, 41)
        Me.MyTextBox3DBorder3.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTextBox3DBorder3.Name = "MyTextBox3DBorder3"
        Me.MyTextBox3DBorder3.Size = New System.Drawing.Size(112, 20)
        Me.MyTextBox3DBorder3.TabIndex = 15
        Me.MyTextBox3DBorder3.TabStop = False
        Me.MyTextBox3DBorder3.Text = "0.0.0.0"
        '
        'MyTextBox3DBorder2
        '
        Me.MyTextBox3DBorder2.BackColor = System.Drawing.SystemColors.Control
        Me.MyTextBox3DBorder2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MyTextBox3DBorder2.Location = New System.Drawing.Point(658, 18)
        Me.MyTextBox3DBorder2.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTextBox3DBorder2.Name = "MyTextBox3DBorder2"
        Me.MyTextBox3DBorder2.Size = New System.Drawing.Size(112, 20)
        Me.MyTextBox3DBorder2.TabIndex = 13
        Me.MyTextBox3DBorder2.TabStop = False
        Me.MyTextBox3DBorder2.Text = "0.0.0.0"
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.SystemColors.Control
        Me.Label78.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label78.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label78.Location = New System.Drawing.Point(227, 20)
        Me.Label78.Name = "Label78"
        Me.Label78.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label78.Size = New System.Drawing.Size(78, 16)
        Me.Label78.TabIndex = 5
        Me.Label78.Text = "00:00:00"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.SystemColors.Control
        Me.Label91.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label91.Location = New System.Drawing.Point(594, 42)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(44, 14)
        Me.Label91.TabIndex = 14
        Me.Label91.Text = "Outside"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.SystemColors.Control
        Me.Label79.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label79.Location = New System.Drawing.Point(169, 21)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(45, 14)
        Me.Label79.TabIndex = 4
        Me.Label79.Text = "Up Time"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.SystemColors.Control
        Me.Label90.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label90.Location = New System.Drawing.Point(594, 21)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(56, 14)
        Me.Label90.TabIndex = 12
        Me.Label90.Text = "Local IPv4"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.SystemColors.Control
        Me.Label80.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label80.Location = New System.Drawing.Point(324, 42)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(52, 14)
        Me.Label80.TabIndex = 9
        Me.Label80.Text = "Bytes RX"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.SystemColors.Control
        Me.Label81.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label81.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label81.Location = New System.Drawing.Point(390, 41)
        Me.Label81.Name = "Label81"
        Me.Label81.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label81.Size = New System.Drawing.Size(105, 16)
        Me.Label81.TabIndex = 10
        Me.Label81.Text = "0"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.SystemColors.Control
        Me.Button14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button14.Location = New System.Drawing.Point(508, 22)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(80, 23)
        Me.Button14.TabIndex = 11
        Me.Button14.Text = "Get My IP"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.SystemColors.Control
        Me.Label82.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label82.Location = New System.Drawing.Point(324, 21)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(51, 14)
        Me.Label82.TabIndex = 7
        Me.Label82.Text = "Bytes TX"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.SystemColors.Control
        Me.Label83.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label83.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label83.Location = New System.Drawing.Point(390, 20)
        Me.Label83.Name = "Label83"
        Me.Label83.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label83.Size = New System.Drawing.Size(105, 16)
        Me.Label83.TabIndex = 8
        Me.Label83.Text = "0"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label38.Location = New System.Drawing.Point(10, 21)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(91, 14)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Current Listeners"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.SystemColors.Control
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(106, 20)
        Me.Label39.Name = "Label39"
        Me.Label39.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label39.Size = New System.Drawing.Size(45, 16)
        Me.Label39.TabIndex = 1
        Me.Label39.Text = "0"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label40.Location = New System.Drawing.Point(10, 42)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(78, 14)
        Me.Label40.TabIndex = 2
        Me.Label40.Text = "Peak Listeners"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.SystemColors.Control
        Me.Button7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button7.Location = New System.Drawing.Point(106, 63)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(134, 23)
        Me.Button7.TabIndex = 6
        Me.Button7.Text = "Reset Peak Listeners"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.SystemColors.Control
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label41.Location = New System.Drawing.Point(106, 41)
        Me.Label41.Name = "Label41"
        Me.Label41.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label41.Size = New System.Drawing.Size(138, 16)
        Me.Label41.TabIndex = 3
        Me.Label41.Text = "0"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox25)
        Me.GroupBox5.Controls.Add(Me.Label125)
        Me.GroupBox5.Controls.Add(Me.Button46)
        Me.GroupBox5.Controls.Add(Me.CheckBox21)
        Me.GroupBox5.Controls.Add(Me.Label94)
        Me.GroupBox5.Controls.Add(Me.TextBox20)
        Me.GroupBox5.Controls.Add(Me.Label42)
        Me.GroupBox5.Controls.Add(Me.Label112)
        Me.GroupBox5.Controls.Add(Me.Label116)
        Me.GroupBox5.Controls.Add(Me.TextBox21)
        Me.GroupBox5.Controls.Add(Me.Label117)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.TextBox14)
        Me.GroupBox5.Controls.Add(Me.Label29)
        Me.GroupBox5.Controls.Add(Me.Label129)
        Me.GroupBox5.Controls.Add(Me.Label127)
        Me.GroupBox5.Controls.Add(Me.TextBox22)
        Me.GroupBox5.Controls.Add(Me.Button17)
        Me.GroupBox5.Controls.Add(Me.Light4)
        Me.GroupBox5.Controls.Add(Me.Label134)
        Me.GroupBox5.Controls.Add(Me.Label111)
        Me.GroupBox5.Controls.Add(Me.TextBox13)
        Me.GroupBox5.Controls.Add(Me.Label28)
        Me.GroupBox5.Controls.Add(Me.Button6)
        Me.GroupBox5.Controls.Add(Me.TextBox12)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Controls.Add(Me.TextBox9)
        Me.GroupBox5.Controls.Add(Me.Label176)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Controls.Add(Me.TextBox11)
        Me.GroupBox5.Controls.Add(Me.TextBox10)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Controls.Add(Me.TextBox8)
        Me.GroupBox5.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(392, 344)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Web Server Configuration"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(8, 288)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(170, 20)
        Me.TextBox25.TabIndex = 15
        '
        'Label125
        '
        Me.Label125.AutoSize = True
        Me.Label125.BackColor = System.Drawing.SystemColors.Control
        Me.Label125.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label125.Location = New System.Drawing.Point(6, 270)
        Me.Label125.Name = "Label125"
        Me.Label125.Size = New System.Drawing.Size(136, 14)
        Me.Label125.TabIndex = 14
        Me.Label125.Text = "Web Page HTML Head Title"
        Me.Label125.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button46
        '
        Me.Button46.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button46.Location = New System.Drawing.Point(199, 245)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(158, 23)
        Me.Button46.TabIndex = 31
        Me.Button46.Text = "Clear Serve Folder Location"
        Me.Button46.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox21.Location = New System.Drawing.Point(199, 61)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(190, 18)
        Me.CheckBox21.TabIndex = 22
        Me.CheckBox21.Text = "Always Serve Stream Description"
        Me.CheckBox21.UseVisualStyleBackColor = False
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.SystemColors.Control
        Me.Label94.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label94.Location = New System.Drawing.Point(199, 146)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(57, 14)
        Me.Label94.TabIndex = 28
        Me.Label94.Text = "Password"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(323, 145)
        Me.TextBox20.MaxLength = 28
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox20.Size = New System.Drawing.Size(59, 20)
        Me.TextBox20.TabIndex = 27
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Blue
        Me.Label42.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label42.Location = New System.Drawing.Point(199, 126)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(115, 14)
        Me.Label42.TabIndex = 26
        Me.Label42.Text = "Super User - Serve All"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label112
        '
        Me.Label112.BackColor = System.Drawing.SystemColors.Control
        Me.Label112.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label112.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label112.Location = New System.Drawing.Point(199, 198)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(184, 43)
        Me.Label112.TabIndex = 30
        '
        'Label116
        '
        Me.Label116.AutoSize = True
        Me.Label116.BackColor = System.Drawing.SystemColors.Control
        Me.Label116.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label116.Location = New System.Drawing.Point(199, 104)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(113, 14)
        Me.Label116.TabIndex = 24
        Me.Label116.Text = "Password (None=On)"
        Me.Label116.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(323, 103)
        Me.TextBox21.MaxLength = 28
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox21.Size = New System.Drawing.Size(59, 20)
        Me.TextBox21.TabIndex = 25
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.ForeColor = System.Drawing.Color.Blue
        Me.Label117.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label117.Location = New System.Drawing.Point(199, 84)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(110, 14)
        Me.Label117.TabIndex = 23
        Me.Label117.Text = "Serve Folders && Files"
        Me.Label117.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button5
        '
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(199, 170)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(132, 23)
        Me.Button5.TabIndex = 29
        Me.Button5.Text = "Serve Folder Location"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(199, 38)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(113, 14)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Password (None=On)"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(323, 37)
        Me.TextBox14.MaxLength = 28
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox14.Size = New System.Drawing.Size(59, 20)
        Me.TextBox14.TabIndex = 21
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(199, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(103, 14)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = "Serve Audio Stream"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label129
        '
        Me.Label129.BackColor = System.Drawing.SystemColors.Control
        Me.Label129.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label129.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label129.Location = New System.Drawing.Point(199, 317)
        Me.Label129.Name = "Label129"
        Me.Label129.Size = New System.Drawing.Size(184, 16)
        Me.Label129.TabIndex = 32
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.BackColor = System.Drawing.SystemColors.Control
        Me.Label127.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label127.Location = New System.Drawing.Point(109, 317)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(50, 14)
        Me.Label127.TabIndex = 17
        Me.Label127.Text = "Lock Out"
        Me.Label127.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(8, 246)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(170, 20)
        Me.TextBox22.TabIndex = 13
        '
        'Button17
        '
        Me.Button17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button17.Location = New System.Drawing.Point(8, 314)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(96, 23)
        Me.Button17.TabIndex = 16
        Me.Button17.Text = "Broadcast L/O"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Light4
        '
        Me.Light4.Location = New System.Drawing.Point(164, 319)
        Me.Light4.Margin = New System.Windows.Forms.Padding(4)
        Me.Light4.Name = "Light4"
        Me.Light4.OffLight = System.Drawing.Color.DarkRed
        Me.Light4.OnLight = System.Drawing.Color.Red
        Me.Light4.Round = False
        Me.Light4.Size = New System.Drawing.Size(25, 14)
        Me.Light4.TabIndex = 18
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.BackColor = System.Drawing.SystemColors.Control
        Me.Label134.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label134.Location = New System.Drawing.Point(6, 228)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(139, 14)
        Me.Label134.TabIndex = 12
        Me.Label134.Text = "Stream Name (Part Of URL)"
        Me.Label134.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.BackColor = System.Drawing.SystemColors.Control
        Me.Label111.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label111.Location = New System.Drawing.Point(78, 18)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(93, 14)
        Me.Label111.TabIndex = 1
        Me.Label111.Text = "Max. Connections"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(8, 204)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(170, 20)
        Me.TextBox13.TabIndex = 11
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(6, 186)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 14)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Comments"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button6
        '
        Me.Button6.ForeColor = System.Drawing.Color.DarkRed
        Me.Button6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button6.Location = New System.Drawing.Point(199, 281)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(184, 23)
        Me.Button6.TabIndex = 33
        Me.Button6.Text = "Start"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(8, 162)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(170, 20)
        Me.TextBox12.TabIndex = 9
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(6, 144)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 14)
        Me.Label27.TabIndex = 8
        Me.Label27.Text = "Home Page"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(8, 78)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(170, 20)
        Me.TextBox9.TabIndex = 5
        '
        'Label176
        '
        Me.Label176.AutoSize = True
        Me.Label176.BackColor = System.Drawing.SystemColors.Control
        Me.Label176.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label176.Location = New System.Drawing.Point(6, 60)
        Me.Label176.Name = "Label176"
        Me.Label176.Size = New System.Drawing.Size(94, 14)
        Me.Label176.TabIndex = 4
        Me.Label176.Text = "Web Page Header"
        Me.Label176.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(6, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(65, 14)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Server Port:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(8, 120)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(170, 20)
        Me.TextBox11.TabIndex = 7
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(84, 36)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(36, 20)
        Me.TextBox10.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(6, 102)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 14)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "Stream Description"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(8, 36)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(40, 20)
        Me.TextBox8.TabIndex = 2
        '
        'TabPage12
        '
        Me.TabPage12.Controls.Add(Me.Label149)
        Me.TabPage12.Controls.Add(Me.Label155)
        Me.TabPage12.Controls.Add(Me.Label164)
        Me.TabPage12.Controls.Add(Me.Label167)
        Me.TabPage12.Controls.Add(Me.Label168)
        Me.TabPage12.Controls.Add(Me.Button67)
        Me.TabPage12.Controls.Add(Me.Label160)
        Me.TabPage12.Controls.Add(Me.Label151)
        Me.TabPage12.Controls.Add(Me.Label159)
        Me.TabPage12.Controls.Add(Me.Label152)
        Me.TabPage12.Controls.Add(Me.Label158)
        Me.TabPage12.Controls.Add(Me.Label153)
        Me.TabPage12.Controls.Add(Me.Label157)
        Me.TabPage12.Controls.Add(Me.Label154)
        Me.TabPage12.Controls.Add(Me.Label162)
        Me.TabPage12.Controls.Add(Me.GroupBox11)
        Me.TabPage12.Controls.Add(Me.GroupBox12)
        Me.TabPage12.Controls.Add(Me.Panel1)
        Me.TabPage12.Controls.Add(Me.Panel4)
        Me.TabPage12.Controls.Add(Me.Panel2)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(800, 642)
        Me.TabPage12.TabIndex = 1
        Me.TabPage12.Text = "Secure (HTTPS)"
        '
        'Label149
        '
        Me.Label149.BackColor = System.Drawing.Color.Transparent
        Me.Label149.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label149.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label149.Location = New System.Drawing.Point(304, 375)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(92, 18)
        Me.Label149.TabIndex = 82
        Me.Label149.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label155
        '
        Me.Label155.AutoSize = True
        Me.Label155.BackColor = System.Drawing.Color.Transparent
        Me.Label155.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label155.Location = New System.Drawing.Point(304, 355)
        Me.Label155.Name = "Label155"
        Me.Label155.Size = New System.Drawing.Size(54, 14)
        Me.Label155.TabIndex = 81
        Me.Label155.Text = "Expires In"
        Me.Label155.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label164
        '
        Me.Label164.AutoSize = True
        Me.Label164.BackColor = System.Drawing.Color.Transparent
        Me.Label164.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label164.Location = New System.Drawing.Point(8, 235)
        Me.Label164.Name = "Label164"
        Me.Label164.Size = New System.Drawing.Size(91, 14)
        Me.Label164.TabIndex = 70
        Me.Label164.Text = "Certificate Details"
        Me.Label164.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label167
        '
        Me.Label167.AutoSize = True
        Me.Label167.BackColor = System.Drawing.Color.Transparent
        Me.Label167.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label167.Location = New System.Drawing.Point(441, 254)
        Me.Label167.Name = "Label167"
        Me.Label167.Size = New System.Drawing.Size(30, 14)
        Me.Label167.TabIndex = 75
        Me.Label167.Text = "Valid"
        Me.Label167.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label168
        '
        Me.Label168.BackColor = System.Drawing.Color.Transparent
        Me.Label168.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label168.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label168.Location = New System.Drawing.Point(441, 274)
        Me.Label168.Name = "Label168"
        Me.Label168.Size = New System.Drawing.Size(85, 18)
        Me.Label168.TabIndex = 76
        Me.Label168.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button67
        '
        Me.Button67.BackColor = System.Drawing.Color.Transparent
        Me.Button67.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button67.Location = New System.Drawing.Point(549, 272)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(208, 23)
        Me.Button67.TabIndex = 83
        Me.Button67.Text = "Refresh Certificate Details"
        Me.Button67.UseVisualStyleBackColor = False
        '
        'Label160
        '
        Me.Label160.BackColor = System.Drawing.Color.Transparent
        Me.Label160.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label160.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label160.Location = New System.Drawing.Point(156, 375)
        Me.Label160.Name = "Label160"
        Me.Label160.Size = New System.Drawing.Size(132, 18)
        Me.Label160.TabIndex = 80
        Me.Label160.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label151
        '
        Me.Label151.AutoSize = True
        Me.Label151.BackColor = System.Drawing.Color.Transparent
        Me.Label151.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label151.Location = New System.Drawing.Point(8, 310)
        Me.Label151.Name = "Label151"
        Me.Label151.Size = New System.Drawing.Size(42, 14)
        Me.Label151.TabIndex = 73
        Me.Label151.Text = "Domain"
        Me.Label151.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label159
        '
        Me.Label159.BackColor = System.Drawing.Color.Transparent
        Me.Label159.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label159.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label159.Location = New System.Drawing.Point(8, 375)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(132, 18)
        Me.Label159.TabIndex = 78
        Me.Label159.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label152
        '
        Me.Label152.AutoSize = True
        Me.Label152.BackColor = System.Drawing.Color.Transparent
        Me.Label152.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label152.Location = New System.Drawing.Point(8, 254)
        Me.Label152.Name = "Label152"
        Me.Label152.Size = New System.Drawing.Size(37, 14)
        Me.Label152.TabIndex = 71
        Me.Label152.Text = "Issuer"
        Me.Label152.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label158
        '
        Me.Label158.BackColor = System.Drawing.Color.Transparent
        Me.Label158.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label158.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label158.Location = New System.Drawing.Point(8, 274)
        Me.Label158.Name = "Label158"
        Me.Label158.Size = New System.Drawing.Size(406, 30)
        Me.Label158.TabIndex = 72
        '
        'Label153
        '
        Me.Label153.AutoSize = True
        Me.Label153.BackColor = System.Drawing.Color.Transparent
        Me.Label153.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label153.Location = New System.Drawing.Point(8, 355)
        Me.Label153.Name = "Label153"
        Me.Label153.Size = New System.Drawing.Size(85, 14)
        Me.Label153.TabIndex = 77
        Me.Label153.Text = "Valid Not Before"
        Me.Label153.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label157
        '
        Me.Label157.BackColor = System.Drawing.Color.Transparent
        Me.Label157.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label157.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label157.Location = New System.Drawing.Point(8, 330)
        Me.Label157.Name = "Label157"
        Me.Label157.Size = New System.Drawing.Size(406, 18)
        Me.Label157.TabIndex = 74
        Me.Label157.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label154
        '
        Me.Label154.AutoSize = True
        Me.Label154.BackColor = System.Drawing.Color.Transparent
        Me.Label154.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label154.Location = New System.Drawing.Point(156, 355)
        Me.Label154.Name = "Label154"
        Me.Label154.Size = New System.Drawing.Size(76, 14)
        Me.Label154.TabIndex = 79
        Me.Label154.Text = "Valid Not After"
        Me.Label154.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label162
        '
        Me.Label162.BackColor = System.Drawing.Color.Transparent
        Me.Label162.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label162.Location = New System.Drawing.Point(8, 201)
        Me.Label162.Name = "Label162"
        Me.Label162.Size = New System.Drawing.Size(231, 32)
        Me.Label162.TabIndex = 69
        Me.Label162.Text = "Options will take affect when the server is restarted"
        Me.Label162.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.RadioButton25)
        Me.GroupBox11.Controls.Add(Me.RadioButton23)
        Me.GroupBox11.Controls.Add(Me.RadioButton24)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 104)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(200, 92)
        Me.GroupBox11.TabIndex = 68
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Certificate Type"
        '
        'RadioButton25
        '
        Me.RadioButton25.AutoSize = True
        Me.RadioButton25.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton25.Location = New System.Drawing.Point(12, 69)
        Me.RadioButton25.Name = "RadioButton25"
        Me.RadioButton25.Size = New System.Drawing.Size(81, 18)
        Me.RadioButton25.TabIndex = 3
        Me.RadioButton25.Text = "Self-Signed"
        Me.RadioButton25.UseVisualStyleBackColor = False
        '
        'RadioButton23
        '
        Me.RadioButton23.AutoSize = True
        Me.RadioButton23.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton23.Checked = True
        Me.RadioButton23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton23.Location = New System.Drawing.Point(12, 17)
        Me.RadioButton23.Name = "RadioButton23"
        Me.RadioButton23.Size = New System.Drawing.Size(88, 18)
        Me.RadioButton23.TabIndex = 1
        Me.RadioButton23.TabStop = True
        Me.RadioButton23.Text = "Let's Encrypt"
        Me.RadioButton23.UseVisualStyleBackColor = False
        '
        'RadioButton24
        '
        Me.RadioButton24.AutoSize = True
        Me.RadioButton24.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton24.Location = New System.Drawing.Point(12, 43)
        Me.RadioButton24.Name = "RadioButton24"
        Me.RadioButton24.Size = New System.Drawing.Size(92, 18)
        Me.RadioButton24.TabIndex = 2
        Me.RadioButton24.Text = "User Supplied"
        Me.RadioButton24.UseVisualStyleBackColor = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.CheckBox15)
        Me.GroupBox12.Controls.Add(Me.RadioButton21)
        Me.GroupBox12.Controls.Add(Me.RadioButton22)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(200, 87)
        Me.GroupBox12.TabIndex = 67
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Server Type"
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox15.Location = New System.Drawing.Point(24, 63)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(141, 18)
        Me.CheckBox15.TabIndex = 3
        Me.CheckBox15.Text = "Redirect HTTP to HTTPS"
        Me.CheckBox15.UseVisualStyleBackColor = False
        '
        'RadioButton21
        '
        Me.RadioButton21.AutoSize = True
        Me.RadioButton21.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton21.Checked = True
        Me.RadioButton21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton21.Location = New System.Drawing.Point(12, 17)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(108, 18)
        Me.RadioButton21.TabIndex = 1
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.Text = "Unsecure (HTTP)"
        Me.RadioButton21.UseVisualStyleBackColor = False
        '
        'RadioButton22
        '
        Me.RadioButton22.AutoSize = True
        Me.RadioButton22.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RadioButton22.Location = New System.Drawing.Point(12, 43)
        Me.RadioButton22.Name = "RadioButton22"
        Me.RadioButton22.Size = New System.Drawing.Size(103, 18)
        Me.RadioButton22.TabIndex = 2
        Me.RadioButton22.Text = "Secure (HTTPS)"
        Me.RadioButton22.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DmCheckBox1)
        Me.Panel1.Controls.Add(Me.MyTextBox3DBorder1)
        Me.Panel1.Controls.Add(Me.Label135)
        Me.Panel1.Controls.Add(Me.Label148)
        Me.Panel1.Controls.Add(Me.Label163)
        Me.Panel1.Controls.Add(Me.TextBox27)
        Me.Panel1.Controls.Add(Me.LinkLabel5)
        Me.Panel1.Controls.Add(Me.Button65)
        Me.Panel1.Controls.Add(Me.Label150)
        Me.Panel1.Location = New System.Drawing.Point(245, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(512, 223)
        Me.Panel1.TabIndex = 65
        '
        'DmCheckBox1
        '
        Me.DmCheckBox1.AutoSize = True
        Me.DmCheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.DmCheckBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.DmCheckBox1.Location = New System.Drawing.Point(262, 54)
        Me.DmCheckBox1.Name = "DmCheckBox1"
        Me.DmCheckBox1.Size = New System.Drawing.Size(95, 18)
        Me.DmCheckBox1.TabIndex = 12
        Me.DmCheckBox1.Text = "Auto Renewal"
        Me.DmCheckBox1.UseVisualStyleBackColor = False
        '
        'MyTextBox3DBorder1
        '
        Me.MyTextBox3DBorder1.BackColor = System.Drawing.SystemColors.Control
        Me.MyTextBox3DBorder1.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MyTextBox3DBorder1.Location = New System.Drawing.Point(0, 157)
        Me.MyTextBox3DBorder1.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTextBox3DBorder1.Name = "MyTextBox3DBorder1"
        Me.MyTextBox3DBorder1.Size = New System.Drawing.Size(512, 20)
        Me.MyTextBox3DBorder1.TabIndex = 10
        Me.MyTextBox3DBorder1.TabStop = False
        '
        'Label135
        '
        Me.Label135.BackColor = System.Drawing.Color.Transparent
        Me.Label135.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label135.Location = New System.Drawing.Point(0, 42)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(223, 16)
        Me.Label135.TabIndex = 4
        Me.Label135.Text = "Domain must be reachable to be validated"
        Me.Label135.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.BackColor = System.Drawing.Color.Transparent
        Me.Label148.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label148.Location = New System.Drawing.Point(0, 0)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(42, 14)
        Me.Label148.TabIndex = 2
        Me.Label148.Text = "Domain"
        Me.Label148.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label163
        '
        Me.Label163.AutoSize = True
        Me.Label163.BackColor = System.Drawing.Color.Transparent
        Me.Label163.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label163.Location = New System.Drawing.Point(0, 137)
        Me.Label163.Name = "Label163"
        Me.Label163.Size = New System.Drawing.Size(361, 14)
        Me.Label163.TabIndex = 9
        Me.Label163.Text = "Certificate 'letsencrypt.pfx' && Account Key 'letsencrypt.key' Files Location"
        Me.Label163.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox27
        '
        Me.TextBox27.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox27.Location = New System.Drawing.Point(0, 20)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(215, 20)
        Me.TextBox27.TabIndex = 3
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LinkLabel5.Location = New System.Drawing.Point(397, 0)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(80, 14)
        Me.LinkLabel5.TabIndex = 5
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "letsencrypt.org"
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.SystemColors.Control
        Me.Button65.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button65.Location = New System.Drawing.Point(262, 20)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(240, 23)
        Me.Button65.TabIndex = 6
        Me.Button65.Text = "New or Renew a Let's Encrypt Certificate"
        Me.Button65.UseVisualStyleBackColor = True
        '
        'Label150
        '
        Me.Label150.BackColor = System.Drawing.Color.Transparent
        Me.Label150.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label150.Location = New System.Drawing.Point(0, 85)
        Me.Label150.Name = "Label150"
        Me.Label150.Size = New System.Drawing.Size(508, 49)
        Me.Label150.TabIndex = 7
        Me.Label150.Text = resources.GetString("Label150.Text")
        Me.Label150.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label171)
        Me.Panel4.Controls.Add(Me.Label172)
        Me.Panel4.Controls.Add(Me.TextBox50)
        Me.Panel4.Controls.Add(Me.Label170)
        Me.Panel4.Controls.Add(Me.Label169)
        Me.Panel4.Controls.Add(Me.Button69)
        Me.Panel4.Controls.Add(Me.MyTextBox3DBorder6)
        Me.Panel4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Panel4.Location = New System.Drawing.Point(245, 8)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(512, 223)
        Me.Panel4.TabIndex = 66
        '
        'Label171
        '
        Me.Label171.AutoSize = True
        Me.Label171.BackColor = System.Drawing.Color.Transparent
        Me.Label171.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label171.Location = New System.Drawing.Point(0, 67)
        Me.Label171.Name = "Label171"
        Me.Label171.Size = New System.Drawing.Size(144, 14)
        Me.Label171.TabIndex = 2
        Me.Label171.Text = "Example: myradio.example"
        Me.Label171.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label172
        '
        Me.Label172.AutoSize = True
        Me.Label172.BackColor = System.Drawing.Color.Transparent
        Me.Label172.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label172.Location = New System.Drawing.Point(0, 25)
        Me.Label172.Name = "Label172"
        Me.Label172.Size = New System.Drawing.Size(42, 14)
        Me.Label172.TabIndex = 0
        Me.Label172.Text = "Domain"
        Me.Label172.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox50
        '
        Me.TextBox50.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox50.Location = New System.Drawing.Point(0, 45)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(215, 20)
        Me.TextBox50.TabIndex = 1
        '
        'Label170
        '
        Me.Label170.AutoSize = True
        Me.Label170.BackColor = System.Drawing.Color.Transparent
        Me.Label170.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label170.Location = New System.Drawing.Point(3, 137)
        Me.Label170.Name = "Label170"
        Me.Label170.Size = New System.Drawing.Size(374, 14)
        Me.Label170.TabIndex = 3
        Me.Label170.Text = "Self-Signed Certificate 'self-signed.crt' && Key 'self-signed.key' Files Location"
        Me.Label170.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label169
        '
        Me.Label169.AutoSize = True
        Me.Label169.BackColor = System.Drawing.Color.Transparent
        Me.Label169.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label169.Location = New System.Drawing.Point(0, 0)
        Me.Label169.Name = "Label169"
        Me.Label169.Size = New System.Drawing.Size(115, 14)
        Me.Label169.TabIndex = 0
        Me.Label169.Text = "Self-Signed Certificate"
        Me.Label169.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.SystemColors.Control
        Me.Button69.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button69.Location = New System.Drawing.Point(0, 96)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(221, 23)
        Me.Button69.TabIndex = 5
        Me.Button69.Text = "Create Self-Signed Certificate"
        Me.Button69.UseVisualStyleBackColor = True
        '
        'MyTextBox3DBorder6
        '
        Me.MyTextBox3DBorder6.BackColor = System.Drawing.SystemColors.Control
        Me.MyTextBox3DBorder6.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.MyTextBox3DBorder6.Location = New System.Drawing.Point(0, 157)
        Me.MyTextBox3DBorder6.Margin = New System.Windows.Forms.Padding(0)
        Me.MyTextBox3DBorder6.Name = "MyTextBox3DBorder6"
        Me.MyTextBox3DBorder6.Size = New System.Drawing.Size(512, 20)
        Me.MyTextBox3DBorder6.TabIndex = 4
        Me.MyTextBox3DBorder6.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TextBox123)
        Me.Panel2.Controls.Add(Me.Label173)
        Me.Panel2.Controls.Add(Me.Label136)
        Me.Panel2.Controls.Add(Me.Button68)
        Me.Panel2.Controls.Add(Me.MyTextBox3DBorder5)
        Me.Panel2.Controls.Add(Me.Button70)
        Me.Panel2.Controls.Add(Me.MyTextBox3DBorder4)
    End Sub

End Class
