''' <summary>
''' Get Best RFQ prices, started from the QuoteWerks Tools menu: the RFQ Summary of the active
''' document, whose Ok writes the chosen vendors' prices into its source lines. The menu entry starts it
''' as "TalsaTo-RFQ.exe PricingComparison"; the other RFQ commands belong to parts this program doesn't hold.
''' </summary>
Public Module modMain
    Private um As New hit.Shared.Response.UserMessaging

    Sub Main(ByVal args() As String)
        If args.Length = 0 OrElse args(0) <> "PricingComparison" Then Exit Sub
        Try
            Dim hitQW As New hit.QW.Application
            Dim confMain As New hit.Shared.Config.Settings(My.Application.Info.DirectoryPath & "\cit_main.xml")
            Dim frm As New frmPricing(hitQW, confMain, confMain.GetOption("RFQMarker"), confMain.GetOption("RFQOriginalMarker"), New hit.QW.frmProgress)
            frm.ShowDialog()
        Catch ex As Exception
            um.FatalErrorMessage("TalsaTo-Workflow Get Best RFQ prices failed." & vbNewLine & vbNewLine & ex.Message)
        End Try
    End Sub

End Module
