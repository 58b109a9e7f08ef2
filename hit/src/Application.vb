Namespace QW

    ''' <summary>
    ''' The active QuoteWerks document and its windows, through the QuoteWerks automation object.
    ''' Line items are numbered from 0; creating this fails when QuoteWerks is not running.
    ''' </summary>
    Public Class Application
        Private ReadOnly qw As Object = CreateObject("QuoteWerks.Application")

        ''' <summary>The selected line items of the active document, as "0,2,3".</summary>
        Public Function GetActiveSelectedRows() As String
            Return qw.GetActiveSelectedRows()
        End Function

        Public Function ItemRowCount() As Integer
            Return qw.ItemRowCount()
        End Function

        Public Function GetActiveLineItemValue(ByVal row As Integer, ByVal field As String) As String
            Return qw.GetActiveLineItemValue(row, field)
        End Function

        Public Sub SetActiveDocValue(ByVal row As Integer, ByVal field As String, ByVal value As String)
            qw.SetActiveDocValue(row, field, value)
        End Sub

        Public Function DocumentNumOpen() As Integer
            Return qw.DocumentNumOpen()
        End Function

        Public Function DocumentMaxOpenAllowed() As Integer
            Return qw.DocumentMaxOpenAllowed()
        End Function

        Public Sub OpenDocument(ByVal docID As String)
            qw.OpenDocument(docID)
        End Sub

    End Class

End Namespace
