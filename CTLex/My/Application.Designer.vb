Namespace My

    Partial Friend Class MyApplication

        ' The window that My.Application opens at start: frmCTLex, in both editions.
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CTLex.frmCTLex
        End Sub
    End Class
End Namespace
