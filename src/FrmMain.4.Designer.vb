Partial Class FrmMain
    Inherits BaseForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.TrackBar14.Location = New System.Drawing.Point(16, 372)
        Me.TrackBar14.Maximum = -1
        Me.TrackBar14.Name = "TrackBar14"
        Me.TrackBar14.Size = New System.Drawing.Size(519, 32)
        Me.TrackBar14.SmallChangePercent = 1
        Me.TrackBar14.TabIndex = 17
        Me.TrackBar14.UnLocked = True
        Me.TrackBar14.Value = 0
        '
        'AudioScope4
        '
        Me.AudioScope4.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.AudioScope4.BackColor = System.Drawing.Color.Black
        Me.AudioScope4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AudioScope4.BrushBlend = False
        Me.AudioScope4.CausesValidation = False
        Me.AudioScope4.FrequencyMarker = 0
        Me.AudioScope4.LargeSize = True
        Me.AudioScope4.LineColor = System.Drawing.Color.LimeGreen
        Me.AudioScope4.Location = New System.Drawing.Point(16, 16)
        Me.AudioScope4.Name = "AudioScope4"
        Me.AudioScope4.ScaleAmplitude = False
        Me.AudioScope4.Size = New System.Drawing.Size(519, 310)
        Me.AudioScope4.TabIndex = 0
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.Test_ComboBox1)
        Me.TabPage10.Controls.Add(Me.Test_Button21)
        Me.TabPage10.Controls.Add(Me.Test_Label1)
        Me.TabPage10.Controls.Add(Me.Button51)
        Me.TabPage10.Controls.Add(Me.Button52)
        Me.TabPage10.Controls.Add(Me.Test_CheckBox2)
        Me.TabPage10.Controls.Add(Me.Test_TextBox3)
        Me.TabPage10.Controls.Add(Me.Label106)
        Me.TabPage10.Controls.Add(Me.Test_TextBox20)
        Me.TabPage10.Controls.Add(Me.Test_Label27)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Size = New System.Drawing.Size(808, 671)
        Me.TabPage10.TabIndex = 7
        Me.TabPage10.Text = "Test & Extras"
        '
        'Test_ComboBox1
        '
        Me.Test_ComboBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Test_ComboBox1.ItemHeight = 14
        Me.Test_ComboBox1.Location = New System.Drawing.Point(186, 491)
        Me.Test_ComboBox1.MaxDropDownItems = 10
        Me.Test_ComboBox1.Name = "Test_ComboBox1"
        Me.Test_ComboBox1.Size = New System.Drawing.Size(187, 22)
        Me.Test_ComboBox1.TabIndex = 6
        '
        'Test_Button21
        '
        Me.Test_Button21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Test_Button21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Test_Button21.Location = New System.Drawing.Point(186, 517)
        Me.Test_Button21.Name = "Test_Button21"
        Me.Test_Button21.Size = New System.Drawing.Size(68, 23)
        Me.Test_Button21.TabIndex = 7
        Me.Test_Button21.Text = "Send"
        Me.Test_Button21.UseVisualStyleBackColor = True
        '
        'Test_Label1
        '
        Me.Test_Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Test_Label1.AutoSize = True
        Me.Test_Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Test_Label1.Location = New System.Drawing.Point(186, 473)
        Me.Test_Label1.Name = "Test_Label1"
        Me.Test_Label1.Size = New System.Drawing.Size(96, 14)
        Me.Test_Label1.TabIndex = 5
        Me.Test_Label1.Text = "Protocol Command"
        '
        'Button51
        '
        Me.Button51.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button51.AutoSize = True
        Me.Button51.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button51.Location = New System.Drawing.Point(15, 508)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(130, 40)
        Me.Button51.TabIndex = 3
        Me.Button51.Text = "Windows File Explorer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Application Folder"
        Me.Button51.UseVisualStyleBackColor = True
        '
        'Button52
        '
        Me.Button52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button52.AutoSize = True
        Me.Button52.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button52.Location = New System.Drawing.Point(15, 563)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(130, 42)
        Me.Button52.TabIndex = 4
        Me.Button52.Text = "Windows File Explorer" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Application Data Folder"
        Me.Button52.UseVisualStyleBackColor = True
        '
        'Test_CheckBox2
        '
        Me.Test_CheckBox2.AutoSize = True
        Me.Test_CheckBox2.BackColor = System.Drawing.SystemColors.Control
        Me.Test_CheckBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Test_CheckBox2.Location = New System.Drawing.Point(13, 470)
        Me.Test_CheckBox2.Name = "Test_CheckBox2"
        Me.Test_CheckBox2.Size = New System.Drawing.Size(127, 18)
        Me.Test_CheckBox2.TabIndex = 2
        Me.Test_CheckBox2.Text = "Performance Graphs"
        Me.Test_CheckBox2.UseVisualStyleBackColor = False
        '
        'Test_TextBox3
        '
        Me.Test_TextBox3.AccessibleDescription = ""
        Me.Test_TextBox3.AccessibleName = "Status dmTextBox"
        Me.Test_TextBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Test_TextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.Test_TextBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Test_TextBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Test_TextBox3.Location = New System.Drawing.Point(402, 491)
        Me.Test_TextBox3.Multiline = True
        Me.Test_TextBox3.Name = "Test_TextBox3"
        Me.Test_TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Test_TextBox3.Size = New System.Drawing.Size(333, 133)
        Me.Test_TextBox3.TabIndex = 9
        Me.Test_TextBox3.Text = " "
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.Location = New System.Drawing.Point(12, 13)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(73, 14)
        Me.Label106.TabIndex = 0
        Me.Label106.Text = "Scanner Data"
        '
        'Test_TextBox20
        '
        Me.Test_TextBox20.AcceptsReturn = True
        Me.Test_TextBox20.AccessibleDescription = ""
        Me.Test_TextBox20.AccessibleName = ""
        Me.Test_TextBox20.BackColor = System.Drawing.SystemColors.Window
        Me.Test_TextBox20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Test_TextBox20.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Test_TextBox20.ForeColor = System.Drawing.Color.Black
        Me.Test_TextBox20.Location = New System.Drawing.Point(15, 35)
        Me.Test_TextBox20.Multiline = True
        Me.Test_TextBox20.Name = "Test_TextBox20"
        Me.Test_TextBox20.ReadOnly = True
        Me.Test_TextBox20.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Test_TextBox20.Size = New System.Drawing.Size(776, 422)
        Me.Test_TextBox20.TabIndex = 1
        '
        'Test_Label27
        '
        Me.Test_Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Test_Label27.AutoSize = True
        Me.Test_Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Test_Label27.Location = New System.Drawing.Point(402, 473)
        Me.Test_Label27.Name = "Test_Label27"
        Me.Test_Label27.Size = New System.Drawing.Size(100, 14)
        Me.Test_Label27.TabIndex = 8
        Me.Test_Label27.Text = "Scanner Response"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.DmTabControl1)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(808, 671)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Options"
        '
        'DmTabControl1
        '
        Me.DmTabControl1.Controls.Add(Me.TabPage13)
        Me.DmTabControl1.Controls.Add(Me.TabPage14)
        Me.DmTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DmTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.DmTabControl1.Name = "DmTabControl1"
        Me.DmTabControl1.SelectedIndex = 0
        Me.DmTabControl1.Size = New System.Drawing.Size(808, 671)
        Me.DmTabControl1.TabIndex = 0
        '
        'TabPage13
        '
        Me.TabPage13.Controls.Add(Me.CheckBox20)
        Me.TabPage13.Controls.Add(Me.DmLabel1)
        Me.TabPage13.Controls.Add(Me.Button22)
        Me.TabPage13.Controls.Add(Me.ComboBox45)
        Me.TabPage13.Controls.Add(Me.CheckBox14)
        Me.TabPage13.Controls.Add(Me.CheckBox5)
        Me.TabPage13.Controls.Add(Me.CheckBox35)
        Me.TabPage13.Controls.Add(Me.CheckBox13)
        Me.TabPage13.Location = New System.Drawing.Point(4, 25)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(800, 642)
        Me.TabPage13.TabIndex = 0
        Me.TabPage13.Text = "Startup"
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(16, 122)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(184, 18)
        Me.CheckBox20.TabIndex = 5
        Me.CheckBox20.Text = "Startup Font Setting Not At 100%"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'DmLabel1
        '
        Me.DmLabel1.AutoSize = True
        Me.DmLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.DmLabel1.Location = New System.Drawing.Point(16, 148)
        Me.DmLabel1.Name = "DmLabel1"
        Me.DmLabel1.Size = New System.Drawing.Size(111, 14)
        Me.DmLabel1.TabIndex = 6
        Me.DmLabel1.Text = "Dark Mode on Startup"
        Me.DmLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button22
        '
        Me.Button22.AutoEllipsis = True
        Me.Button22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button22.Location = New System.Drawing.Point(338, 12)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(180, 23)
        Me.Button22.TabIndex = 1
        Me.Button22.Text = "Check For Newest Version Now"
        Me.Button22.UseVisualStyleBackColor = True
        '
        'ComboBox45
        '
        Me.ComboBox45.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox45.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox45.FormattingEnabled = True
        Me.ComboBox45.Items.AddRange(New Object() {"Off", "On"})
        Me.ComboBox45.Location = New System.Drawing.Point(155, 144)
        Me.ComboBox45.Name = "ComboBox45"
        Me.ComboBox45.Size = New System.Drawing.Size(64, 22)
        Me.ComboBox45.TabIndex = 7
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(16, 16)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(304, 18)
        Me.CheckBox14.TabIndex = 0
        Me.CheckBox14.Text = "Check For Newest Version Upon Startup And Once A Day"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox5.Location = New System.Drawing.Point(16, 68)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(135, 18)
        Me.CheckBox5.TabIndex = 3
        Me.CheckBox5.Text = "Web Server Auto Start"
        Me.CheckBox5.UseVisualStyleBackColor = False
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Location = New System.Drawing.Point(16, 96)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(558, 18)
        Me.CheckBox35.TabIndex = 4
        Me.CheckBox35.Text = "Wait For Internet Connection Upon Start Up For 5 Minutes When Source Client Or We" &
    "b Server Set To Auto Start"
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(16, 42)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(158, 18)
        Me.CheckBox13.TabIndex = 2
        Me.CheckBox13.Text = "Source Client Auto Connect"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'TabPage14
        '
        Me.TabPage14.Controls.Add(Me.CheckBox9)
        Me.TabPage14.Controls.Add(Me.Label50)
        Me.TabPage14.Controls.Add(Me.Label121)
        Me.TabPage14.Controls.Add(Me.Label139)
        Me.TabPage14.Controls.Add(Me.CheckBox10)
        Me.TabPage14.Controls.Add(Me.ComboBox25)
        Me.TabPage14.Controls.Add(Me.CheckBox8)
        Me.TabPage14.Controls.Add(Me.ComboBox15)
        Me.TabPage14.Controls.Add(Me.CheckBox11)
        Me.TabPage14.Controls.Add(Me.Label119)
        Me.TabPage14.Controls.Add(Me.TextBox17)
        Me.TabPage14.Controls.Add(Me.CheckBox36)
        Me.TabPage14.Controls.Add(Me.Label66)
        Me.TabPage14.Controls.Add(Me.CheckBox32)
        Me.TabPage14.Controls.Add(Me.CheckBox2)
        Me.TabPage14.Controls.Add(Me.CheckBox6)
        Me.TabPage14.Controls.Add(Me.Button27)
        Me.TabPage14.Controls.Add(Me.CheckBox24)
        Me.TabPage14.Controls.Add(Me.ComboBox22)
        Me.TabPage14.Controls.Add(Me.Label146)
        Me.TabPage14.Controls.Add(Me.Label52)
        Me.TabPage14.Controls.Add(Me.ComboBox21)
        Me.TabPage14.Controls.Add(Me.CheckBox26)
        Me.TabPage14.Controls.Add(Me.Label51)
        Me.TabPage14.Controls.Add(Me.Button23)
        Me.TabPage14.Location = New System.Drawing.Point(4, 25)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(800, 642)
        Me.TabPage14.TabIndex = 1
        Me.TabPage14.Text = "General"
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(16, 16)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(101, 18)
        Me.CheckBox9.TabIndex = 0
        Me.CheckBox9.Text = "Always On Top"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label50.Location = New System.Drawing.Point(594, 42)
        Me.Label50.Name = "Label50"
        Me.Label50.Padding = New System.Windows.Forms.Padding(4, 4, 0, 0)
        Me.Label50.Size = New System.Drawing.Size(115, 20)
        Me.Label50.TabIndex = 24
        Me.Label50.Text = "%ST = Scanner Type"
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.BackColor = System.Drawing.SystemColors.Control
        Me.Label121.Location = New System.Drawing.Point(16, 426)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(145, 14)
        Me.Label121.TabIndex = 20
        Me.Label121.Text = "Date Month/Day/Year Format"
        Me.Label121.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label139
        '
        Me.Label139.AutoSize = True
        Me.Label139.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label139.Location = New System.Drawing.Point(594, 22)
        Me.Label139.Name = "Label139"
        Me.Label139.Size = New System.Drawing.Size(104, 14)
        Me.Label139.TabIndex = 23
        Me.Label139.Text = "Custom Formatters: "
        Me.Label139.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(16, 42)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(183, 18)
        Me.CheckBox10.TabIndex = 1
        Me.CheckBox10.Text = "Minimize To The Notification Area"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'ComboBox25
        '
        Me.ComboBox25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox25.FormattingEnabled = True
        Me.ComboBox25.Items.AddRange(New Object() {"MM/dd/yy", "MM/dd/yyyy", "dd/MM/yy", "dd/MM/yyyy"})
        Me.ComboBox25.Location = New System.Drawing.Point(190, 422)
        Me.ComboBox25.Name = "ComboBox25"
        Me.ComboBox25.Size = New System.Drawing.Size(80, 22)
        Me.ComboBox25.TabIndex = 21
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(18, 452)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(156, 18)
        Me.CheckBox8.TabIndex = 22
        Me.CheckBox8.Text = "24 Hour Time - For Logging"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.Items.AddRange(New Object() {"System And Site Names Combined", "System Name", "Site Name"})
        Me.ComboBox15.Location = New System.Drawing.Point(41, 392)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(218, 22)
        Me.ComboBox15.TabIndex = 19
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox11.Location = New System.Drawing.Point(16, 94)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(469, 18)
        Me.CheckBox11.TabIndex = 3
        Me.CheckBox11.Text = """Are You Sure"" Prompt When Disconnecting The Source Client, or Stopping The Web S" &
    "erver"
        Me.CheckBox11.UseVisualStyleBackColor = False
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.BackColor = System.Drawing.SystemColors.Control
        Me.Label119.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label119.Location = New System.Drawing.Point(16, 358)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(450, 28)
        Me.Label119.TabIndex = 18
        Me.Label119.Text = "System And Site Names Useage For Logging And Displaying (BCD536HP, BCD436HP," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SDS100, SDS200, SDS100E, SDS200E, UBCD360" &
    "0XLT, UBCD436PT, UBCD536PT, USDS100)"
        '
        'TextBox17
        '
        Me.TextBox17.AcceptsTab = True
        Me.TextBox17.Location = New System.Drawing.Point(310, 272)
        Me.TextBox17.MaxLength = 40
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(254, 20)
        Me.TextBox17.TabIndex = 14
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox36.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox36.Location = New System.Drawing.Point(16, 332)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(417, 18)
        Me.CheckBox36.TabIndex = 17
        Me.CheckBox36.Text = "RSSI - Checked Uses S-Meter Bars, Uncheck Use PWR Or SG Protocol Command"
        Me.CheckBox36.UseVisualStyleBackColor = False
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.Location = New System.Drawing.Point(16, 276)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(270, 14)
        Me.Label66.TabIndex = 13
        Me.Label66.Text = "Custom Caption / Title Format (See Custom Formatters)"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox32.Location = New System.Drawing.Point(16, 172)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(331, 18)
        Me.CheckBox32.TabIndex = 6
        Me.CheckBox32.Text = "Show Passwords In The Clear - Source Client And Web Server"
        Me.CheckBox32.UseVisualStyleBackColor = False
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox2.Location = New System.Drawing.Point(16, 68)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(193, 18)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "Notification Area Balloon Style Text"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(16, 146)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(217, 18)
        Me.CheckBox6.TabIndex = 5
        Me.CheckBox6.Text = "Scanner Data To ""Scanner Data.txt"" File"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'Button27
        '
        Me.Button27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button27.Location = New System.Drawing.Point(16, 302)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(147, 23)
        Me.Button27.TabIndex = 15
        Me.Button27.Text = "UID Text Tag Lookup File"
        Me.Button27.UseVisualStyleBackColor = True
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox24.Location = New System.Drawing.Point(16, 120)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(389, 18)
        Me.CheckBox24.TabIndex = 4
        Me.CheckBox24.Text = "Don't Prompt ""Clients Connected"" Message When Stopping The Web Server"
        Me.CheckBox24.UseVisualStyleBackColor = False
        '
        'ComboBox22
        '
        Me.ComboBox22.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox22.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox22.Items.AddRange(New Object() {"None", "Black", "White", "Silver", "Aqua", "DeepSkyBlue", "Blue", "Lime", "Green", "Orange", "Violet", "Red", "Yellow"})
        Me.ComboBox22.Location = New System.Drawing.Point(146, 221)
        Me.ComboBox22.MaxDropDownItems = 20
        Me.ComboBox22.Name = "ComboBox22"
        Me.ComboBox22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox22.Size = New System.Drawing.Size(120, 21)
        Me.ComboBox22.TabIndex = 11
        '
        'Label146
        '
        Me.Label146.AutoSize = True
        Me.Label146.BackColor = System.Drawing.SystemColors.Control
        Me.Label146.Location = New System.Drawing.Point(310, 293)
        Me.Label146.Name = "Label146"
        Me.Label146.Size = New System.Drawing.Size(199, 14)
        Me.Label146.TabIndex = 16
        Me.Label146.Text = "Example:  Scanner #1 - %ST - %S - %C"
        Me.Label146.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.Location = New System.Drawing.Point(16, 224)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(108, 14)
        Me.Label52.TabIndex = 9
        Me.Label52.Text = "Display Activity Color"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox21
        '
        Me.ComboBox21.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox21.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBox21.Items.AddRange(New Object() {"Normal", "Selected Icon", "Aqua", "DeepSkyBlue", "Blue", "Lime", "Green", "Orange", "Violet", "Red", "White", "Yellow", "Silver", "Black"})
        Me.ComboBox21.Location = New System.Drawing.Point(109, 195)
        Me.ComboBox21.MaxDropDownItems = 20
        Me.ComboBox21.Name = "ComboBox21"
        Me.ComboBox21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox21.Size = New System.Drawing.Size(130, 21)
        Me.ComboBox21.TabIndex = 8
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox26.Location = New System.Drawing.Point(16, 250)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(204, 18)
        Me.CheckBox26.TabIndex = 12
        Me.CheckBox26.Text = "Show Activity Color On Program Icon"
        Me.CheckBox26.UseVisualStyleBackColor = False
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.Location = New System.Drawing.Point(16, 198)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(70, 14)
        Me.Label51.TabIndex = 7
        Me.Label51.Text = "Program Icon"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.SystemColors.Control
        Me.Button23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button23.Location = New System.Drawing.Point(108, 198)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(118, 23)
        Me.Button23.TabIndex = 10
        Me.Button23.Text = "Select Program Icon"
        Me.Button23.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Label30)
        Me.TabPage5.Controls.Add(Me.LinkLabel4)
        Me.TabPage5.Controls.Add(Me.RichTextBox1)
        Me.TabPage5.Controls.Add(Me.Label77)
        Me.TabPage5.Controls.Add(Me.Label72)
        Me.TabPage5.Controls.Add(Me.LinkLabel1)
        Me.TabPage5.Controls.Add(Me.Label73)
        Me.TabPage5.Controls.Add(Me.Label74)
        Me.TabPage5.Controls.Add(Me.LinkLabel2)
        Me.TabPage5.Controls.Add(Me.Label71)
        Me.TabPage5.Controls.Add(Me.Label69)
        Me.TabPage5.Controls.Add(Me.Label67)
        Me.TabPage5.Controls.Add(Me.PictureBox1)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(808, 671)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "About"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(140, 32)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(575, 133)
        Me.Label30.TabIndex = 19
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(141, 168)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(148, 14)
        Me.LinkLabel4.TabIndex = 18
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "RadioFeed Setup Instructions"
        '
        'RichTextBox1
        '
        Me.RichTextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.RichTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox1.Location = New System.Drawing.Point(15, 319)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.RichTextBox1.Size = New System.Drawing.Size(776, 344)
        Me.RichTextBox1.TabIndex = 16
        Me.RichTextBox1.Text = ""
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.SystemColors.Control
        Me.Label77.Location = New System.Drawing.Point(15, 300)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(81, 14)
        Me.Label77.TabIndex = 15
        Me.Label77.Text = "Version History"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(140, 230)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(229, 14)
        Me.Label72.TabIndex = 12
        Me.Label72.Text = "Developed Using Microsoft Visual Studio 2022"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(270, 210)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(95, 14)
        Me.LinkLabel1.TabIndex = 9
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "support@scanner-software.example"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(382, 210)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(139, 14)
        Me.Label73.TabIndex = 10
        Me.Label73.Text = "Visit The RalsaNor Web Site"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(140, 250)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(254, 14)
        Me.Label74.TabIndex = 14
        Me.Label74.Text = "MP3 Encoding Technology By lame.sourceforge.net"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(526, 210)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(131, 14)
        Me.LinkLabel2.TabIndex = 11
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "https://www.scanner-software.example"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(140, 210)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(121, 14)
        Me.Label71.TabIndex = 8
        Me.Label71.Text = "Programmer:  John Smith"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(140, 190)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(47, 14)
        Me.Label69.TabIndex = 7
        Me.Label69.Text = "Version:"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(140, 10)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(92, 19)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "RadioFeed"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(40, 38)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(57, 25)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 700)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(816, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(60, 17)
        Me.ToolStripStatusLabel1.Text = "Metadata:"
        '
        'FileSystemWatcher1
        '
        Me.FileSystemWatcher1.EnableRaisingEvents = True
        Me.FileSystemWatcher1.SynchronizingObject = Me
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        '
        'FrmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(816, 722)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmMain"
        Me.Text = "RadioFeed"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage11.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        CType(Me.DataGridView10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.TabPage12.ResumeLayout(False)
        Me.TabPage12.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage9.ResumeLayout(False)
        Me.TabPage9.PerformLayout()
        Me.TabPage10.ResumeLayout(False)
        Me.TabPage10.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.DmTabControl1.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
