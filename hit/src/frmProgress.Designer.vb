Namespace QW

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class frmProgress
        Inherits System.Windows.Forms.Form

        'NOTE: The following procedure is required by the Windows Form Designer
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblMessage = New System.Windows.Forms.Label
            Me.pbMain = New System.Windows.Forms.ProgressBar
            Me.pbSub = New System.Windows.Forms.ProgressBar
            Me.SuspendLayout()
            '
            'lblMessage
            '
            Me.lblMessage.Location = New System.Drawing.Point(12, 9)
            Me.lblMessage.Name = "lblMessage"
            Me.lblMessage.Size = New System.Drawing.Size(360, 20)
            Me.lblMessage.TabIndex = 0
            '
            'pbMain
            '
            Me.pbMain.Location = New System.Drawing.Point(12, 32)
            Me.pbMain.Name = "pbMain"
            Me.pbMain.Size = New System.Drawing.Size(360, 20)
            Me.pbMain.TabIndex = 1
            '
            'pbSub
            '
            Me.pbSub.Location = New System.Drawing.Point(12, 58)
            Me.pbSub.Name = "pbSub"
            Me.pbSub.Size = New System.Drawing.Size(360, 20)
            Me.pbSub.TabIndex = 2
            Me.pbSub.Visible = False
            '
            'frmProgress
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(384, 90)
            Me.ControlBox = False
            Me.Controls.Add(Me.lblMessage)
            Me.Controls.Add(Me.pbMain)
            Me.Controls.Add(Me.pbSub)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "frmProgress"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "TalsaTo-Workflow"
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents lblMessage As System.Windows.Forms.Label
        Friend WithEvents pbMain As System.Windows.Forms.ProgressBar
        Friend WithEvents pbSub As System.Windows.Forms.ProgressBar

    End Class

End Namespace
