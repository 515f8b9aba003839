Imports Microsoft.VisualBasic.CompilerServices
Imports System
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Int32
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.HttpUtility
Imports System.Web.Services.Description
Imports System.Web.UI.WebControls.WebControl
Imports System.Media
Imports System.Type
Partial Class FrmMain
    Inherits BaseForm

	<DebuggerStepThrough()> _
	Private Sub InitializeComponentPart3()

        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Panel2.Location = New System.Drawing.Point(245, 8)
        Panel2.Name = "Panel2"
        Panel2.Size = New System.Drawing.Size(512, 223)
        Panel2.TabIndex = 64
        TextBox123.BackColor = System.Drawing.SystemColors.Window
        TextBox123.Location = New System.Drawing.Point(38, 160)
        TextBox123.Name = "TextBox123"
        TextBox123.Size = New System.Drawing.Size(195, 20)
        TextBox123.TabIndex = 8
        Label173.AutoSize = True
        Label173.BackColor = System.Drawing.Color.Transparent
        Label173.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Label173.Location = New System.Drawing.Point(38, 140)
        Label173.Name = "Label173"
        Label173.Size = New System.Drawing.Size(175, 14)
        Label173.TabIndex = 7
        Label173.Text = "Private Key Password (If required)"
        Label173.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label136.AutoSize = True
        Label136.BackColor = System.Drawing.Color.Transparent
        Label136.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Label136.Location = New System.Drawing.Point(0, 0)
        Label136.Name = "Label136"
        Label136.Size = New System.Drawing.Size(126, 14)
        Label136.TabIndex = 0
        Label136.Text = "User Supplied Certificate"
        Label136.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button68.BackColor = System.Drawing.SystemColors.Control
        Button68.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button68.Location = New System.Drawing.Point(0, 88)
        Button68.Name = "Button68"
        Button68.Size = New System.Drawing.Size(201, 23)
        Button68.TabIndex = 1
        Button68.Text = "Select Private Key File && Location"
        Button68.UseVisualStyleBackColor = True
        MyTextBox3DBorder5.BackColor = System.Drawing.SystemColors.Control
        MyTextBox3DBorder5.Font = New System.Drawing.Font("Arial", 8.25!)
        MyTextBox3DBorder5.Location = New System.Drawing.Point(0, 118)
        MyTextBox3DBorder5.Margin = New System.Windows.Forms.Padding(0)
        MyTextBox3DBorder5.Name = "MyTextBox3DBorder5"
        MyTextBox3DBorder5.Size = New System.Drawing.Size(512, 20)
        MyTextBox3DBorder5.TabIndex = 4
        MyTextBox3DBorder5.TabStop = False
        Button70.BackColor = System.Drawing.SystemColors.Control
        Button70.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button70.Location = New System.Drawing.Point(0, 26)
        Button70.Name = "Button70"
        Button70.Size = New System.Drawing.Size(201, 23)
        Button70.TabIndex = 1
        Button70.Text = "Select Public Key File && Location"
        Button70.UseVisualStyleBackColor = True
        MyTextBox3DBorder4.BackColor = System.Drawing.SystemColors.Control
        MyTextBox3DBorder4.Font = New System.Drawing.Font("Arial", 8.25!)
        MyTextBox3DBorder4.Location = New System.Drawing.Point(0, 56)
        MyTextBox3DBorder4.Margin = New System.Windows.Forms.Padding(0)
        MyTextBox3DBorder4.Name = "MyTextBox3DBorder4"
        MyTextBox3DBorder4.Size = New System.Drawing.Size(512, 20)
        MyTextBox3DBorder4.TabIndex = 0
        MyTextBox3DBorder4.TabStop = False
        TabPage3.Controls.Add(Label124)
        TabPage3.Controls.Add(Label120)
        TabPage3.Controls.Add(ComboBox16)
        TabPage3.Controls.Add(Label118)
        TabPage3.Controls.Add(Label24)
        TabPage3.Controls.Add(Label53)
        TabPage3.Controls.Add(TextBox24)
        TabPage3.Controls.Add(Button26)
        TabPage3.Controls.Add(Button25)
        TabPage3.Controls.Add(Label49)
        TabPage3.Controls.Add(Label132)
        TabPage3.Controls.Add(Button20)
        TabPage3.Controls.Add(Label46)
        TabPage3.Controls.Add(Label109)
        TabPage3.Controls.Add(Label54)
        TabPage3.Controls.Add(Label56)
        TabPage3.Controls.Add(Label47)
        TabPage3.Controls.Add(Label45)
        TabPage3.Controls.Add(Label44)
        TabPage3.Controls.Add(ComboBox13)
        TabPage3.Controls.Add(ComboBox12)
        TabPage3.Controls.Add(ComboBox11)
        TabPage3.Controls.Add(Label43)
        TabPage3.Controls.Add(DataGridView3)
        TabPage3.Controls.Add(Button9)
        TabPage3.Controls.Add(RadioButton4)
        TabPage3.Controls.Add(RadioButton3)
        TabPage3.Controls.Add(RadioButton2)
        TabPage3.Controls.Add(RadioButton1)
        TabPage3.Controls.Add(Label48)
        TabPage3.Controls.Add(CheckBox7)
        TabPage3.Controls.Add(TextBox16)
        TabPage3.Controls.Add(TextBox15)
        TabPage3.Controls.Add(Light1)
        TabPage3.Controls.Add(Light2)
        TabPage3.Location = New System.Drawing.Point(4, 25)
        TabPage3.Name = "TabPage3"
        TabPage3.Size = New System.Drawing.Size(808, 671)
        TabPage3.TabIndex = 0
        TabPage3.Text = "Metadata"
        Label124.AutoEllipsis = True
        Label124.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label124.Location = New System.Drawing.Point(273, 160)
        Label124.Name = "Label124"
        Label124.Size = New System.Drawing.Size(347, 16)
        Label124.TabIndex = 25
        Label124.Text = "File:  "
        Label120.AutoSize = True
        Label120.Location = New System.Drawing.Point(54, 161)
        Label120.Name = "Label120"
        Label120.Size = New System.Drawing.Size(38, 14)
        Label120.TabIndex = 22
        Label120.Text = "Option"
        ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox16.FormattingEnabled = True
        ComboBox16.Items.AddRange(New Object() {"All Lines", "1st Line", "Last Line"})
        ComboBox16.Location = New System.Drawing.Point(99, 158)
        ComboBox16.Name = "ComboBox16"
        ComboBox16.Size = New System.Drawing.Size(70, 22)
        ComboBox16.TabIndex = 23
        Label118.AutoSize = True
        Label118.BackColor = System.Drawing.SystemColors.Control
        Label118.Location = New System.Drawing.Point(13, 248)
        Label118.Name = "Label118"
        Label118.Size = New System.Drawing.Size(112, 14)
        Label118.TabIndex = 31
        Label118.Text = "Web Server Metadata"
        Label118.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label24.Location = New System.Drawing.Point(139, 247)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(481, 16)
        Label24.TabIndex = 32
        Label53.AutoSize = True
        Label53.Location = New System.Drawing.Point(102, 197)
        Label53.Name = "Label53"
        Label53.Size = New System.Drawing.Size(120, 14)
        Label53.TabIndex = 27
        Label53.Text = "Remove From Metadata"
        Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TextBox24.Location = New System.Drawing.Point(237, 192)
        TextBox24.Name = "TextBox24"
        TextBox24.Size = New System.Drawing.Size(383, 20)
        TextBox24.TabIndex = 28
        Button26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button26.Location = New System.Drawing.Point(455, 15)
        Button26.Name = "Button26"
        Button26.Size = New System.Drawing.Size(81, 23)
        Button26.TabIndex = 6
        Button26.Text = "URL Setup"
        Button26.UseVisualStyleBackColor = True
        Button26.Visible = False
        Button25.BackColor = System.Drawing.SystemColors.Control
        Button25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button25.Location = New System.Drawing.Point(41, 48)
        Button25.Name = "Button25"
        Button25.Size = New System.Drawing.Size(124, 23)
        Button25.TabIndex = 11
        Button25.Text = "Auto Detect Ports"
        Button25.UseVisualStyleBackColor = True
        Label49.AutoSize = True
        Label49.ForeColor = System.Drawing.Color.DarkBlue
        Label49.Location = New System.Drawing.Point(623, 59)
        Label49.Name = "Label49"
        Label49.Size = New System.Drawing.Size(104, 14)
        Label49.TabIndex = 15
        Label49.Text = "Custom Formatters: "
        Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label132.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label132.Location = New System.Drawing.Point(630, 81)
        Label132.Name = "Label132"
        Label132.Padding = New System.Windows.Forms.Padding(4, 4, 0, 0)
        Label132.Size = New System.Drawing.Size(170, 182)
        Label132.TabIndex = 19
        Label132.Text = "%S = System / Site Name"
        Button20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button20.Location = New System.Drawing.Point(393, 104)
        Button20.Name = "Button20"
        Button20.Size = New System.Drawing.Size(131, 23)
        Button20.TabIndex = 18
        Button20.Text = "Channel Name Lookup"
        Button20.UseVisualStyleBackColor = True
        Label46.AutoSize = True
        Label46.Location = New System.Drawing.Point(548, 21)
        Label46.Name = "Label46"
        Label46.Size = New System.Drawing.Size(73, 14)
        Label46.TabIndex = 7
        Label46.Text = "Scanner Data"
        Label109.AutoSize = True
        Label109.Location = New System.Drawing.Point(658, 21)
        Label109.Name = "Label109"
        Label109.Size = New System.Drawing.Size(79, 14)
        Label109.TabIndex = 9
        Label109.Text = "Channel Active"
        Label54.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Label54.Location = New System.Drawing.Point(139, 224)
        Label54.Name = "Label54"
        Label54.Size = New System.Drawing.Size(481, 16)
        Label54.TabIndex = 30
        Label56.AutoSize = True
        Label56.BackColor = System.Drawing.SystemColors.Control
        Label56.Location = New System.Drawing.Point(13, 226)
        Label56.Name = "Label56"
        Label56.Size = New System.Drawing.Size(118, 14)
        Label56.TabIndex = 29
        Label56.Text = "Source Client Metadata"
        Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label47.AutoSize = True
        Label47.BackColor = System.Drawing.SystemColors.Control
        Label47.Location = New System.Drawing.Point(38, 82)
        Label47.Name = "Label47"
        Label47.Size = New System.Drawing.Size(79, 14)
        Label47.TabIndex = 12
        Label47.Text = "Custom Format"
        Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label45.AutoSize = True
        Label45.Location = New System.Drawing.Point(383, 21)
        Label45.Name = "Label45"
        Label45.Size = New System.Drawing.Size(57, 14)
        Label45.TabIndex = 5
        Label45.Text = "Baud Rate"
        Label44.AutoSize = True
        Label44.Location = New System.Drawing.Point(230, 21)
        Label44.Name = "Label44"
        Label44.Size = New System.Drawing.Size(26, 14)
        Label44.TabIndex = 3
        Label44.Text = "Port"
        ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox13.Location = New System.Drawing.Point(455, 15)
        ComboBox13.Name = "ComboBox13"
        ComboBox13.Size = New System.Drawing.Size(81, 22)
        ComboBox13.TabIndex = 6
        ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox12.Location = New System.Drawing.Point(266, 16)
        ComboBox12.Name = "ComboBox12"
        ComboBox12.Size = New System.Drawing.Size(108, 22)
        ComboBox12.TabIndex = 4
        ComboBox11.DropDownHeight = 1000
        ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox11.FormattingEnabled = True
        ComboBox11.IntegralHeight = False
        ComboBox11.Location = New System.Drawing.Point(120, 16)
        ComboBox11.Name = "ComboBox11"
        ComboBox11.Size = New System.Drawing.Size(102, 22)
        ComboBox11.TabIndex = 2
        Label43.AutoSize = True
        Label43.BackColor = System.Drawing.SystemColors.Control
        Label43.Location = New System.Drawing.Point(80, 21)
        Label43.Name = "Label43"
        Label43.Size = New System.Drawing.Size(30, 14)
        Label43.TabIndex = 1
        Label43.Text = "Type"
        Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        DataGridView3.AllowUserToAddRows = False
        DataGridView3.AllowUserToDeleteRows = False
        DataGridView3.AllowUserToResizeRows = False
        DataGridView3.BackgroundColor = System.Drawing.SystemColors.ControlLight
        DataGridView3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridView3.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Arial", 8.25!)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        DataGridView3.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        DataGridView3.ColumnHeadersHeight = 19
        DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridView3.DisableSelectionChange = False
        DataGridView3.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        DataGridView3.EnableHeadersVisualStyles = False
        DataGridView3.EnablePaint = True
        DataGridView3.Location = New System.Drawing.Point(12, 276)
        DataGridView3.MultiSelect = False
        DataGridView3.Name = "DataGridView3"
        DataGridView3.ReadOnly = True
        DataGridView3.RowHeadersVisible = False
        DataGridView3.RowHeadersWidth = 9
        DataGridView3.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridView3.RowTemplate.Height = 18
        DataGridView3.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        DataGridView3.ShowRowErrors = False
        DataGridView3.Size = New System.Drawing.Size(788, 390)
        DataGridView3.StandardTab = True
        DataGridView3.TabIndex = 33
        Button9.BackColor = System.Drawing.SystemColors.Control
        Button9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button9.Location = New System.Drawing.Point(177, 157)
        Button9.Name = "Button9"
        Button9.Size = New System.Drawing.Size(88, 23)
        Button9.TabIndex = 24
        Button9.Text = "Select File"
        Button9.UseVisualStyleBackColor = True
        RadioButton4.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        RadioButton4.AutoSize = True
        RadioButton4.Location = New System.Drawing.Point(13, 183)
        RadioButton4.Name = "RadioButton4"
        RadioButton4.Size = New System.Drawing.Size(50, 18)
        RadioButton4.TabIndex = 26
        RadioButton4.TabStop = True
        RadioButton4.Text = "None"
        RadioButton4.UseVisualStyleBackColor = True
        RadioButton3.AutoSize = True
        RadioButton3.Location = New System.Drawing.Point(13, 159)
        RadioButton3.Name = "RadioButton3"
        RadioButton3.Size = New System.Drawing.Size(41, 18)
        RadioButton3.TabIndex = 21
        RadioButton3.TabStop = True
        RadioButton3.Text = "File"
        RadioButton3.UseVisualStyleBackColor = True
        RadioButton2.AutoSize = True
        RadioButton2.Location = New System.Drawing.Point(13, 135)
        RadioButton2.Name = "RadioButton2"
        RadioButton2.Size = New System.Drawing.Size(274, 18)
        RadioButton2.TabIndex = 20
        RadioButton2.TabStop = True
        RadioButton2.Text = "Another Program - Caption (Selected In Grid Below)"
        RadioButton2.UseVisualStyleBackColor = True
        RadioButton1.AutoSize = True
        RadioButton1.Checked = True
        RadioButton1.Location = New System.Drawing.Point(13, 20)
        RadioButton1.Name = "RadioButton1"
        RadioButton1.Size = New System.Drawing.Size(66, 18)
        RadioButton1.TabIndex = 0
        RadioButton1.TabStop = True
        RadioButton1.Text = "Scanner"
        RadioButton1.UseVisualStyleBackColor = True
        Label48.AutoSize = True
        Label48.Location = New System.Drawing.Point(335, 82)
        Label48.Name = "Label48"
        Label48.Size = New System.Drawing.Size(124, 14)
        Label48.TabIndex = 14
        Label48.Text = "Example:  My Feed - %C"
        Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        CheckBox7.AutoSize = True
        CheckBox7.Location = New System.Drawing.Point(38, 108)
        CheckBox7.Name = "CheckBox7"
        CheckBox7.Size = New System.Drawing.Size(174, 18)
        CheckBox7.TabIndex = 16
        CheckBox7.Text = "Text To Show During Scanning"
        CheckBox7.UseVisualStyleBackColor = True
        TextBox16.Location = New System.Drawing.Point(228, 105)
        TextBox16.Name = "TextBox16"
        TextBox16.Size = New System.Drawing.Size(157, 20)
        TextBox16.TabIndex = 17
        TextBox15.Location = New System.Drawing.Point(134, 79)
        TextBox15.Name = "TextBox15"
        TextBox15.Size = New System.Drawing.Size(200, 20)
        TextBox15.TabIndex = 13
        Light1.Location = New System.Drawing.Point(631, 17)
        Light1.Margin = New System.Windows.Forms.Padding(4)
        Light1.Name = "Light1"
        Light1.OffLight = System.Drawing.Color.DarkGreen
        Light1.OnLight = System.Drawing.Color.Lime
        Light1.Round = True
        Light1.Size = New System.Drawing.Size(20, 20)
        Light1.TabIndex = 8
        Light2.Location = New System.Drawing.Point(747, 17)
        Light2.Margin = New System.Windows.Forms.Padding(4)
        Light2.Name = "Light2"
        Light2.OffLight = System.Drawing.Color.DarkRed
        Light2.OnLight = System.Drawing.Color.Red
        Light2.Round = True
        Light2.Size = New System.Drawing.Size(20, 20)
        Light2.TabIndex = 10
        TabPage6.Controls.Add(GroupBox8)
        TabPage6.Controls.Add(GroupBox9)
        TabPage6.Controls.Add(Label525)
        TabPage6.Controls.Add(Label526)
        TabPage6.Controls.Add(Button19)
        TabPage6.Controls.Add(GroupBox10)
        TabPage6.Controls.Add(Label102)
        TabPage6.Controls.Add(Label131)
        TabPage6.Controls.Add(Label133)
        TabPage6.Controls.Add(Label138)
        TabPage6.Controls.Add(Label88)
        TabPage6.Controls.Add(Label89)
        TabPage6.Controls.Add(Label92)
        TabPage6.Controls.Add(Label101)
        TabPage6.Controls.Add(Button21)
        TabPage6.Controls.Add(Label110)
        TabPage6.Controls.Add(Button15)
        TabPage6.Controls.Add(Label105)
        TabPage6.Controls.Add(Button18)
        TabPage6.Controls.Add(CheckBox19)
        TabPage6.Controls.Add(Label103)
        TabPage6.Controls.Add(Label104)
        TabPage6.Controls.Add(CheckBox16)
        TabPage6.Controls.Add(Label501)
        TabPage6.Controls.Add(ComboBox17)
        TabPage6.Controls.Add(TrackBar509)
        TabPage6.Controls.Add(AudioScope3)
        TabPage6.Controls.Add(TrackBar7)
        TabPage6.Controls.Add(TrackBar8)
        TabPage6.Controls.Add(TrackBar6)
        TabPage6.Controls.Add(TrackBar5)
        TabPage6.Controls.Add(AudioMeter7)
        TabPage6.Controls.Add(AudioMeter8)
        TabPage6.Controls.Add(AudioMeter5)
        TabPage6.Controls.Add(AudioMeter6)
        TabPage6.Controls.Add(AudioControl3)
        TabPage6.Location = New System.Drawing.Point(4, 25)
        TabPage6.Name = "TabPage6"
        TabPage6.Size = New System.Drawing.Size(808, 671)
        TabPage6.TabIndex = 5
        TabPage6.Text = "Audio Monitor & Test"
        GroupBox8.Controls.Add(RadioButton6)
        GroupBox8.Controls.Add(RadioButton5)
        GroupBox8.Controls.Add(RadioButton7)
        GroupBox8.Controls.Add(RadioButton9)
        GroupBox8.Controls.Add(RadioButton8)
        GroupBox8.Location = New System.Drawing.Point(15, 404)
        GroupBox8.Name = "GroupBox8"
        GroupBox8.Size = New System.Drawing.Size(150, 139)
        GroupBox8.TabIndex = 57
        GroupBox8.TabStop = False
        GroupBox8.Text = "Audio Level Meters"
        RadioButton6.AutoSize = True
        RadioButton6.Checked = True
        RadioButton6.Location = New System.Drawing.Point(16, 43)
        RadioButton6.Name = "RadioButton6"
        RadioButton6.Size = New System.Drawing.Size(118, 18)
        RadioButton6.TabIndex = 1
        RadioButton6.TabStop = True
        RadioButton6.Text = ".5 Second Average"
        RadioButton6.UseVisualStyleBackColor = True
        RadioButton5.AutoSize = True
        RadioButton5.Location = New System.Drawing.Point(16, 20)
        RadioButton5.Name = "RadioButton5"
        RadioButton5.Size = New System.Drawing.Size(57, 18)
        RadioButton5.TabIndex = 0
        RadioButton5.Text = "Instant"
        RadioButton5.UseVisualStyleBackColor = True
        RadioButton7.AutoSize = True
        RadioButton7.Location = New System.Drawing.Point(16, 66)
        RadioButton7.Name = "RadioButton7"
        RadioButton7.Size = New System.Drawing.Size(115, 18)
        RadioButton7.TabIndex = 2
        RadioButton7.Text = "1 Second Average"
        RadioButton7.UseVisualStyleBackColor = True
        RadioButton9.AutoSize = True
        RadioButton9.Location = New System.Drawing.Point(16, 112)
        RadioButton9.Name = "RadioButton9"
        RadioButton9.Size = New System.Drawing.Size(121, 18)
        RadioButton9.TabIndex = 4
        RadioButton9.Text = "10 Minutes Average"
        RadioButton9.UseVisualStyleBackColor = True
        RadioButton8.AutoSize = True
        RadioButton8.Location = New System.Drawing.Point(16, 89)
        RadioButton8.Name = "RadioButton8"
        RadioButton8.Size = New System.Drawing.Size(121, 18)
        RadioButton8.TabIndex = 3
        RadioButton8.Text = "5 Seconds Average"
        RadioButton8.UseVisualStyleBackColor = True
        GroupBox9.Controls.Add(RadioButton11)
        GroupBox9.Controls.Add(RadioButton10)
        GroupBox9.Controls.Add(RadioButton12)
        GroupBox9.Controls.Add(RadioButton14)
        GroupBox9.Controls.Add(RadioButton13)
        GroupBox9.Location = New System.Drawing.Point(178, 404)
        GroupBox9.Name = "GroupBox9"
        GroupBox9.Size = New System.Drawing.Size(150, 139)
        GroupBox9.TabIndex = 58
        GroupBox9.TabStop = False
        GroupBox9.Text = "Audio Level Indicators"
        RadioButton11.AutoSize = True
        RadioButton11.Checked = True
        RadioButton11.Location = New System.Drawing.Point(16, 43)
        RadioButton11.Name = "RadioButton11"
        RadioButton11.Size = New System.Drawing.Size(118, 18)
        RadioButton11.TabIndex = 1
        RadioButton11.TabStop = True
        RadioButton11.Text = ".5 Second Average"
        RadioButton11.UseVisualStyleBackColor = True
        RadioButton10.AutoSize = True
        RadioButton10.Location = New System.Drawing.Point(16, 20)
        RadioButton10.Name = "RadioButton10"
        RadioButton10.Size = New System.Drawing.Size(57, 18)
        RadioButton10.TabIndex = 0
        RadioButton10.Text = "Instant"
        RadioButton10.UseVisualStyleBackColor = True
        RadioButton12.AutoSize = True
        RadioButton12.Location = New System.Drawing.Point(16, 66)
        RadioButton12.Name = "RadioButton12"
        RadioButton12.Size = New System.Drawing.Size(115, 18)
        RadioButton12.TabIndex = 2
        RadioButton12.Text = "1 Second Average"
        RadioButton12.UseVisualStyleBackColor = True
        RadioButton14.AutoSize = True
        RadioButton14.Location = New System.Drawing.Point(16, 112)
        RadioButton14.Name = "RadioButton14"
        RadioButton14.Size = New System.Drawing.Size(121, 18)
        RadioButton14.TabIndex = 4
        RadioButton14.Text = "10 Minutes Average"
        RadioButton14.UseVisualStyleBackColor = True
        RadioButton13.AutoSize = True
        RadioButton13.Location = New System.Drawing.Point(16, 89)
        RadioButton13.Name = "RadioButton13"
        RadioButton13.Size = New System.Drawing.Size(121, 18)
        RadioButton13.TabIndex = 3
        RadioButton13.Text = "5 Seconds Average"
        RadioButton13.UseVisualStyleBackColor = True
        Label525.AutoSize = True
        Label525.BackColor = System.Drawing.SystemColors.Control
        Label525.Location = New System.Drawing.Point(150, 548)
        Label525.Name = "Label525"
        Label525.Size = New System.Drawing.Size(27, 14)
        Label525.TabIndex = 61
        Label525.Text = "Test"
        Label525.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label525.Visible = False
        Label526.AutoSize = True
        Label526.BackColor = System.Drawing.SystemColors.Control
        Label526.Location = New System.Drawing.Point(329, 555)
        Label526.Name = "Label526"
        Label526.Size = New System.Drawing.Size(29, 14)
        Label526.TabIndex = 63
        Label526.Text = "0 dB"
        Label526.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label526.Visible = False
        Button19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button19.Location = New System.Drawing.Point(16, 566)
        Button19.Name = "Button19"
        Button19.Size = New System.Drawing.Size(102, 23)
        Button19.TabIndex = 60
        Button19.Text = "Test"
        Button19.UseVisualStyleBackColor = True
        Button19.Visible = False
        GroupBox10.Controls.Add(Label122)
        GroupBox10.Controls.Add(Label123)
        GroupBox10.Controls.Add(TrackBar13)
        GroupBox10.Controls.Add(TrackBar9)
        GroupBox10.Controls.Add(Label100)
        GroupBox10.Controls.Add(CheckBox17)
        GroupBox10.Controls.Add(Label99)
        GroupBox10.Controls.Add(CheckBox18)
        GroupBox10.Controls.Add(Label97)
        GroupBox10.Controls.Add(Label96)
        GroupBox10.Controls.Add(Label98)
        GroupBox10.Controls.Add(TrackBar10)
        GroupBox10.Controls.Add(ComboBox14)
        GroupBox10.Controls.Add(Label37)
        GroupBox10.Location = New System.Drawing.Point(15, 267)
        GroupBox10.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        GroupBox10.Name = "GroupBox10"
        GroupBox10.Padding = New System.Windows.Forms.Padding(2, 1, 2, 1)
        GroupBox10.Size = New System.Drawing.Size(776, 120)
        GroupBox10.TabIndex = 56
        GroupBox10.TabStop = False
        GroupBox10.Text = "Tone"
        Label122.AutoSize = True
        Label122.BackColor = System.Drawing.SystemColors.Control
        Label122.Location = New System.Drawing.Point(688, 54)
        Label122.Name = "Label122"
        Label122.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label122.Size = New System.Drawing.Size(31, 14)
        Label122.TabIndex = 38
        Label122.Text = "4000"
        Label122.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label123.AutoSize = True
        Label123.BackColor = System.Drawing.SystemColors.Control
        Label123.Location = New System.Drawing.Point(504, 41)
        Label123.Name = "Label123"
        Label123.Size = New System.Drawing.Size(169, 14)
        Label123.TabIndex = 36
        Label123.Text = "Frequency (0 - 4 kHz) 1 Hz Steps"
        Label123.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TrackBar13.BackColor = System.Drawing.SystemColors.Control
        TrackBar13.ButtonBorderRadius = 3
        TrackBar13.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar13.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar13.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar13.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar13.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar13.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar13.Center = False
        TrackBar13.Location = New System.Drawing.Point(504, 59)
        TrackBar13.Maximum = 4000
        TrackBar13.Name = "TrackBar13"
        TrackBar13.Size = New System.Drawing.Size(178, 32)
        TrackBar13.SmallChangePercent = 1
        TrackBar13.TabIndex = 37
        TrackBar13.UnLocked = True
        TrackBar13.Value = 0
        TrackBar9.BackColor = System.Drawing.SystemColors.Control
        TrackBar9.ButtonBorderRadius = 3
        TrackBar9.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar9.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar9.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar9.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar9.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar9.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar9.Center = False
        TrackBar9.Location = New System.Drawing.Point(16, 59)
        TrackBar9.Maximum = 90
        TrackBar9.Name = "TrackBar9"
        TrackBar9.Size = New System.Drawing.Size(178, 32)
        TrackBar9.SmallChangePercent = 1
        TrackBar9.TabIndex = 3
        TrackBar9.UnLocked = True
        TrackBar9.Value = 0
        Label100.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label100.AutoSize = True
        Label100.BackColor = System.Drawing.SystemColors.Control
        Label100.ForeColor = System.Drawing.Color.Red
        Label100.Location = New System.Drawing.Point(11, 97)
        Label100.Name = "Label100"
        Label100.Size = New System.Drawing.Size(662, 14)
        Label100.TabIndex = 10
        Label100.Text = "Caution:  Setting the tone level and speaker levels high can result in ear damage" & _
            " or blown speakers.  Tone will not stream to the internet."
        CheckBox17.AutoSize = True
        CheckBox17.BackColor = System.Drawing.SystemColors.Control
        CheckBox17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CheckBox17.Location = New System.Drawing.Point(275, 20)
        CheckBox17.Name = "CheckBox17"
        CheckBox17.Size = New System.Drawing.Size(131, 18)
        CheckBox17.TabIndex = 4
        CheckBox17.Text = "Tone On Capture Side"
        CheckBox17.UseVisualStyleBackColor = True
        Label99.AutoSize = True
        Label99.BackColor = System.Drawing.SystemColors.Control
        Label99.Location = New System.Drawing.Point(442, 54)
        Label99.Name = "Label99"
        Label99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label99.Size = New System.Drawing.Size(31, 14)
        Label99.TabIndex = 9
        Label99.Text = "4000"
        Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        CheckBox18.AutoSize = True
        CheckBox18.BackColor = System.Drawing.SystemColors.Control
        CheckBox18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CheckBox18.Location = New System.Drawing.Point(431, 20)
        CheckBox18.Name = "CheckBox18"
        CheckBox18.Size = New System.Drawing.Size(136, 18)
        CheckBox18.TabIndex = 6
        CheckBox18.Text = "Tone On Playback Side"
        CheckBox18.UseVisualStyleBackColor = True
        Label97.AutoSize = True
        Label97.BackColor = System.Drawing.SystemColors.Control
        Label97.Location = New System.Drawing.Point(200, 54)
        Label97.Name = "Label97"
        Label97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label97.Size = New System.Drawing.Size(39, 14)
        Label97.TabIndex = 5
        Label97.Text = "-30 dB"
        Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label96.AutoSize = True
        Label96.BackColor = System.Drawing.SystemColors.Control
        Label96.Location = New System.Drawing.Point(16, 41)
        Label96.Name = "Label96"
        Label96.Size = New System.Drawing.Size(33, 14)
        Label96.TabIndex = 2
        Label96.Text = "Level"
        Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label98.AutoSize = True
        Label98.BackColor = System.Drawing.SystemColors.Control
        Label98.Location = New System.Drawing.Point(260, 41)
        Label98.Name = "Label98"
        Label98.Size = New System.Drawing.Size(181, 14)
        Label98.TabIndex = 7
        Label98.Text = "Frequency (50 - 4 kHz) 50 Hz Steps"
        Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TrackBar10.BackColor = System.Drawing.SystemColors.Control
        TrackBar10.ButtonBorderRadius = 3
        TrackBar10.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar10.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar10.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar10.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar10.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar10.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar10.Center = False
        TrackBar10.Location = New System.Drawing.Point(260, 59)
        TrackBar10.Maximum = 79
        TrackBar10.Name = "TrackBar10"
        TrackBar10.Size = New System.Drawing.Size(178, 32)
        TrackBar10.SmallChangePercent = 1
        TrackBar10.TabIndex = 8
        TrackBar10.UnLocked = True
        TrackBar10.Value = 0
        ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox14.FormattingEnabled = True
        ComboBox14.Items.AddRange(New Object() {"Sine", "Square", "Triangular", "Sawtooth", "Noise"})
        ComboBox14.Location = New System.Drawing.Point(56, 17)
        ComboBox14.Margin = New System.Windows.Forms.Padding(2, 1, 2, 1)
        ComboBox14.Name = "ComboBox14"
        ComboBox14.Size = New System.Drawing.Size(92, 22)
        ComboBox14.TabIndex = 1
        Label37.AutoSize = True
        Label37.Location = New System.Drawing.Point(16, 21)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(30, 14)
        Label37.TabIndex = 0
        Label37.Text = "Type"
        Label102.AutoSize = True
        Label102.BackColor = System.Drawing.SystemColors.Control
        Label102.Location = New System.Drawing.Point(242, 139)
        Label102.Name = "Label102"
        Label102.Size = New System.Drawing.Size(39, 14)
        Label102.TabIndex = 53
        Label102.Text = "-90 dB"
        Label102.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label131.AutoSize = True
        Label131.BackColor = System.Drawing.SystemColors.Control
        Label131.Location = New System.Drawing.Point(241, 72)
        Label131.Name = "Label131"
        Label131.Size = New System.Drawing.Size(39, 14)
        Label131.TabIndex = 52
        Label131.Text = "-90 dB"
        Label131.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label133.AutoSize = True
        Label133.BackColor = System.Drawing.SystemColors.Control
        Label133.Location = New System.Drawing.Point(233, 96)
        Label133.Name = "Label133"
        Label133.Size = New System.Drawing.Size(29, 14)
        Label133.TabIndex = 51
        Label133.Text = "0 dB"
        Label133.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label138.AutoSize = True
        Label138.BackColor = System.Drawing.SystemColors.Control
        Label138.Location = New System.Drawing.Point(234, 29)
        Label138.Name = "Label138"
        Label138.Size = New System.Drawing.Size(29, 14)
        Label138.TabIndex = 50
        Label138.Text = "0 dB"
        Label138.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label88.AutoSize = True
        Label88.BackColor = System.Drawing.SystemColors.Control
        Label88.Location = New System.Drawing.Point(726, 139)
        Label88.Name = "Label88"
        Label88.Size = New System.Drawing.Size(29, 14)
        Label88.TabIndex = 49
        Label88.Text = "0 dB"
        Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label89.AutoSize = True
        Label89.BackColor = System.Drawing.SystemColors.Control
        Label89.Location = New System.Drawing.Point(726, 72)
        Label89.Name = "Label89"
        Label89.Size = New System.Drawing.Size(29, 14)
        Label89.TabIndex = 48
        Label89.Text = "0 dB"
        Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label92.AutoSize = True
        Label92.BackColor = System.Drawing.SystemColors.Control
        Label92.Location = New System.Drawing.Point(718, 96)
        Label92.Name = "Label92"
        Label92.Size = New System.Drawing.Size(29, 14)
        Label92.TabIndex = 47
        Label92.Text = "0 dB"
        Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label101.AutoSize = True
        Label101.BackColor = System.Drawing.SystemColors.Control
        Label101.Location = New System.Drawing.Point(718, 29)
        Label101.Name = "Label101"
        Label101.Size = New System.Drawing.Size(29, 14)
        Label101.TabIndex = 46
        Label101.Text = "0 dB"
        Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button21.Location = New System.Drawing.Point(29, 220)
        Button21.Name = "Button21"
        Button21.Size = New System.Drawing.Size(96, 23)
        Button21.TabIndex = 4
        Button21.Text = "Notch Filters"
        Button21.UseVisualStyleBackColor = True
        Label110.AutoSize = True
        Label110.BackColor = System.Drawing.SystemColors.Control
        Label110.ForeColor = System.Drawing.Color.DarkBlue
        Label110.Location = New System.Drawing.Point(313, 235)
        Label110.Name = "Label110"
        Label110.Size = New System.Drawing.Size(182, 14)
        Label110.TabIndex = 8
        Label110.Text = "Double Click To Change Scope Mode"
        Label110.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Button15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button15.Location = New System.Drawing.Point(163, 220)
        Button15.Name = "Button15"
        Button15.Size = New System.Drawing.Size(102, 23)
        Button15.TabIndex = 7
        Button15.Text = "Windows Mixer"
        Button15.UseVisualStyleBackColor = True
        Label105.AutoSize = True
        Label105.BackColor = System.Drawing.SystemColors.Control
        Label105.ForeColor = System.Drawing.Color.Red
        Label105.Location = New System.Drawing.Point(25, 202)
        Label105.Name = "Label105"
        Label105.Size = New System.Drawing.Size(133, 14)
        Label105.TabIndex = 3
        Label105.Text = "Check Input Sound Device"
        Label105.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Button18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Button18.Location = New System.Drawing.Point(545, 168)
        Button18.Name = "Button18"
        Button18.Size = New System.Drawing.Size(178, 23)
        Button18.TabIndex = 10
        Button18.Text = "Center  Left And Right Controls"
        Button18.UseVisualStyleBackColor = True
        CheckBox19.AutoSize = True
        CheckBox19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CheckBox19.Location = New System.Drawing.Point(545, 200)
        CheckBox19.Name = "CheckBox19"
        CheckBox19.Size = New System.Drawing.Size(204, 18)
        CheckBox19.TabIndex = 11
        CheckBox19.Text = "Move Left And Right Sliders Together"
        CheckBox19.UseVisualStyleBackColor = True
        Label103.AutoSize = True
        Label103.BackColor = System.Drawing.SystemColors.Control
        Label103.Location = New System.Drawing.Point(24, 96)
        Label103.Name = "Label103"
        Label103.Size = New System.Drawing.Size(31, 14)
        Label103.TabIndex = 6
        Label103.Text = "Right"
        Label103.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label104.AutoSize = True
        Label104.BackColor = System.Drawing.SystemColors.Control
        Label104.Location = New System.Drawing.Point(26, 29)
        Label104.Name = "Label104"
        Label104.Size = New System.Drawing.Size(26, 14)
        Label104.TabIndex = 1
        Label104.Text = "Left"
        Label104.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        CheckBox16.AutoSize = True
        CheckBox16.BackColor = System.Drawing.SystemColors.Control
        CheckBox16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CheckBox16.Location = New System.Drawing.Point(366, 148)
        CheckBox16.Name = "CheckBox16"
        CheckBox16.Size = New System.Drawing.Size(73, 18)
        CheckBox16.TabIndex = 5
        CheckBox16.Text = "Loopback"
        CheckBox16.UseVisualStyleBackColor = True
        Label501.AutoSize = True
        Label501.BackColor = System.Drawing.SystemColors.Control
        Label501.Location = New System.Drawing.Point(29, 160)
        Label501.Name = "Label501"
        Label501.Size = New System.Drawing.Size(115, 14)
        Label501.TabIndex = 1
        Label501.Text = "Capture Audio Service"
        Label501.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ComboBox17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox17.FormattingEnabled = True
        ComboBox17.Location = New System.Drawing.Point(29, 178)
        ComboBox17.Name = "ComboBox17"
        ComboBox17.Size = New System.Drawing.Size(236, 22)
        ComboBox17.TabIndex = 2
        TrackBar509.BackColor = System.Drawing.SystemColors.Control
        TrackBar509.ButtonBorderRadius = 3
        TrackBar509.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar509.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar509.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar509.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar509.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar509.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar509.Center = False
        TrackBar509.Location = New System.Drawing.Point(150, 566)
        TrackBar509.Maximum = 40
        TrackBar509.Name = "TrackBar509"
        TrackBar509.Size = New System.Drawing.Size(178, 32)
        TrackBar509.SmallChangePercent = 1
        TrackBar509.TabIndex = 62
        TrackBar509.TabStop = False
        TrackBar509.UnLocked = True
        TrackBar509.Value = 0
        TrackBar509.Visible = False
        AudioScope3.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        AudioScope3.BackColor = System.Drawing.Color.Black
        AudioScope3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        AudioScope3.BrushBlend = False
        AudioScope3.CausesValidation = False
        AudioScope3.FrequencyMarker = 0
        AudioScope3.LargeSize = False
        AudioScope3.LineColor = System.Drawing.Color.LimeGreen
        AudioScope3.Location = New System.Drawing.Point(321, 169)
        AudioScope3.Name = "AudioScope3"
        AudioScope3.ScaleAmplitude = False
        AudioScope3.Size = New System.Drawing.Size(164, 64)
        AudioScope3.TabIndex = 6
        TrackBar7.BackColor = System.Drawing.SystemColors.Control
        TrackBar7.ButtonBorderRadius = 3
        TrackBar7.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar7.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar7.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar7.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar7.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar7.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar7.Center = False
        TrackBar7.Location = New System.Drawing.Point(544, 40)
        TrackBar7.Maximum = 1
        TrackBar7.Name = "TrackBar7"
        TrackBar7.Size = New System.Drawing.Size(174, 32)
        TrackBar7.SmallChangePercent = 1
        TrackBar7.TabIndex = 20
        TrackBar7.UnLocked = True
        TrackBar7.Value = 0
        TrackBar8.BackColor = System.Drawing.SystemColors.Control
        TrackBar8.ButtonBorderRadius = 3
        TrackBar8.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar8.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar8.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar8.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar8.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar8.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar8.Center = False
        TrackBar8.Location = New System.Drawing.Point(544, 107)
        TrackBar8.Maximum = 1
        TrackBar8.Name = "TrackBar8"
        TrackBar8.Size = New System.Drawing.Size(174, 32)
        TrackBar8.SmallChangePercent = 1
        TrackBar8.TabIndex = 23
        TrackBar8.UnLocked = True
        TrackBar8.Value = 0
        TrackBar6.BackColor = System.Drawing.SystemColors.Control
        TrackBar6.ButtonBorderRadius = 3
        TrackBar6.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar6.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar6.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar6.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar6.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar6.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar6.Center = False
        TrackBar6.Location = New System.Drawing.Point(59, 107)
        TrackBar6.Maximum = 1
        TrackBar6.Name = "TrackBar6"
        TrackBar6.Size = New System.Drawing.Size(174, 32)
        TrackBar6.SmallChangePercent = 1
        TrackBar6.TabIndex = 7
        TrackBar6.UnLocked = True
        TrackBar6.Value = 0
        TrackBar5.BackColor = System.Drawing.SystemColors.Control
        TrackBar5.ButtonBorderRadius = 3
        TrackBar5.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar5.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar5.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar5.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar5.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar5.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar5.Center = False
        TrackBar5.Location = New System.Drawing.Point(59, 40)
        TrackBar5.Maximum = 1
        TrackBar5.Name = "TrackBar5"
        TrackBar5.Size = New System.Drawing.Size(174, 32)
        TrackBar5.SmallChangePercent = 1
        TrackBar5.TabIndex = 3
        TrackBar5.UnLocked = True
        TrackBar5.Value = 0
        AudioMeter7.BackColor = System.Drawing.Color.Black
        AudioMeter7.Location = New System.Drawing.Point(542, 75)
        AudioMeter7.Name = "AudioMeter7"
        AudioMeter7.Size = New System.Drawing.Size(178, 10)
        AudioMeter7.TabIndex = 22
        AudioMeter7.Value = 0
        AudioMeter8.BackColor = System.Drawing.Color.Black
        AudioMeter8.Location = New System.Drawing.Point(542, 142)
        AudioMeter8.Name = "AudioMeter8"
        AudioMeter8.Size = New System.Drawing.Size(178, 10)
        AudioMeter8.TabIndex = 25
        AudioMeter8.Value = 0
        AudioMeter5.BackColor = System.Drawing.Color.Black
        AudioMeter5.Location = New System.Drawing.Point(57, 75)
        AudioMeter5.Name = "AudioMeter5"
        AudioMeter5.Size = New System.Drawing.Size(178, 10)
        AudioMeter5.TabIndex = 5
        AudioMeter5.Value = 0
        AudioMeter6.BackColor = System.Drawing.Color.Black
        AudioMeter6.Location = New System.Drawing.Point(57, 142)
        AudioMeter6.Name = "AudioMeter6"
        AudioMeter6.Size = New System.Drawing.Size(178, 10)
        AudioMeter6.TabIndex = 9
        AudioMeter6.Value = 0
        AudioControl3.Location = New System.Drawing.Point(16, 34)
        AudioControl3.Margin = New System.Windows.Forms.Padding(4)
        AudioControl3.Name = "AudioControl3"
        AudioControl3.Size = New System.Drawing.Size(783, 127)
        AudioControl3.TabIndex = 0
        AudioControl3.Type = 1
        TabPage9.Controls.Add(Label114)
        TabPage9.Controls.Add(Label115)
        TabPage9.Controls.Add(ComboBox18)
        TabPage9.Controls.Add(ComboBox20)
        TabPage9.Controls.Add(Label93)
        TabPage9.Controls.Add(Label107)
        TabPage9.Controls.Add(RadioButton19)
        TabPage9.Controls.Add(RadioButton18)
        TabPage9.Controls.Add(RadioButton17)
        TabPage9.Controls.Add(RadioButton16)
        TabPage9.Controls.Add(Label55)
        TabPage9.Controls.Add(RadioButton15)
        TabPage9.Controls.Add(Label68)
        TabPage9.Controls.Add(CheckBox4)
        TabPage9.Controls.Add(CheckBox3)
        TabPage9.Controls.Add(Label108)
        TabPage9.Controls.Add(TrackBar14)
        TabPage9.Controls.Add(AudioScope4)
        TabPage9.Location = New System.Drawing.Point(4, 25)
        TabPage9.Name = "TabPage9"
        TabPage9.Size = New System.Drawing.Size(808, 671)
        TabPage9.TabIndex = 6
        TabPage9.Text = "Audio Scope"
        Label114.AutoSize = True
        Label114.BackColor = System.Drawing.SystemColors.Control
        Label114.ForeColor = System.Drawing.Color.Red
        Label114.Location = New System.Drawing.Point(547, 58)
        Label114.Name = "Label114"
        Label114.Size = New System.Drawing.Size(133, 14)
        Label114.TabIndex = 3
        Label114.Text = "Check Input Sound Device"
        Label114.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Label115.AutoSize = True
        Label115.BackColor = System.Drawing.SystemColors.Control
        Label115.Location = New System.Drawing.Point(551, 16)
        Label115.Name = "Label115"
        Label115.Size = New System.Drawing.Size(115, 14)
        Label115.TabIndex = 1
        Label115.Text = "Capture Audio Service"
        Label115.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox18.FormattingEnabled = True
        ComboBox18.Location = New System.Drawing.Point(551, 34)
        ComboBox18.Name = "ComboBox18"
        ComboBox18.Size = New System.Drawing.Size(236, 22)
        ComboBox18.TabIndex = 2
        ComboBox20.BackColor = System.Drawing.SystemColors.Window
        ComboBox20.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        ComboBox20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ComboBox20.ForeColor = System.Drawing.SystemColors.WindowText
        ComboBox20.Items.AddRange(New Object() {"LimeGreen", "Aqua", "DeepSkyBlue", "Blue", "Lime", "Green", "Orange", "Violet", "Red", "White", "Yellow", "Silver"})
        ComboBox20.Location = New System.Drawing.Point(598, 287)
        ComboBox20.MaxDropDownItems = 20
        ComboBox20.Name = "ComboBox20"
        ComboBox20.RightToLeft = System.Windows.Forms.RightToLeft.No
        ComboBox20.Size = New System.Drawing.Size(110, 21)
        ComboBox20.TabIndex = 14
        Label93.AutoSize = True
        Label93.BackColor = System.Drawing.SystemColors.Control
        Label93.Location = New System.Drawing.Point(551, 289)
        Label93.Name = "Label93"
        Label93.Size = New System.Drawing.Size(32, 14)
        Label93.TabIndex = 13
        Label93.Text = "Color"
        Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Label107.AutoSize = True
        Label107.BackColor = System.Drawing.SystemColors.Control
        Label107.Location = New System.Drawing.Point(551, 227)
        Label107.Name = "Label107"
        Label107.Size = New System.Drawing.Size(78, 14)
        Label107.TabIndex = 10
        Label107.Text = "Scope Options"
        Label107.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        RadioButton19.AutoSize = True
        RadioButton19.Location = New System.Drawing.Point(551, 187)
        RadioButton19.Name = "RadioButton19"
        RadioButton19.Size = New System.Drawing.Size(153, 18)
        RadioButton19.TabIndex = 9
        RadioButton19.TabStop = True
        RadioButton19.Text = "Spectrum Analyzer - Block"
        RadioButton19.UseVisualStyleBackColor = True
        RadioButton18.AutoSize = True
        RadioButton18.Location = New System.Drawing.Point(551, 167)
        RadioButton18.Name = "RadioButton18"
        RadioButton18.Size = New System.Drawing.Size(139, 18)
        RadioButton18.TabIndex = 8
        RadioButton18.TabStop = True
        RadioButton18.Text = "Spectrum Analyzer - Fill"
        RadioButton18.UseVisualStyleBackColor = True
        RadioButton17.AutoSize = True
        RadioButton17.Location = New System.Drawing.Point(551, 147)
        RadioButton17.Name = "RadioButton17"
        RadioButton17.Size = New System.Drawing.Size(160, 18)
        RadioButton17.TabIndex = 7
        RadioButton17.TabStop = True
        RadioButton17.Text = "Spectrum Analyzer - Outline"
        RadioButton17.UseVisualStyleBackColor = True
        RadioButton16.AutoSize = True
        RadioButton16.Location = New System.Drawing.Point(551, 127)
        RadioButton16.Name = "RadioButton16"
        RadioButton16.Size = New System.Drawing.Size(87, 18)
        RadioButton16.TabIndex = 6
        RadioButton16.TabStop = True
        RadioButton16.Text = "Oscilloscope"
        RadioButton16.UseVisualStyleBackColor = True
        Label55.AutoSize = True
        Label55.BackColor = System.Drawing.SystemColors.Control
        Label55.Location = New System.Drawing.Point(551, 89)
        Label55.Name = "Label55"
        Label55.Size = New System.Drawing.Size(67, 14)
        Label55.TabIndex = 4
        Label55.Text = "Scope Mode"
        Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        RadioButton15.AutoSize = True
        RadioButton15.Location = New System.Drawing.Point(551, 107)
        RadioButton15.Name = "RadioButton15"
        RadioButton15.Size = New System.Drawing.Size(41, 18)
        RadioButton15.TabIndex = 5
        RadioButton15.TabStop = True
        RadioButton15.Text = "Off"
        RadioButton15.UseVisualStyleBackColor = True
        Label68.AutoSize = True
        Label68.BackColor = System.Drawing.SystemColors.Control
        Label68.Location = New System.Drawing.Point(16, 354)
        Label68.Name = "Label68"
        Label68.Size = New System.Drawing.Size(95, 14)
        Label68.TabIndex = 16
        Label68.Text = "Frequency Marker"
        Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        CheckBox4.AutoSize = True
        CheckBox4.Location = New System.Drawing.Point(551, 265)
        CheckBox4.Name = "CheckBox4"
        CheckBox4.Size = New System.Drawing.Size(172, 18)
        CheckBox4.TabIndex = 12
        CheckBox4.Text = "Spectrum Analyzer Red Peaks"
        CheckBox4.UseVisualStyleBackColor = True
        CheckBox3.AutoSize = True
        CheckBox3.BackColor = System.Drawing.SystemColors.Control
        CheckBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        CheckBox3.Location = New System.Drawing.Point(551, 245)
        CheckBox3.Name = "CheckBox3"
        CheckBox3.Size = New System.Drawing.Size(115, 18)
        CheckBox3.TabIndex = 11
        CheckBox3.Text = "Auto Scale Y-Axis"
        CheckBox3.UseVisualStyleBackColor = True
        Label108.AutoSize = True
        Label108.BackColor = System.Drawing.SystemColors.Control
        Label108.ForeColor = System.Drawing.SystemColors.ControlText
        Label108.Location = New System.Drawing.Point(201, 328)
        Label108.Name = "Label108"
        Label108.Size = New System.Drawing.Size(134, 14)
        Label108.TabIndex = 15
        Label108.Text = "Freq Response 0 To 4 kHz"
        Label108.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        TrackBar14.BackColor = System.Drawing.SystemColors.Control
        TrackBar14.ButtonBorderRadius = 3
        TrackBar14.ButtonColor1 = System.Drawing.Color.LightBlue
        TrackBar14.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        TrackBar14.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        TrackBar14.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        TrackBar14.ButtonControlType = MyButtons.ControlType.Standard
        TrackBar14.ButtonStyleType = MyButtons.StyleType.Glass
        TrackBar14.Center = False
    End Sub

End Class
