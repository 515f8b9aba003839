Imports System.Windows.Forms.ComboBox
Imports System.Media

Partial Public Class FrmMain
    Inherits BaseForm


    ''' <summary>
    ''' WithEvents lets methods in other parts of this partial class attach to these controls'
    ''' events with Handles clauses, and assigning a new control to a field moves those handlers to
    ''' it.
    ''' </summary>
    Public WithEvents Panel2 As DMPanel
    Public WithEvents Label136 As DMLabel
    Public WithEvents Button68 As DMButton
    Public WithEvents MyTextBox3DBorder5 As MyTextBox3DBorder
    Public WithEvents Button70 As DMButton
    Public WithEvents MyTextBox3DBorder4 As MyTextBox3DBorder
    Public WithEvents Label149 As DMLabel
    Public WithEvents Label155 As DMLabel
    Public WithEvents Label164 As DMLabel
    Public WithEvents Label167 As DMLabel
    Public WithEvents Label168 As DMLabel
    Public WithEvents Button67 As DMButton
    Public WithEvents Label160 As DMLabel
    Public WithEvents Label151 As DMLabel
    Public WithEvents Label159 As DMLabel
    Public WithEvents Label152 As DMLabel
    Public WithEvents Label158 As DMLabel
    Public WithEvents Label153 As DMLabel
    Public WithEvents Label157 As DMLabel
    Public WithEvents Label154 As DMLabel
    Public WithEvents Label162 As DMLabel
    Public WithEvents GroupBox11 As DMGroupBox
    Public WithEvents RadioButton25 As DMRadioButton
    Public WithEvents RadioButton23 As DMRadioButton
    Public WithEvents RadioButton24 As DMRadioButton
    Public WithEvents GroupBox12 As DMGroupBox
    Public WithEvents CheckBox15 As DMCheckBox
    Public WithEvents RadioButton21 As DMRadioButton
    Public WithEvents RadioButton22 As DMRadioButton
    Public WithEvents TextBox123 As DMTextBox
    Public WithEvents Label173 As DMLabel
    Public WithEvents Label175 As DMLabel
    Public WithEvents DmLabel1 As DMLabel
    Public WithEvents CheckBox35 As DMCheckBox
    Public WithEvents CheckBox36 As DMCheckBox
    Public WithEvents ComboBox15 As DMComboBox
    Public WithEvents ComboBox25 As DMComboBox
    Public WithEvents Panel1 As DMPanel
    Public WithEvents Panel4 As DMPanel
    Public WithEvents DmCheckBox1 As DMCheckBox

    ''' <summary>
    ''' Handlers of this delegate take no parameters, so they receive no sender or event data with
    ''' the notification.
    ''' </summary>
    Public Delegate Sub DarkModeChangeEventEventHandler()

    ''' <summary>
    ''' Being Private, this delegate can only be created inside FrmMain; an instance can be passed
    ''' to Control.Invoke to run on the UI thread, which returns the target's Object result.
    ''' </summary>
    Private Delegate Function UpdateUIDelegate(Code As Integer, ExtraData As Object) As Object
End Class
