Imports System.IO
Imports System.Threading
Imports System.Web
Imports Microsoft.Win32
Imports Certes
Imports System.Xml.XPath
Imports System.ComponentModel

Imports ProScan1.Scanner_Base
Imports ProScan1.PreferenceSet.modPreferenceSet
Imports RadioFeed
Imports System.Timers
Imports System.Management
Imports System.Runtime.CompilerServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmMain
    Inherits BaseForm

    ''' <summary>
    ''' The four watcher fields are plain Private fields, not WithEvents. Their Changed, Created,
    ''' Renamed or Deleted handlers must be wired with AddHandler and removed with RemoveHandler
    ''' before a field is replaced. Otherwise the old watcher keeps raising events into this form
    ''' until it is disposed or EnableRaisingEvents is set to False.
    ''' </summary>
    Private fwatcherBroadcastLockoutSC As System.IO.FileSystemWatcher
    Private fwatcherBroadcastLockoutWS As System.IO.FileSystemWatcher
    ''' <summary>
    ''' A FileSystemWatcher raises its events on thread-pool threads. A single save can raise
    ''' several Changed events, and a handler may run while the writing program still holds the file
    ''' open, so reading it there can fail with an IOException.
    ''' </summary>
    Private fwatcherUIDLookup As System.IO.FileSystemWatcher
    Private fwatcherChannelLookup As System.IO.FileSystemWatcher
    ''' <summary>
    ''' A Thread object can be started only once. Calling Start again on a thread that has finished
    ''' throws ThreadStateException, so each new run needs a new Thread assigned to DelaySCThread.
    ''' </summary>
    Private DelaySCThread As System.Threading.Thread
    ''' <summary>
    ''' Holds Nothing until first assigned. VB's = operator treats Nothing and an empty string as
    ''' equal, while String.Equals and .Length do not, so a check on this field gives different
    ''' results depending on which form is used.
    ''' </summary>
    Private TabControl1_SelectedTab_Name As String

    ''' <summary>
    ''' Handlers must match the DarkModeChangeEventEventHandler delegate signature. RaiseEvent on
    ''' this event does nothing when no handler is attached, so raising it before any subscriber
    ''' exists is not an error.
    ''' </summary>
    Public Event DarkModeChangeEvent As DarkModeChangeEventEventHandler

    ''' <summary>
    ''' Components added to this container are disposed when the container itself is disposed. Items
    ''' that live outside it, such as the watchers and timers declared above, are not covered by
    ''' that and need their own disposal.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MyTextBox3DBorder3 As MyTextBox3DBorder
    Friend WithEvents CheckBox14 As DMCheckBox
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Unlike the four private watchers above, FileSystemWatcher1 is WithEvents, so its handlers
    ''' can be bound with Handles. Its events still arrive on thread-pool threads unless its
    ''' SynchronizingObject is set to a control.
    ''' </summary>
    Friend WithEvents FileSystemWatcher1 As System.IO.FileSystemWatcher
    Friend WithEvents Button16 As DMButton
    Friend WithEvents Label58 As DMLabel
    Friend WithEvents Label95 As DMLabel
    Friend WithEvents AudioControl3 As AudioControl
    Friend WithEvents Label501 As DMLabel
    Friend WithEvents AudioMeter5 As AudioMeterHort
    Friend WithEvents AudioMeter6 As AudioMeterHort
    Friend WithEvents AudioMeter7 As AudioMeterHort
    Friend WithEvents AudioMeter8 As AudioMeterHort
    Friend WithEvents Label103 As DMLabel
    Friend WithEvents Label104 As DMLabel
    Friend WithEvents Button18 As DMButton
    Friend WithEvents CheckBox19 As DMCheckBox
    Friend WithEvents Label105 As DMLabel
    Friend WithEvents Button15 As DMButton
    Friend WithEvents Label109 As DMLabel
    Friend WithEvents TabControl2 As DMTabControl
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents DataGridView10 As MyDataGridView
    Friend WithEvents TextBox10 As DMTextBox
    Friend WithEvents Label113 As DMLabel
    Friend WithEvents Label25 As DMLabel
    Friend WithEvents Label110 As DMLabel
    Friend WithEvents TabPage9 As System.Windows.Forms.TabPage
    Friend WithEvents Label108 As DMLabel
    Friend WithEvents Label126 As DMLabel
    Friend WithEvents Button27 As DMButton
    Friend WithEvents CheckBox24 As DMCheckBox
    Friend WithEvents TextBox22 As DMTextBox
    Friend WithEvents Label134 As DMLabel
    Friend WithEvents Label111 As DMLabel
    Friend WithEvents TextBox13 As DMTextBox
    Friend WithEvents Label28 As DMLabel
    Friend WithEvents Button6 As DMButton
    Friend WithEvents TextBox12 As DMTextBox
    Friend WithEvents Label27 As DMLabel
    Friend WithEvents TextBox9 As DMTextBox
    Friend WithEvents Label176 As DMLabel
    Friend WithEvents Label23 As DMLabel
    Friend WithEvents TextBox11 As DMTextBox
    Friend WithEvents Label26 As DMLabel
    Friend WithEvents Label127 As DMLabel
    Friend WithEvents Button17 As DMButton
    Friend WithEvents Label68 As DMLabel
    Friend WithEvents Button21 As DMButton
    Friend WithEvents MyTextBox3DBorder7 As MyTextBox3DBorder
    ''' <summary>
    ''' DmTabControl1 is a third tab control alongside TabControl1 and TabControl2 and has its own
    ''' SelectedIndexChanged and related events. Handlers written for one tab control do not fire
    ''' for the others.
    ''' </summary>
    Friend WithEvents DmTabControl1 As DMTabControl
    Friend WithEvents TabPage13 As TabPage
    Friend WithEvents TabPage14 As TabPage
End Class
