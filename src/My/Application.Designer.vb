' The start: the application framework opens the wait-list main form, which reads its three command-line arguments.
Namespace My
    Partial Friend Class MyApplication
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TelmeTia.FrmWaitListSchoolMaintenance
        End Sub
        ' A failed start (missing argument, old database, access denied) shows its message and closes the main form in
        ' its constructor, which disposes it: the program then ends instead of running the disposed form.
        Protected Overrides Sub OnRun()
            If Me.MainForm Is Nothing Then OnCreateMainForm()
            If Me.MainForm.IsDisposed Then Return
            MyBase.OnRun()
        End Sub
    End Class
End Namespace
