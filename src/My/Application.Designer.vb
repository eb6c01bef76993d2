Namespace My

    'The start: the compiler's own Main for MyType WindowsForms runs MyApplication, which opens Form1.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GeneQuantRefSeq.Form1
        End Sub
    End Class
End Namespace
