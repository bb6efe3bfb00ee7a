Option Strict On
Option Explicit On


Namespace My
    
    Partial Friend Class MyApplication
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = true
            Me.EnableVisualStyles = true
            Me.SaveMySettingsOnExit = true
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub
        
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>  _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PrivoLix.Form1
        End Sub

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            My.Forms.Form1.ShowInTaskbar = True
            My.Forms.Form1.Show()
            My.Forms.Form1.BringToFront()
        End Sub

        ' Mono does not end a background thread that runs under On Error Resume Next (the
        ' behaviour guard) and waits for it at exit, so the process is ended once the Shutdown
        ' handlers (the settings' save) have run.
        Protected Overrides Sub OnShutdown()
            MyBase.OnShutdown()
            Environment.Exit(0)
        End Sub
    End Class
End Namespace
