Partial Class FrmMain
    Inherits BaseForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle19 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.TabControl1 = New DMTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New DMGroupBox()
        Me.CheckBox102 = New DMCheckBox()
        Me.Button28 = New DMButton()
        Me.Label70 = New DMLabel()
        Me.Label75 = New DMLabel()
        Me.Label113 = New DMLabel()
        Me.AudioScope1 = New AudioScope()
        Me.TrackBar1 = New MyTrackBarAudioHortizontal()
        Me.TrackBar2 = New MyTrackBarAudioHortizontal()
        Me.Label85 = New DMLabel()
        Me.Label84 = New DMLabel()
        Me.Button12 = New DMButton()
        Me.AudioMeter1 = New AudioMeterHort()
        Me.AudioMeter2 = New AudioMeterHort()
        Me.ComboBox3 = New DMComboBox()
        Me.Label11 = New DMLabel()
        Me.Label12 = New DMLabel()
        Me.Label10 = New DMLabel()
        Me.ComboBox4 = New DMComboBox()
        Me.Label13 = New DMLabel()
        Me.ComboBox5 = New DMComboBox()
        Me.Label14 = New DMLabel()
        Me.Label15 = New DMLabel()
        Me.ComboBox6 = New DMComboBox()
        Me.AudioControl1 = New AudioControl()
        Me.GroupBox4 = New DMGroupBox()
        Me.Button4 = New DMButton()
        Me.DataGridView5 = New MyDataGridView()
        Me.GroupBox3 = New DMGroupBox()
        Me.Button10 = New DMButton()
        Me.Label65 = New DMLabel()
        Me.Label64 = New DMLabel()
        Me.Label62 = New DMLabel()
        Me.Label63 = New DMLabel()
        Me.Label60 = New DMLabel()
        Me.Label61 = New DMLabel()
        Me.Label22 = New DMLabel()
        Me.Label17 = New DMLabel()
        Me.Label18 = New DMLabel()
        Me.Label21 = New DMLabel()
        Me.Label19 = New DMLabel()
        Me.Button3 = New DMButton()
        Me.Label20 = New DMLabel()
        Me.GroupBox1 = New DMGroupBox()
        Me.TextBox23 = New DMTextBox()
        Me.Label128 = New DMLabel()
        Me.Light3 = New Light()
        Me.Label126 = New DMLabel()
        Me.Label58 = New DMLabel()
        Me.Label95 = New DMLabel()
        Me.Button16 = New DMButton()
        Me.Button1 = New DMButton()
        Me.TextBox2 = New DMTextBox()
        Me.ComboBox2 = New DMComboBox()
        Me.Label8 = New DMLabel()
        Me.TextBox6 = New DMTextBox()
        Me.TextBox3 = New DMTextBox()
        Me.Label7 = New DMLabel()
        Me.Label2 = New DMLabel()
        Me.Label3 = New DMLabel()
        Me.Label5 = New DMLabel()
        Me.Label9 = New DMLabel()
        Me.TextBox4 = New DMTextBox()
        Me.TextBox7 = New DMTextBox()
        Me.TextBox1 = New DMTextBox()
        Me.TextBox5 = New DMTextBox()
        Me.Label6 = New DMLabel()
        Me.Button2 = New DMButton()
        Me.ComboBox1 = New DMComboBox()
        Me.Label1 = New DMLabel()
        Me.Label4 = New DMLabel()
        Me.CheckBox1 = New DMCheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabControl3 = New DMTabControl()
        Me.TabPage11 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New DMGroupBox()
        Me.CheckBox12 = New DMCheckBox()
        Me.Button29 = New DMButton()
        Me.Label31 = New DMLabel()
        Me.Label32 = New DMLabel()
        Me.Label59 = New DMLabel()
        Me.Label76 = New DMLabel()
        Me.AudioScope2 = New AudioScope()
        Me.Label25 = New DMLabel()
        Me.TrackBar3 = New MyTrackBarAudioHortizontal()
        Me.TrackBar4 = New MyTrackBarAudioHortizontal()
        Me.Label87 = New DMLabel()
        Me.Label86 = New DMLabel()
        Me.Button13 = New DMButton()
        Me.AudioMeter3 = New AudioMeterHort()
        Me.AudioMeter4 = New AudioMeterHort()
        Me.ComboBox7 = New DMComboBox()
        Me.Label33 = New DMLabel()
        Me.ComboBox8 = New DMComboBox()
        Me.Label34 = New DMLabel()
        Me.ComboBox9 = New DMComboBox()
        Me.Label35 = New DMLabel()
        Me.Label36 = New DMLabel()
        Me.ComboBox10 = New DMComboBox()
        Me.AudioControl2 = New AudioControl()
        Me.TabControl2 = New DMTabControl()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.DataGridView10 = New MyDataGridView()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Button8 = New DMButton()
        Me.DataGridView7 = New MyDataGridView()
        Me.GroupBox7 = New DMGroupBox()
        Me.MyTextBox3DBorder7 = New MyTextBox3DBorder()
        Me.Label175 = New DMLabel()
        Me.MyTextBox3DBorder3 = New MyTextBox3DBorder()
        Me.MyTextBox3DBorder2 = New MyTextBox3DBorder()
        Me.Label78 = New DMLabel()
        Me.Label91 = New DMLabel()
        Me.Label79 = New DMLabel()
        Me.Label90 = New DMLabel()
        Me.Label80 = New DMLabel()
        Me.Label81 = New DMLabel()
        Me.Button14 = New DMButton()
        Me.Label82 = New DMLabel()
        Me.Label83 = New DMLabel()
        Me.Label38 = New DMLabel()
        Me.Label39 = New DMLabel()
        Me.Label40 = New DMLabel()
        Me.Button7 = New DMButton()
        Me.Label41 = New DMLabel()
        Me.GroupBox5 = New DMGroupBox()
        Me.TextBox25 = New DMTextBox()
        Me.Label125 = New DMLabel()
        Me.Button46 = New DMButton()
        Me.CheckBox21 = New DMCheckBox()
        Me.Label94 = New DMLabel()
        Me.TextBox20 = New DMTextBox()
        Me.Label42 = New DMLabel()
        Me.Label112 = New DMLabel()
        Me.Label116 = New DMLabel()
        Me.TextBox21 = New DMTextBox()
        Me.Label117 = New DMLabel()
        Me.Button5 = New DMButton()
        Me.Label16 = New DMLabel()
        Me.TextBox14 = New DMTextBox()
        Me.Label29 = New DMLabel()
        Me.Label129 = New DMLabel()
        Me.Label127 = New DMLabel()
        Me.TextBox22 = New DMTextBox()
        Me.Button17 = New DMButton()
        Me.Light4 = New Light()
        Me.Label134 = New DMLabel()
        Me.Label111 = New DMLabel()
        Me.TextBox13 = New DMTextBox()
        Me.Label28 = New DMLabel()
        Me.Button6 = New DMButton()
        Me.TextBox12 = New DMTextBox()
        Me.Label27 = New DMLabel()
        Me.TextBox9 = New DMTextBox()
        Me.Label176 = New DMLabel()
        Me.Label23 = New DMLabel()
        Me.TextBox11 = New DMTextBox()
        Me.TextBox10 = New DMTextBox()
        Me.Label26 = New DMLabel()
        Me.TextBox8 = New DMTextBox()
        Me.TabPage12 = New System.Windows.Forms.TabPage()
        Me.Label149 = New DMLabel()
        Me.Label155 = New DMLabel()
        Me.Label164 = New DMLabel()
        Me.Label167 = New DMLabel()
        Me.Label168 = New DMLabel()
        Me.Button67 = New DMButton()
        Me.Label160 = New DMLabel()
        Me.Label151 = New DMLabel()
        Me.Label159 = New DMLabel()
        Me.Label152 = New DMLabel()
        Me.Label158 = New DMLabel()
        Me.Label153 = New DMLabel()
        Me.Label157 = New DMLabel()
        Me.Label154 = New DMLabel()
        Me.Label162 = New DMLabel()
        Me.GroupBox11 = New DMGroupBox()
        Me.RadioButton25 = New DMRadioButton()
        Me.RadioButton23 = New DMRadioButton()
        Me.RadioButton24 = New DMRadioButton()
        Me.GroupBox12 = New DMGroupBox()
        Me.CheckBox15 = New DMCheckBox()
        Me.RadioButton21 = New DMRadioButton()
        Me.RadioButton22 = New DMRadioButton()
        Me.Panel1 = New DMPanel()
        Me.DmCheckBox1 = New DMCheckBox()
        Me.MyTextBox3DBorder1 = New MyTextBox3DBorder()
        Me.Label135 = New DMLabel()
        Me.Label148 = New DMLabel()
        Me.Label163 = New DMLabel()
        Me.TextBox27 = New DMTextBox()
        Me.LinkLabel5 = New DMLinkLabel()
        Me.Button65 = New DMButton()
        Me.Label150 = New DMLabel()
        Me.Panel4 = New DMPanel()
        Me.Label171 = New DMLabel()
        Me.Label172 = New DMLabel()
        Me.TextBox50 = New DMTextBox()
        Me.Label170 = New DMLabel()
        Me.Label169 = New DMLabel()
        Me.Button69 = New DMButton()
        Me.MyTextBox3DBorder6 = New MyTextBox3DBorder()
        Me.Panel2 = New DMPanel()
        Me.TextBox123 = New DMTextBox()
        Me.Label173 = New DMLabel()
        Me.Label136 = New DMLabel()
        Me.Button68 = New DMButton()
        Me.MyTextBox3DBorder5 = New MyTextBox3DBorder()
        Me.Button70 = New DMButton()
        Me.MyTextBox3DBorder4 = New MyTextBox3DBorder()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label124 = New DMLabel()
        Me.Label120 = New DMLabel()
        Me.ComboBox16 = New DMComboBox()
        Me.Label118 = New DMLabel()
        Me.Label24 = New DMLabel()
        Me.Label53 = New DMLabel()
        Me.TextBox24 = New DMTextBox()
        Me.Button26 = New DMButton()
        Me.Button25 = New DMButton()
        Me.Label49 = New DMLabel()
        Me.Label132 = New DMLabel()
        Me.Button20 = New DMButton()
        Me.Label46 = New DMLabel()
        Me.Label109 = New DMLabel()
        Me.Label54 = New DMLabel()
        Me.Label56 = New DMLabel()
        Me.Label47 = New DMLabel()
        Me.Label45 = New DMLabel()
        Me.Label44 = New DMLabel()
        Me.ComboBox13 = New DMComboBox()
        Me.ComboBox12 = New DMComboBox()
        Me.ComboBox11 = New DMComboBox()
        Me.Label43 = New DMLabel()
        Me.DataGridView3 = New MyDataGridView()
        Me.Button9 = New DMButton()
        Me.RadioButton4 = New DMRadioButton()
        Me.RadioButton3 = New DMRadioButton()
        Me.RadioButton2 = New DMRadioButton()
        Me.RadioButton1 = New DMRadioButton()
        Me.Label48 = New DMLabel()
        Me.CheckBox7 = New DMCheckBox()
        Me.TextBox16 = New DMTextBox()
        Me.TextBox15 = New DMTextBox()
        Me.Light1 = New Light()
        Me.Light2 = New Light()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New DMGroupBox()
        Me.RadioButton6 = New DMRadioButton()
        Me.RadioButton5 = New DMRadioButton()
        Me.RadioButton7 = New DMRadioButton()
        Me.RadioButton9 = New DMRadioButton()
        Me.RadioButton8 = New DMRadioButton()
        Me.GroupBox9 = New DMGroupBox()
        Me.RadioButton11 = New DMRadioButton()
        Me.RadioButton10 = New DMRadioButton()
        Me.RadioButton12 = New DMRadioButton()
        Me.RadioButton14 = New DMRadioButton()
        Me.RadioButton13 = New DMRadioButton()
        Me.Label525 = New DMLabel()
        Me.Label526 = New DMLabel()
        Me.Button19 = New DMButton()
        Me.GroupBox10 = New DMGroupBox()
        Me.Label122 = New DMLabel()
        Me.Label123 = New DMLabel()
        Me.TrackBar13 = New MyTrackBarAudioHortizontal()
        Me.TrackBar9 = New MyTrackBarAudioHortizontal()
        Me.Label100 = New DMLabel()
        Me.CheckBox17 = New DMCheckBox()
        Me.Label99 = New DMLabel()
        Me.CheckBox18 = New DMCheckBox()
        Me.Label97 = New DMLabel()
        Me.Label96 = New DMLabel()
        Me.Label98 = New DMLabel()
        Me.TrackBar10 = New MyTrackBarAudioHortizontal()
        Me.ComboBox14 = New DMComboBox()
        Me.Label37 = New DMLabel()
        Me.Label102 = New DMLabel()
        Me.Label131 = New DMLabel()
        Me.Label133 = New DMLabel()
        Me.Label138 = New DMLabel()
        Me.Label88 = New DMLabel()
        Me.Label89 = New DMLabel()
        Me.Label92 = New DMLabel()
        Me.Label101 = New DMLabel()
        Me.Button21 = New DMButton()
        Me.Label110 = New DMLabel()
        Me.Button15 = New DMButton()
        Me.Label105 = New DMLabel()
        Me.Button18 = New DMButton()
        Me.CheckBox19 = New DMCheckBox()
        Me.Label103 = New DMLabel()
        Me.Label104 = New DMLabel()
        Me.CheckBox16 = New DMCheckBox()
        Me.Label501 = New DMLabel()
        Me.ComboBox17 = New DMComboBox()
        Me.TrackBar509 = New MyTrackBarAudioHortizontal()
        Me.AudioScope3 = New AudioScope()
        Me.TrackBar7 = New MyTrackBarAudioHortizontal()
        Me.TrackBar8 = New MyTrackBarAudioHortizontal()
        Me.TrackBar6 = New MyTrackBarAudioHortizontal()
        Me.TrackBar5 = New MyTrackBarAudioHortizontal()
        Me.AudioMeter7 = New AudioMeterHort()
        Me.AudioMeter8 = New AudioMeterHort()
        Me.AudioMeter5 = New AudioMeterHort()
        Me.AudioMeter6 = New AudioMeterHort()
        Me.AudioControl3 = New AudioControl()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.Label114 = New DMLabel()
        Me.Label115 = New DMLabel()
        Me.ComboBox18 = New DMComboBox()
        Me.ComboBox20 = New MyColorComboBox()
        Me.Label93 = New DMLabel()
        Me.Label107 = New DMLabel()
        Me.RadioButton19 = New DMRadioButton()
        Me.RadioButton18 = New DMRadioButton()
        Me.RadioButton17 = New DMRadioButton()
        Me.RadioButton16 = New DMRadioButton()
        Me.Label55 = New DMLabel()
        Me.RadioButton15 = New DMRadioButton()
        Me.Label68 = New DMLabel()
        Me.CheckBox4 = New DMCheckBox()
        Me.CheckBox3 = New DMCheckBox()
        Me.Label108 = New DMLabel()
        Me.TrackBar14 = New MyTrackBarAudioHortizontal()
        Me.AudioScope4 = New AudioScope()
        Me.TabPage10 = New System.Windows.Forms.TabPage()
        Me.Test_ComboBox1 = New DMComboBox()
        Me.Test_Button21 = New DMButton()
        Me.Test_Label1 = New DMLabel()
        Me.Button51 = New DMButton()
        Me.Button52 = New DMButton()
        Me.Test_CheckBox2 = New DMCheckBox()
        Me.Test_TextBox3 = New DMTextBox()
        Me.Label106 = New DMLabel()
        Me.Test_TextBox20 = New DMTextBox()
        Me.Test_Label27 = New DMLabel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.DmTabControl1 = New DMTabControl()
        Me.TabPage13 = New System.Windows.Forms.TabPage()
        Me.CheckBox20 = New DMCheckBox()
        Me.DmLabel1 = New DMLabel()
        Me.Button22 = New DMButton()
        Me.ComboBox45 = New DMComboBox()
        Me.CheckBox14 = New DMCheckBox()
        Me.CheckBox5 = New DMCheckBox()
        Me.CheckBox35 = New DMCheckBox()
        Me.CheckBox13 = New DMCheckBox()
        Me.TabPage14 = New System.Windows.Forms.TabPage()
        Me.CheckBox9 = New DMCheckBox()
        Me.Label50 = New DMLabel()
        Me.Label121 = New DMLabel()
        Me.Label139 = New DMLabel()
        Me.CheckBox10 = New DMCheckBox()
        Me.ComboBox25 = New DMComboBox()
        Me.CheckBox8 = New DMCheckBox()
        Me.ComboBox15 = New DMComboBox()
        Me.CheckBox11 = New DMCheckBox()
        Me.Label119 = New DMLabel()
        Me.TextBox17 = New DMTextBox()
        Me.CheckBox36 = New DMCheckBox()
        Me.Label66 = New DMLabel()
        Me.CheckBox32 = New DMCheckBox()
        Me.CheckBox2 = New DMCheckBox()
        Me.CheckBox6 = New DMCheckBox()
        Me.Button27 = New DMButton()
        Me.CheckBox24 = New DMCheckBox()
        Me.ComboBox22 = New MyColorComboBox()
        Me.Label146 = New DMLabel()
        Me.Label52 = New DMLabel()
        Me.ComboBox21 = New MyColorComboBox()
        Me.CheckBox26 = New DMCheckBox()
        Me.Label51 = New DMLabel()
        Me.Button23 = New DMButton()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Label30 = New DMLabel()
        Me.LinkLabel4 = New DMLinkLabel()
        Me.RichTextBox1 = New DMRichTextBox()
        Me.Label77 = New DMLabel()
        Me.Label72 = New DMLabel()
        Me.LinkLabel1 = New DMLinkLabel()
        Me.Label73 = New DMLabel()
        Me.Label74 = New DMLabel()
        Me.LinkLabel2 = New DMLinkLabel()
        Me.Label71 = New DMLabel()
        Me.Label69 = New DMLabel()
        Me.Label67 = New DMLabel()
        Me.PictureBox1 = New DMPictureBox()
        Me.StatusStrip1 = New DMStatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.FileSystemWatcher1 = New System.IO.FileSystemWatcher()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.DataGridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage11.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.DataGridView10, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        CType(Me.DataGridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage12.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.TabPage10.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.DmTabControl1.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.FileSystemWatcher1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage10)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(816, 700)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(808, 671)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Source Client"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox102)
        Me.GroupBox2.Controls.Add(Me.Button28)
        Me.GroupBox2.Controls.Add(Me.Label70)
        Me.GroupBox2.Controls.Add(Me.Label75)
        Me.GroupBox2.Controls.Add(Me.Label113)
        Me.GroupBox2.Controls.Add(Me.AudioScope1)
        Me.GroupBox2.Controls.Add(Me.TrackBar1)
        Me.GroupBox2.Controls.Add(Me.TrackBar2)
        Me.GroupBox2.Controls.Add(Me.Label85)
        Me.GroupBox2.Controls.Add(Me.Label84)
        Me.GroupBox2.Controls.Add(Me.Button12)
        Me.GroupBox2.Controls.Add(Me.AudioMeter1)
        Me.GroupBox2.Controls.Add(Me.AudioMeter2)
        Me.GroupBox2.Controls.Add(Me.ComboBox3)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.ComboBox4)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.ComboBox5)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.ComboBox6)
        Me.GroupBox2.Controls.Add(Me.AudioControl1)
        Me.GroupBox2.Location = New System.Drawing.Point(414, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(386, 344)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Audio Control"
        '
        'CheckBox102
        '
        Me.CheckBox102.AutoSize = True
        Me.CheckBox102.Location = New System.Drawing.Point(191, 147)
        Me.CheckBox102.Name = "CheckBox102"
        Me.CheckBox102.Size = New System.Drawing.Size(96, 32)
        Me.CheckBox102.TabIndex = 52
        Me.CheckBox102.Text = "Ethernet Audio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gain 15 dB"
        Me.CheckBox102.UseVisualStyleBackColor = True
        '
        'Button28
        '
        Me.Button28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button28.Location = New System.Drawing.Point(204, 35)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(81, 23)
        Me.Button28.TabIndex = 50
        Me.Button28.Text = "URL Setup"
        Me.Button28.UseVisualStyleBackColor = True
        Me.Button28.Visible = False
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.SystemColors.Control
        Me.Label70.Location = New System.Drawing.Point(236, 315)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(39, 14)
        Me.Label70.TabIndex = 40
        Me.Label70.Text = "-90 dB"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.BackColor = System.Drawing.SystemColors.Control
        Me.Label75.Location = New System.Drawing.Point(236, 248)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(39, 14)
        Me.Label75.TabIndex = 39
        Me.Label75.Text = "-90 dB"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.BackColor = System.Drawing.SystemColors.Control
        Me.Label113.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label113.Location = New System.Drawing.Point(8, 183)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(182, 14)
        Me.Label113.TabIndex = 21
        Me.Label113.Text = "Double Click To Change Scope Mode"
        Me.Label113.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AudioScope1
        '
        Me.AudioScope1.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.AudioScope1.BackColor = System.Drawing.Color.Black
        Me.AudioScope1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AudioScope1.BrushBlend = False
        Me.AudioScope1.CausesValidation = False
        Me.AudioScope1.FrequencyMarker = 0
        Me.AudioScope1.LargeSize = False
        Me.AudioScope1.LineColor = System.Drawing.Color.LimeGreen
        Me.AudioScope1.Location = New System.Drawing.Point(15, 116)
        Me.AudioScope1.Name = "AudioScope1"
        Me.AudioScope1.ScaleAmplitude = False
        Me.AudioScope1.Size = New System.Drawing.Size(164, 64)
        Me.AudioScope1.TabIndex = 20
        '
        'TrackBar1
        '
        Me.TrackBar1.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar1.ButtonBorderRadius = 3
        Me.TrackBar1.ButtonColor1 = System.Drawing.Color.LightBlue
        Me.TrackBar1.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        Me.TrackBar1.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        Me.TrackBar1.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        Me.TrackBar1.ButtonControlType = MyButtons.ControlType.Standard
        Me.TrackBar1.ButtonStyleType = MyButtons.StyleType.Glass
        Me.TrackBar1.Center = False
        Me.TrackBar1.Location = New System.Drawing.Point(51, 216)
        Me.TrackBar1.Maximum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(174, 32)
        Me.TrackBar1.SmallChangePercent = 1
        Me.TrackBar1.TabIndex = 1
        Me.TrackBar1.UnLocked = True
        Me.TrackBar1.Value = 0
        '
        'TrackBar2
        '
        Me.TrackBar2.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar2.ButtonBorderRadius = 3
        Me.TrackBar2.ButtonColor1 = System.Drawing.Color.LightBlue
        Me.TrackBar2.ButtonColor2 = System.Drawing.Color.CornflowerBlue
        Me.TrackBar2.ButtonColorBorder = System.Drawing.Color.CornflowerBlue
        Me.TrackBar2.ButtonColorIcon = System.Drawing.Color.WhiteSmoke
        Me.TrackBar2.ButtonControlType = MyButtons.ControlType.Standard
        Me.TrackBar2.ButtonStyleType = MyButtons.StyleType.Glass
        Me.TrackBar2.Center = False
        Me.TrackBar2.Location = New System.Drawing.Point(51, 283)
        Me.TrackBar2.Maximum = 1
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(174, 32)
        Me.TrackBar2.SmallChangePercent = 1
        Me.TrackBar2.TabIndex = 4
        Me.TrackBar2.UnLocked = True
        Me.TrackBar2.Value = 0
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.SystemColors.Control
        Me.Label85.Location = New System.Drawing.Point(17, 275)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(31, 14)
        Me.Label85.TabIndex = 19
        Me.Label85.Text = "Right"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.SystemColors.Control
        Me.Label84.Location = New System.Drawing.Point(17, 208)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(26, 14)
        Me.Label84.TabIndex = 18
        Me.Label84.Text = "Left"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button12
        '
        Me.Button12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button12.Location = New System.Drawing.Point(191, 117)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(102, 23)
        Me.Button12.TabIndex = 17
        Me.Button12.Text = "Windows Mixer"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'AudioMeter1
        '
        Me.AudioMeter1.BackColor = System.Drawing.Color.Black
        Me.AudioMeter1.Location = New System.Drawing.Point(49, 251)
        Me.AudioMeter1.Name = "AudioMeter1"
        Me.AudioMeter1.Size = New System.Drawing.Size(178, 10)
        Me.AudioMeter1.TabIndex = 3
        Me.AudioMeter1.Value = 0
        '
        'AudioMeter2
        '
        Me.AudioMeter2.BackColor = System.Drawing.Color.Black
        Me.AudioMeter2.Location = New System.Drawing.Point(49, 318)
        Me.AudioMeter2.Name = "AudioMeter2"
        Me.AudioMeter2.Size = New System.Drawing.Size(178, 10)
        Me.AudioMeter2.TabIndex = 6
        Me.AudioMeter2.Value = 0
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(15, 35)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(180, 22)
        Me.ComboBox3.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Location = New System.Drawing.Point(228, 272)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 14)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "0 dB"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Location = New System.Drawing.Point(15, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 14)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Input Sound Device"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Location = New System.Drawing.Point(228, 205)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 14)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "0 dB"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"Mono", "Stereo"})
        Me.ComboBox4.Location = New System.Drawing.Point(15, 83)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(102, 22)
        Me.ComboBox4.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Location = New System.Drawing.Point(15, 65)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 14)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "Mode"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"8000", "11025", "16000", "22050", "44100"})
        Me.ComboBox5.Location = New System.Drawing.Point(138, 83)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(106, 22)
        Me.ComboBox5.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Location = New System.Drawing.Point(138, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 14)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Sample Rate"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Location = New System.Drawing.Point(265, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 14)
        Me.Label15.TabIndex = 13
        Me.Label15.Text = "MP3 Bitrate"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(265, 83)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(102, 22)
        Me.ComboBox6.TabIndex = 14
        '
        'AudioControl1
        '
        Me.AudioControl1.Location = New System.Drawing.Point(12, 220)
        Me.AudioControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.AudioControl1.Name = "AudioControl1"
        Me.AudioControl1.Size = New System.Drawing.Size(346, 108)
        Me.AudioControl1.TabIndex = 0
        Me.AudioControl1.Type = CType(0, Utility.Enums.SndDir)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button4)
        Me.GroupBox4.Controls.Add(Me.DataGridView5)
        Me.GroupBox4.Location = New System.Drawing.Point(9, 434)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(790, 236)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Status Log"
        '
        'Button4
        '
        Me.Button4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button4.Location = New System.Drawing.Point(635, 16)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(103, 20)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "Clear Status Log"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'DataGridView5
        '
        Me.DataGridView5.AllowUserToAddRows = False
        Me.DataGridView5.AllowUserToDeleteRows = False
        Me.DataGridView5.AllowUserToResizeColumns = False
        Me.DataGridView5.AllowUserToResizeRows = False
        Me.DataGridView5.BackgroundColor = System.Drawing.SystemColors.ControlLight
        Me.DataGridView5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView5.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Arial", 8.25!)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView5.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridView5.ColumnHeadersHeight = 19
        Me.DataGridView5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DataGridView5.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DataGridView5.DisableSelectionChange = False
        Me.DataGridView5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView5.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView5.EnableHeadersVisualStyles = False
        Me.DataGridView5.EnablePaint = True
        Me.DataGridView5.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView5.MultiSelect = False
        Me.DataGridView5.Name = "DataGridView5"
        Me.DataGridView5.ReadOnly = True
        Me.DataGridView5.RowHeadersVisible = False
        Me.DataGridView5.RowHeadersWidth = 51
        Me.DataGridView5.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView5.RowTemplate.Height = 18
        Me.DataGridView5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DataGridView5.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView5.ShowRowErrors = False
        Me.DataGridView5.Size = New System.Drawing.Size(784, 217)
        Me.DataGridView5.StandardTab = True
        Me.DataGridView5.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button10)
        Me.GroupBox3.Controls.Add(Me.Label65)
        Me.GroupBox3.Controls.Add(Me.Label64)
        Me.GroupBox3.Controls.Add(Me.Label62)
        Me.GroupBox3.Controls.Add(Me.Label63)
        Me.GroupBox3.Controls.Add(Me.Label60)
        Me.GroupBox3.Controls.Add(Me.Label61)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 360)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(791, 68)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Statistics"
        '
        'Button10
        '
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(603, 39)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(155, 23)
        Me.Button10.TabIndex = 14
        Me.Button10.Text = "Broadcastify My Feed"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Label65
        '
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label65.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label65.Location = New System.Drawing.Point(314, 20)
        Me.Label65.Name = "Label65"
        Me.Label65.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label65.Size = New System.Drawing.Size(78, 16)
        Me.Label65.TabIndex = 10
        Me.Label65.Text = "00:00:00"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label64.Location = New System.Drawing.Point(256, 21)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(45, 14)
        Me.Label64.TabIndex = 9
        Me.Label64.Text = "Up Time"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.SystemColors.Control
        Me.Label62.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label62.Location = New System.Drawing.Point(411, 42)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(52, 14)
        Me.Label62.TabIndex = 7
        Me.Label62.Text = "Bytes RX"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.SystemColors.Control
        Me.Label63.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label63.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label63.Location = New System.Drawing.Point(477, 41)
        Me.Label63.Name = "Label63"
        Me.Label63.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label63.Size = New System.Drawing.Size(105, 16)
        Me.Label63.TabIndex = 8
        Me.Label63.Text = "0"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.SystemColors.Control
        Me.Label60.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label60.Location = New System.Drawing.Point(411, 21)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(51, 14)
        Me.Label60.TabIndex = 5
        Me.Label60.Text = "Bytes TX"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.SystemColors.Control
        Me.Label61.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label61.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label61.Location = New System.Drawing.Point(477, 20)
        Me.Label61.Name = "Label61"
        Me.Label61.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label61.Size = New System.Drawing.Size(105, 16)
        Me.Label61.TabIndex = 6
        Me.Label61.Text = "0"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(722, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label22.Size = New System.Drawing.Size(57, 16)
        Me.Label22.TabIndex = 12
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(10, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(91, 14)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Current Listeners"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(106, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label18.Size = New System.Drawing.Size(45, 16)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "0"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(603, 21)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(108, 14)
        Me.Label21.TabIndex = 11
        Me.Label21.Text = "Broadcastify Feed ID"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(10, 42)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 14)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Peak Listeners"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button3
        '
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(256, 39)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(134, 23)
        Me.Button3.TabIndex = 4
        Me.Button3.Text = "Reset Peak Listeners"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(106, 41)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.Label20.Size = New System.Drawing.Size(138, 16)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "0"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox23)
        Me.GroupBox1.Controls.Add(Me.Label128)
        Me.GroupBox1.Controls.Add(Me.Light3)
        Me.GroupBox1.Controls.Add(Me.Label126)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.Label95)
        Me.GroupBox1.Controls.Add(Me.Button16)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.ComboBox2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.TextBox6)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.TextBox5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(392, 344)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Source Client Configuration"
        '
        'TextBox23
        '
        Me.TextBox23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox23.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox23.Location = New System.Drawing.Point(10, 222)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(170, 20)
        Me.TextBox23.TabIndex = 10
        '
        'Label128
        '
        Me.Label128.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label128.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label128.Location = New System.Drawing.Point(199, 306)
        Me.Label128.Name = "Label128"
        Me.Label128.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label128.Size = New System.Drawing.Size(184, 16)
        Me.Label128.TabIndex = 26
        Me.Label128.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Light3
        '
        Me.Light3.Location = New System.Drawing.Point(164, 308)
        Me.Light3.Margin = New System.Windows.Forms.Padding(4)
        Me.Light3.Name = "Light3"
        Me.Light3.OffLight = System.Drawing.Color.DarkRed
        Me.Light3.OnLight = System.Drawing.Color.Red
        Me.Light3.Round = False
        Me.Light3.Size = New System.Drawing.Size(25, 14)
        Me.Light3.TabIndex = 25
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.BackColor = System.Drawing.SystemColors.Control
        Me.Label126.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label126.Location = New System.Drawing.Point(109, 305)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(50, 14)
        Me.Label126.TabIndex = 24
        Me.Label126.Text = "Lock Out"
        Me.Label126.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label58
        '
        Me.Label58.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label58.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label58.Location = New System.Drawing.Point(92, 181)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(40, 16)
        Me.Label58.TabIndex = 8
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label95.Location = New System.Drawing.Point(90, 159)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(82, 14)
        Me.Label95.TabIndex = 7
        Me.Label95.Text = "Secondary Port"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button16
        '
        Me.Button16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button16.Location = New System.Drawing.Point(6, 301)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(96, 23)
        Me.Button16.TabIndex = 23
        Me.Button16.Text = "Broadcast L/O"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(10, 81)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Broadcastify Auto Configure"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(10, 177)
        Me.TextBox2.MaxLength = 28
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(60, 20)
        Me.TextBox2.TabIndex = 6
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.ItemHeight = 14
        Me.ComboBox2.Items.AddRange(New Object() {"Scanner", "Ham Radio", "60s", "70s", "80s", "90s", "00s", "Alternative", "Ambient", "Blues", "Celtic", "Christian", "Classical", "College", "Comedy", "Country", "Dance", "Disco", "Eclectic", "Euro", "Folk", "Funk", "Game", "Gospel", "Goth", "Hip-Hop", "House", "Indie", "Industrial", "Jazz", "Jungle", "Latin", "Metal", "News", "Oldies", "Pop", "Punk", "R&B", "Rap", "Reggae", "Rock", "Ska", "Soul", "Soundtrack", "Sports", "Talk", "Techno", "Top40", "Trance", "Various", "Weather", "World"})
        Me.ComboBox2.Location = New System.Drawing.Point(199, 131)
        Me.ComboBox2.MaxDropDownItems = 10
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(170, 22)
        Me.ComboBox2.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(199, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 14)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Genre"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(199, 87)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(170, 20)
        Me.TextBox6.TabIndex = 16
        '
        'TextBox3
        '
        Me.TextBox3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.TextBox3.Location = New System.Drawing.Point(10, 222)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(170, 20)
        Me.TextBox3.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(199, 69)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(148, 14)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Stream Description (Optional)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(10, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Server IP Address or Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(10, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Server Port"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(10, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 14)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Password"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(199, 159)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 14)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Website URL"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(10, 266)
        Me.TextBox4.MaxLength = 28
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Size = New System.Drawing.Size(170, 20)
        Me.TextBox4.TabIndex = 12
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(199, 177)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(170, 20)
        Me.TextBox7.TabIndex = 20
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(10, 130)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(170, 20)
        Me.TextBox1.TabIndex = 4
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(199, 43)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(170, 20)
        Me.TextBox5.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(199, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(121, 14)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Stream Name (Optional)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.Color.DarkRed
        Me.Button2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button2.Location = New System.Drawing.Point(199, 220)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(96, 23)
        Me.Button2.TabIndex = 21
        Me.Button2.Text = "Connect"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.ItemHeight = 14
        Me.ComboBox1.Items.AddRange(New Object() {"Broadcastify", "Icecast2", "SHOUTcast"})
        Me.ComboBox1.Location = New System.Drawing.Point(10, 43)
        Me.ComboBox1.MaxDropDownItems = 10
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(170, 22)
        Me.ComboBox1.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server Type"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(10, 204)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(36, 14)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Mount"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox1.Location = New System.Drawing.Point(199, 245)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(152, 18)
        Me.CheckBox1.TabIndex = 22
        Me.CheckBox1.Text = "Auto Reconnect (10 Sec.)"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TabControl3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(808, 671)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = " Web Server"
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage11)
        Me.TabControl3.Controls.Add(Me.TabPage12)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Location = New System.Drawing.Point(0, 0)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(808, 671)
        Me.TabControl3.TabIndex = 4
        '
        'TabPage11
        '
        Me.TabPage11.Controls.Add(Me.GroupBox6)
        Me.TabPage11.Controls.Add(Me.TabControl2)
        Me.TabPage11.Controls.Add(Me.GroupBox7)
        Me.TabPage11.Controls.Add(Me.GroupBox5)
        Me.TabPage11.Location = New System.Drawing.Point(4, 25)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage11.Size = New System.Drawing.Size(800, 642)
        Me.TabPage11.TabIndex = 0
        Me.TabPage11.Text = "Main Setup"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckBox12)
        Me.GroupBox6.Controls.Add(Me.Button29)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.Label76)
        Me.GroupBox6.Controls.Add(Me.AudioScope2)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.TrackBar3)
        Me.GroupBox6.Controls.Add(Me.TrackBar4)
        Me.GroupBox6.Controls.Add(Me.Label87)
        Me.GroupBox6.Controls.Add(Me.Label86)
        Me.GroupBox6.Controls.Add(Me.Button13)
        Me.GroupBox6.Controls.Add(Me.AudioMeter3)
        Me.GroupBox6.Controls.Add(Me.AudioMeter4)
        Me.GroupBox6.Controls.Add(Me.ComboBox7)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.ComboBox8)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.ComboBox9)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.ComboBox10)
        Me.GroupBox6.Controls.Add(Me.AudioControl2)
        Me.GroupBox6.Location = New System.Drawing.Point(414, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(375, 344)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Audio Control"
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(191, 147)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(96, 32)
        Me.CheckBox12.TabIndex = 12
        Me.CheckBox12.Text = "Ethernet Audio" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Gain 15 dB"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'Button29
        '
        Me.Button29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button29.Location = New System.Drawing.Point(204, 35)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(81, 23)
        Me.Button29.TabIndex = 15
        Me.Button29.Text = "URL Setup"
        Me.Button29.UseVisualStyleBackColor = True
        Me.Button29.Visible = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Location = New System.Drawing.Point(236, 315)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(39, 14)
        Me.Label31.TabIndex = 10
        Me.Label31.Text = "-90 dB"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Location = New System.Drawing.Point(236, 248)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(39, 14)
        Me.Label32.TabIndex = 5
        Me.Label32.Text = "-90 dB"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.SystemColors.Control
        Me.Label59.Location = New System.Drawing.Point(228, 272)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(29, 14)
        Me.Label59.TabIndex = 8
        Me.Label59.Text = "0 dB"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.BackColor = System.Drawing.SystemColors.Control
        Me.Label76.Location = New System.Drawing.Point(228, 205)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(29, 14)
        Me.Label76.TabIndex = 3
        Me.Label76.Text = "0 dB"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AudioScope2
        '
        Me.AudioScope2.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.AudioScope2.BackColor = System.Drawing.Color.Black
        Me.AudioScope2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AudioScope2.BrushBlend = False
        Me.AudioScope2.CausesValidation = False
        Me.AudioScope2.FrequencyMarker = 0
        Me.AudioScope2.LargeSize = False
        Me.AudioScope2.LineColor = System.Drawing.Color.LimeGreen
        Me.AudioScope2.Location = New System.Drawing.Point(15, 116)
        Me.AudioScope2.Name = "AudioScope2"
        Me.AudioScope2.ScaleAmplitude = False
        Me.AudioScope2.Size = New System.Drawing.Size(164, 64)
        Me.AudioScope2.TabIndex = 13
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label25.Location = New System.Drawing.Point(8, 183)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(182, 14)
        Me.Label25.TabIndex = 18
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub

End Class
