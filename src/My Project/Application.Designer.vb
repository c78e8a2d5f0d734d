Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.音送信から受信.Form1
            ' Started with /debug, the program runs in debug mode (see Form1.isDebug).
            Global.音送信から受信.Form1.isDebug = Me.CommandLineArgs.Contains("/debug")
        End Sub

    End Class

End Namespace
