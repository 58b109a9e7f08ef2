Namespace My

    'The VB application framework starts the utility with frmRegistration as its main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            Me.EnableVisualStyles = True
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.LansaNix.frmRegistration
        End Sub

    End Class

End Namespace
