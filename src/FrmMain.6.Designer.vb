Partial Public Class FrmMain
    Inherits BaseForm

    Friend WithEvents ComboBox10 As DMComboBox
    Friend WithEvents GroupBox5 As DMGroupBox
    Friend WithEvents TextBox8 As DMTextBox
    Friend WithEvents CheckBox9 As DMCheckBox
    Friend WithEvents Label56 As DMLabel
    Friend WithEvents Label54 As DMLabel
    Friend WithEvents Label46 As DMLabel
    Friend WithEvents CheckBox8 As DMCheckBox
    Friend WithEvents Label60 As DMLabel
    Friend WithEvents Label61 As DMLabel
    Friend WithEvents Label62 As DMLabel
    Friend WithEvents Label63 As DMLabel
    Friend WithEvents Label65 As DMLabel
    Friend WithEvents Label64 As DMLabel
    Friend WithEvents CheckBox11 As DMCheckBox
    Friend WithEvents Label66 As DMLabel
    Friend WithEvents Label67 As DMLabel
    Friend WithEvents Label71 As DMLabel
    Friend WithEvents Label74 As DMLabel
    Friend WithEvents Label73 As DMLabel
    Friend WithEvents Button12 As DMButton
    Friend WithEvents Button13 As DMButton
    Friend WithEvents Label72 As DMLabel
    Friend WithEvents CheckBox13 As DMCheckBox
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents Label77 As DMLabel
    Friend WithEvents Label78 As DMLabel
    Friend WithEvents Label79 As DMLabel
    Friend WithEvents Label80 As DMLabel
    Friend WithEvents Label81 As DMLabel
    Friend WithEvents Label82 As DMLabel
    Friend WithEvents Label83 As DMLabel
    Friend WithEvents Label85 As DMLabel
    Friend WithEvents Label84 As DMLabel
    Friend WithEvents Label87 As DMLabel
    Friend WithEvents Label86 As DMLabel
    Friend WithEvents RichTextBox1 As DMRichTextBox
    Friend WithEvents Button14 As DMButton
    Friend WithEvents Label91 As DMLabel
    Friend WithEvents Label90 As DMLabel
    Friend WithEvents MyTextBox3DBorder2 As MyTextBox3DBorder
End Class
