Option Strict On
Option Explicit On


Namespace My

    'The application framework starts the program by creating mainForm.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.mobSync.mainForm
        End Sub
    End Class
End Namespace
