Namespace My

    'The program's start: frmSplash is the first form. It closes itself in its Load handler before
    'it opens LoginForm, which would end the main form's message loop at once; so the loop is run
    'with the first form left open, and the program lives on until its last form closes.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterAllFormsClose
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ALNENOR.frmSplash.Instance
        End Sub

        Protected Overrides Sub OnRun()
            Me.OnCreateMainForm()
            Me.MainForm.Show()
            Me.MainForm = Global.System.Windows.Forms.Application.OpenForms(0)
            MyBase.OnRun()
        End Sub
    End Class

End Namespace
