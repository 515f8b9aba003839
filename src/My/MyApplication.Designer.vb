Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.FrmMain
        End Sub

        ''' <summary>
        ''' Sends exceptions that nothing catches, on the UI thread and on any other thread, to
        ''' UnhandledExceptionManager.
        ''' </summary>
        Protected Overrides Function OnStartup(ByVal eventArgs As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
            Dim Manager As New UnhandledExceptionManager
            AddHandler Global.System.Windows.Forms.Application.ThreadException, AddressOf Manager.Application_ThreadException
            AddHandler Global.System.AppDomain.CurrentDomain.UnhandledException, AddressOf Manager.Application_ThreadException1
            Return MyBase.OnStartup(eventArgs)
        End Function

    End Class
End Namespace
