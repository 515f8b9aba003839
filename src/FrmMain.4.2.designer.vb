Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents RadioButton20 As RadioButton
    Public WithEvents Label137 As Label
    Public WithEvents Label145 As Label
    Public WithEvents Label141 As Label
    Public WithEvents Label140 As Label
    Public WithEvents Label142 As Label
    Public WithEvents Label147 As Label

End Class
