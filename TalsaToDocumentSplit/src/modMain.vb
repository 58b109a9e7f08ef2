''' <summary>
''' Document Split, started from the QuoteWerks Tools menu: lists the selected product lines of the
''' active document in frmLineSelect and, when the dialog completes, records the quantities to
''' transfer on those lines the way frmLineSelect reads them back.
''' </summary>
Public Module modMain
    Public pbar As hit.QW.frmProgress
    Private um As New hit.Shared.Response.UserMessaging

    Sub Main()
        Try
            pbar = New hit.QW.frmProgress
            pbar.Show()
            pbar.SetMessageText("Loading the selected lines...")
            Dim hitQW As New hit.QW.Application
            Dim confMain As New hit.Shared.Config.Settings(My.Application.Info.DirectoryPath & "\cit_main.xml")
            Dim bChangeQuantities As Boolean = CBool(confMain.GetOption("dsChangeQuantities"))
            Dim frm As New frmLineSelect(hitQW, confMain, um, bChangeQuantities)
            ' frmLineSelect leaves pbar showing when a line could not be listed; its message ends it.
            If pbar.Visible Then Exit Sub
            frm.ShowDialog()
            If frm.bCompleted Then
                Dim sAllocatedField As String = confMain.GetOption("dsAllocatedQuantityField")
                Dim iQuantities() As Integer = frm.iQuantities
                For i As Integer = 0 To iQuantities.GetUpperBound(0)
                    If iQuantities(i) <> -1 AndAlso hitQW.GetActiveLineItemValue(i, "LineType") = "1" Then
                        If bChangeQuantities Then
                            hitQW.SetActiveDocValue(i, "QtyBase", CInt(hitQW.GetActiveLineItemValue(i, "QtyBase")) - iQuantities(i))
                        Else
                            hitQW.SetActiveDocValue(i, sAllocatedField, Val(hitQW.GetActiveLineItemValue(i, sAllocatedField)) + iQuantities(i))
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            um.FatalErrorMessage("TalsaTo-Workflow Document Split failed." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

End Module
