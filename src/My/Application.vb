Namespace My

    Partial Friend Class MyApplication

        ' Names Form1 as the main form that the application framework's Sub Main runs.
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.RESEdit.Form1
        End Sub
    End Class
End Namespace
