Namespace [Shared].Response

    ''' <summary>
    ''' The message boxes the TalsaTo programs show, titled with the program's product name.
    ''' </summary>
    Public Class UserMessaging

        ''' <summary>
        ''' Each method is Overridable, so a subclass can take the message instead of showing a box;
        ''' the box form blocks until the user closes it.
        ''' </summary>
        Public Overridable Sub FatalErrorMessage(ByVal message As String)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Sub

        ''' <summary>
        ''' Exclamation icon with only an OK button, so the caller gets no answer back.
        ''' </summary>
        Public Overridable Sub ErrorMessage(ByVal message As String)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Sub

        Public Overridable Sub InformationMessage(ByVal message As String)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>
        ''' DialogResult.Yes and No share their numbers with MsgBoxResult.Yes and No, so the
        ''' conversion keeps the answer.
        ''' </summary>
        Public Overridable Function YesNoMessage(ByVal message As String) As MsgBoxResult
            Return MessageBox.Show(message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Function

    End Class

End Namespace
