Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents DataGridView4 As MyDataGridView
    Public WithEvents DataGridView2 As MyDataGridView
    Public WithEvents TrackBar11 As MyTrackBarAudioHortizontal
    Public WithEvents TrackBar12 As MyTrackBarAudioHortizontal
    Friend WithEvents ComboBox19 As System.Windows.Forms.ComboBox
    Public WithEvents Label604 As System.Windows.Forms.Label
    Public WithEvents Label130 As System.Windows.Forms.Label
End Class
