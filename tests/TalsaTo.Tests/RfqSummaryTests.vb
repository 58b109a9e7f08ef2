''' <summary>
''' Get Best RFQ prices (DorreZo) over the stand-in's sample document: source lines 0-2 (LJ-4000 10
''' and 25, SW-2960 4), replies from Northwind Supply (all three) and Contoso Trading (no SW-2960).
''' </summary>
Public Class RfqSummaryTests
    Implements IDisposable

    Private ReadOnly um As New RecordingMessaging
    Private ReadOnly sData As String = StartQuoteWerks()

    ''' <summary>
    ''' um is a Shared field of modMain, so SetField gets the Type and sets the field with no
    ''' instance. Doing this for each test replaces the previous test's recorder.
    ''' </summary>
    Public Sub New()
        SetField(GetType(DorreZo.modMain), "um", um)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", Nothing)
    End Sub

    Private Shared Function Grid(ByVal frm As Form) As DataGridView
        Return Find(Of DataGridView)(frm, "dgPricing")
    End Function

    Private Shared Function Line(ByVal row As Integer) As String
        Dim hitQW As New hit.QW.Application
        Return hitQW.GetActiveLineItemValue(row, "Vendor") & " " & hitQW.GetActiveLineItemValue(row, "UnitCost")
    End Function

    ''' <summary>
    ''' Builds the pricing form directly, without Main, from the shipped settings. The given marker
    ''' picks the source lines.
    ''' </summary>
    Private Function NewSummary(ByVal sOriginalMarker As String) As DorreZo.frmPricing
        Return New DorreZo.frmPricing(New hit.QW.Application, New hit.Shared.Config.Settings(Path.Combine(Here, "cit_main.xml")), "RFQ", sOriginalMarker, New hit.QW.frmProgress)
    End Function

    <Fact>
    Public Sub OkWritesTheChosenVendorsPricesIntoTheSourceLines()
        Dim sMatrix As String = Nothing
        Call New hit.QW.Application().SetActiveDocValue(4, "UnitCost", "1234.567")
        ' Main shows the dialog modally, so the timer in RunWithDialog drives it from inside that
        ' dialog's message loop.
        RunWithDialog(Of DorreZo.frmPricing)(Sub() DorreZo.modMain.Main({"PricingComparison"}),
            Sub(frm)
                ' Sorted headers, then each row's formatted cells, so one string checks layout,
                ' number formatting and empty cells together.
                sMatrix = String.Join("|", Grid(frm).Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).OrderBy(Function(h) h)) & ";" &
                    String.Join(";", Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", {"Mfg. Part #", "Quantity", "Selection", "Northwind Supply", "Contoso Trading"}.Select(Function(c) r.Cells(c).FormattedValue))))
                Grid(frm).Rows(0).Cells("Selection").Value = "Northwind Supply"
                ' Row 2 gets no choice, so its source line must keep an empty vendor and a zero
                ' cost.
                Grid(frm).Rows(1).Cells("Selection").Value = "Contoso Trading"
                Click(frm, "btnOk_Click")
            End Sub)

        ' The Selection column's header reads Vendor, and the last row's final cell is empty
        ' because the second vendor sent no price for SW-2960.
        Assert.Equal("Contoso Trading|Mfg. Part #|Northwind Supply|Quantity|Vendor;LJ-4000|10||1,234.57|1,210.00;LJ-4000|25||1,199.00|1,180.75;SW-2960|4||850.00|", sMatrix)
        Assert.Equal({"Northwind Supply 1234.567", "Contoso Trading 1180.75", " 0", "Northwind Supply 1234.567"}, {Line(0), Line(1), Line(2), Line(4)})
        Assert.Empty(um.Messages)
    End Sub

    <Fact>
    Public Sub TheOtherRfqCommandsOpenNoWindow()
        ' The Start command must return without ever showing a pricing dialog. Close is there so
        ' Main cannot hang if one appears.
        Dim bShown As Boolean = False
        RunWithDialog(Of DorreZo.frmPricing)(Sub() DorreZo.modMain.Main({"Start"}), Sub(frm)
                                                                                    bShown = True
                                                                                    frm.Close()
                                                                                End Sub)

        Assert.False(bShown)
    End Sub

    <Fact>
    Public Sub CancelWritesNothing()
        ' The whole data file is compared as text, so any write on Cancel shows up.
        Dim sBefore As String = File.ReadAllText(sData)
        Dim frm As DorreZo.frmPricing = NewSummary("RFQ Source")
        Grid(frm).Rows(0).Cells("Selection").Value = "Northwind Supply"

        Click(frm, "btnCancel_Click")

        Assert.Equal(sBefore, File.ReadAllText(sData))
    End Sub

    <Fact>
    Public Sub ADocumentWithoutSourceLinesOpensEmpty()
        Dim frm As DorreZo.frmPricing = NewSummary("No Such Marker")

        ' A marker that no line carries leaves the grid unbound with zero rows.
        Assert.Null(Grid(frm).DataSource)
        Assert.Equal(0, Grid(frm).RowCount)
    End Sub

End Class
