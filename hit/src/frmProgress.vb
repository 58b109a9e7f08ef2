Namespace QW

    ''' <summary>
    ''' Progress of a long task: a message, the main process bar and a sub-process bar that shows
    ''' on request.
    ''' </summary>
    Public Class frmProgress

        ''' <summary>Shows the message and repaints, as the caller keeps the thread busy.</summary>
        Public Sub SetMessageText(ByVal text As String)
            lblMessage.Text = text
            Me.Refresh()
        End Sub

        Public Sub SetMainProcessMin(ByVal value As Integer)
            pbMain.Minimum = value
        End Sub

        Public Sub SetMainProcessMax(ByVal value As Integer)
            pbMain.Maximum = value
        End Sub

        Public Function GetMainProcessMax() As Integer
            Return pbMain.Maximum
        End Function

        Public Sub SetMainProcessValue(ByVal value As Integer)
            pbMain.Value = value
        End Sub

        Public Sub IncrementMainProcess(ByVal value As Integer)
            pbMain.Increment(value)
        End Sub

        Public Sub SetSubProcessMin(ByVal value As Integer)
            pbSub.Minimum = value
        End Sub

        Public Sub SetSubProcessMax(ByVal value As Integer)
            pbSub.Maximum = value
        End Sub

        Public Sub SetSubProcessVisible(ByVal visible As Boolean)
            pbSub.Visible = visible
        End Sub

        Public Sub IncrementSubProcess(ByVal value As Integer)
            pbSub.Increment(value)
        End Sub

    End Class

End Namespace
