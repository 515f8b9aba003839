Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents AudioDiagram1 As AudioDiagram
    Public WithEvents AudioDiagram2 As AudioDiagram
    Public WithEvents TextBox18 As System.Windows.Forms.TextBox
    Public WithEvents TextBox19 As System.Windows.Forms.TextBox
    Public WithEvents AudioDiagram3 As AudioDiagram
End Class
