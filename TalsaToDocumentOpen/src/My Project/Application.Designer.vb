Namespace My

    'The VB application framework starts Document Open with frmOpen as its main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            Me.EnableVisualStyles = True
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.TalsaTo_DocumentOpen.frmOpen
        End Sub

    End Class

End Namespace
