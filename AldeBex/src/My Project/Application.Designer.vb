'------------------------------------------------------------------------------
' The VB application framework start of the configuration program: SplashScreen is the main form;
' it connects to Data\Config_DB.db, shows LoginForm and hides itself, so the program ends with End
' (MDIParent1, Exit) rather than when a window closes.
'------------------------------------------------------------------------------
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
            Me.MainForm = Global.AldeBex.SplashScreen
        End Sub
    End Class
End Namespace
