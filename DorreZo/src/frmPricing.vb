Imports hit.QW
Imports hit.Shared.Config
Public Class frmPricing
    'This dialog box displays a concise matrix of quantities, part numbers, vendors, and pricing.
    'Pricing is provided by the vendors and pulled from the Vendor QuoteWerks database.
    'This information can be used to easily choose the most appropriate vendor based on any
    'criteria the user determines.
    Dim iNumLines As Integer 'Stores the number of line items on the RFQ document
    Dim sMarkerField As String 'Stores the type of marker used by QuoteWerks
    Dim sRFQSourceMarker As String 'Stores the RFQ marker given to originating line items
    Dim hitQW As hit.QW.Application 'The QuoteWerks document, kept for btnOk_Click

    'The following cell values are used as a reference while processing the dataset
    Dim cPrtNo As String = "Mfg. Part #"
    Dim cQuan As String = "Quantity"
    Dim cSelection As String = "Selection"

    'The following String arrays store data collected during the initial phase of the 
    'report. They main purpose is to create the headings of the report.
    Dim sPrtNoList() As String = New String() {""} 'List of parts
    Dim sQuantities() As String = New String() {""} 'Each element contains a list of quantities for the part in the corresponding sPrtNoList element
    Dim sVendorList() As String = New String() {""} 'List of vendors. Each heading will be the name of the vendor
    ''' <summary>
    ''' Builds the whole grid here, before the form is shown. Lines carrying sRFQOriginalMarker
    ''' supply the part numbers and requested quantities, and lines carrying sRFQMarker supply the
    ''' vendor replies. pbar is shown during the build and hidden again at the end.
    ''' </summary>
    Public Sub New(ByRef hitQW As hit.QW.Application, ByRef confMain As hit.Shared.Config.Settings, ByRef sRFQMarker As String, ByRef sRFQOriginalMarker As String, ByRef pbar As frmProgress)


        Dim i As Integer, j As Integer
        Dim sPartNo As String, sVendor As String
        Dim sQuantity() As String

        Dim bItemExists As Boolean 'Used to test for information already in the string arrays
        Dim bItemsFound As Boolean 'Used to indicate whether any items were found

        Dim cboSelection As DataGridViewComboBoxColumn
        Dim drNewRow As DataRow
        Dim dtPricing As DataTable


        InitializeComponent() 'This form is a windows form and uses the initialization process.
        Me.hitQW = hitQW
        pbar.SetMessageText("Initialising RFQ")
        pbar.SetMainProcessMin(0)
        ' Five main steps are planned; only three are incremented, and the value is forced to the
        ' maximum before the progress form is hidden.
        pbar.SetMainProcessMax(5)
        pbar.Show()
        'Get the number of lines on the current document and assign the value
        'to the module wide constant iNumLines
        iNumLines = hitQW.ItemRowCount - 1

        'Get the marker field being used by QuoteWerks.
        sMarkerField = confMain.GetOption("RFQMarkerField")

        sRFQSourceMarker = sRFQOriginalMarker 'Store the Original Marker

        'The following Loop searches the current QuoteWerks document for
        'line items that have the Original RFQ Marker or Originating Marker, the desired vendor and pricing.
        'Also, the number of entries for Part Numbers, Quantity and Vendors is stored for later
        'population.
        bItemsFound = False 'Set the indicator to false. This will be used
        'to
        'indicate whether any items were found.
        'QtyBase field contains the requested quantity.

        pbar.SetMessageText("Collecting document data....")
        pbar.IncrementMainProcess(1)
        For i = 0 To iNumLines

            ' Comparisons throughout are exact and case-sensitive, so markers, part numbers,
            ' quantities and vendors must match character for character.
            If String.Compare(hitQW.GetActiveLineItemValue(i, sMarkerField), sRFQOriginalMarker) = 0 Then


                bItemExists = False

                sPartNo = hitQW.GetActiveLineItemValue(i, "ManufacturerPartNumber")

                ' The list starts with one empty slot, so the first part found fills slot 0
                ' instead of growing the array.
                If String.IsNullOrEmpty(sPrtNoList(0)) Then
                    sPrtNoList(0) = sPartNo
                    ' Each quantity is kept with a trailing "|". For example, two lines of one
                    ' part with quantities 5 and 10 give "5|10|". A repeated quantity is kept
                    ' twice and later yields two grid rows.
                    sQuantities(0) = hitQW.GetActiveLineItemValue(i, "QtyBase") & "|"
                    bItemExists = True
                    bItemsFound = True
                Else

                    'Loop through each item in sPrtNoList to see if there a match
                    'If this is not the first part number found, loop through the
                    'part number list to see if it is present in any previous line items
                    For j = 0 To sPrtNoList.Length - 1
                        'Check to see if the part number is already in the list

                        If String.Compare(sPrtNoList(j), sPartNo) = 0 Then
                            bItemExists = True
                            sQuantities(j) = sQuantities(j) & hitQW.GetActiveLineItemValue(i, "QtyBase") & "|"

                        End If

                    Next
                End If
                'This next section of code appends the part number to sPrtNoList and
                'appends the quantity to sQuantity
                If bItemExists = False Then
                    ' sPrtNoList and sQuantities always grow together, so index j in both refers
                    ' to the same part.
                    ReDim Preserve sPrtNoList(sPrtNoList.Length)
                    sPrtNoList(sPrtNoList.Length - 1) = sPartNo
                    ReDim Preserve sQuantities(sQuantities.Length)
                    'Set quantity
                    sQuantities(sQuantities.Length - 1) = hitQW.GetActiveLineItemValue(i, "QtyBase") & "|"


                End If

            End If

            ' This test is separate from the source-marker test above, so one line can feed both
            ' lists if the two markers are equal.
            If String.Compare(hitQW.GetActiveLineItemValue(i, sMarkerField), sRFQMarker) = 0 Then
                bItemExists = False
                sVendor = hitQW.GetActiveLineItemValue(i, "Vendor")

                ' The vendor list keeps each name only once, in first-seen order; that order fixes
                ' the vendor column order.
                If String.IsNullOrEmpty(sVendorList(0)) Then
                    sVendorList(0) = sVendor

                    bItemExists = True

                Else
                    'Loop through the vendor list to search for this vendor in case it is already there.
                    For j = 0 To sVendorList.Length - 1
                        If String.Compare(sVendorList(j), sVendor) = 0 Then
                            bItemExists = True

                        End If
                    Next
                End If

                If bItemExists = False Then
                    ReDim Preserve sVendorList(sVendorList.Length)
                    sVendorList(sVendorList.Length - 1) = sVendor
                End If

            End If 'String.Compare(hitQW.GetActiveLineItemValue(i, sMarkerField), sRFQMarker) = 0 Then

        Next 'For i = 0 To iNumLines 

        'This section of the code sorts sQuantities by sequential order. If a non-compatible
        'number is encountered it is left at the end of the line.
        pbar.SetMessageText("Sorting document data....")
        pbar.IncrementMainProcess(1)
        ' With no source-marker lines, the grid is never bound and the dialog opens empty.
        If bItemsFound = True Then

            Dim temp, pass As Integer
            Dim strTemp As String
            'Loop from one to the length of the list
            For i = 0 To sQuantities.Length - 1
                sQuantity = Split(sQuantities(i), "|")
                For temp = sQuantity.Length - 1 To 0 Step -1
                    For pass = 0 To temp - 1
                        If IsNumeric(sQuantity(pass + 1)) AndAlso (Not IsNumeric(sQuantity(pass)) OrElse CInt(sQuantity(pass)) > CInt(sQuantity(pass + 1))) Then
                            strTemp = sQuantity(pass)
                            sQuantity(pass) = sQuantity(pass + 1)
                            sQuantity(pass + 1) = strTemp

                        End If
                    Next
                Next
                sQuantities(i) = Join(sQuantity, "|")
            Next


            pbar.SetMessageText("Creating RFQ Summary....")
            pbar.IncrementMainProcess(1)

            pbar.SetSubProcessMin(0)
            ' One sub-progress step is counted per vendor.
            pbar.SetSubProcessMax(sVendorList.Length)
            pbar.SetSubProcessVisible(True)


            dtPricing = New DataTable

            'Build the columns
            Dim dc1 As DataColumn = New DataColumn(cPrtNo)
            dc1.DataType = GetType(String)
            dtPricing.Columns.Add(dc1)

            Dim dc2 As DataColumn = New DataColumn(cQuan)
            dc2.DataType = GetType(String)
            dtPricing.Columns.Add(dc2)

            For i = 0 To sVendorList.Length - 1

                ' Vendor names become column names, so they must differ from each other and from
                ' cPrtNo and cQuan; DataTable rejects a duplicate column name.
                Dim dc3 As DataColumn = New DataColumn(sVendorList(i))
                dc3.DataType = GetType(Double)
                dtPricing.Columns.Add(dc3)

            Next

            'Determine the number of rows.
            'This loop creates the intial row entries for each of the part numbers and
            'the corresponding quantities found in the document. Pricing will be populated
            'further in the sub by searching for a match in part number, quantity and vendor
            'and then copying the quoted amount.
            'NOTE: The line item has "QtyBase" as it's internal number. Therefore, we will
            'use this as reference.
            ' Split leaves an empty last element after the trailing "|", which the inner loop
            ' skips by stopping at Length - 2. For example, "5|10|" gives {"5", "10", ""} and two
            ' rows.
            For i = 0 To sQuantities.Length - 1

                'The following Split operator separates each segment of sQuantities into individual records.
                sQuantity = Split(sQuantities(i), "|")

                'This loop transfers the quantity data from the string array sQuantities to
                'the appropriate row and column and adds them to the dataTable.
                For x = 0 To sQuantity.Length - 2

                    drNewRow = dtPricing.NewRow()

                    'This line populates the part number column for the current row.
                    drNewRow(cPrtNo) = sPrtNoList(i)
                    'This line populates the quantity column for the current row.
                    drNewRow(cQuan) = sQuantity(x)

                    dtPricing.Rows.Add(drNewRow)

                Next 'For x = 0 To sQuantity.Length - 1
            Next
            Dim intMin As Integer
            Dim intMax As Integer

            ' -1 means no line has been matched yet. These bounds are set once, before the vendor
            ' loop.
            intMin = -1
            intMax = -1
            'The following code iterates through the sVendorList
            'Within each vendor, the code iterates through the list of parts used on the original
            'rfq document.
            For i = 0 To sVendorList.Length - 1

                For a = 0 To iNumLines

                    sVendor = hitQW.GetActiveLineItemValue(a, "Vendor")

                    'If the search matches the current value in sVendorList(i) then
                    'set intMin to i
                    If String.Compare(sVendorList(i), sVendor) = 0 Then
                        If intMin = -1 Then
                            intMin = a
                        End If
                        If a > intMax Then
                            intMax = a
                        End If

                    End If
                Next

                For b = 0 To dtPricing.Rows.Count - 1

                    ' Only lines inside the recorded span are scanned. A cell is filled only when
                    ' part number, quantity and vendor all match.
                    For z = intMin To intMax
                        If String.Compare(CStr(dtPricing.Rows(b)(cPrtNo)), hitQW.GetActiveLineItemValue(z, "ManufacturerPartNumber")) = 0 And _
                        String.Compare(CStr(dtPricing.Rows(b)(cQuan)), hitQW.GetActiveLineItemValue(z, "QtyBase")) = 0 And _
                        String.Compare(sVendorList(i), hitQW.GetActiveLineItemValue(z, "Vendor")) = 0 Then

                            ' Column i + 2 skips the part and quantity columns to reach vendor i.
                            ' The cost is kept as a number and shown in "#,##0.00" form, for
                            ' example 1234.5 as "1,234.50". Exit For keeps the first matching line.
                            dtPricing.Rows(b)(i + 2) = CDbl(hitQW.GetActiveLineItemValue(z, "UnitCost"))
                            Exit For
                        End If
                    Next
                Next
                pbar.IncrementSubProcess(1)
            Next
            dgPricing.DataSource = dtPricing
            dgPricing.DefaultCellStyle.Format = "#,##0.00"
            cboSelection = New DataGridViewComboBoxColumn
            cboSelection.Name = cSelection
            cboSelection.HeaderText = "Vendor"
            cboSelection.DataSource = sVendorList
            ' Inserting at index 2 places the vendor picker between Quantity and the price
            ' columns. Its value is a vendor name, which btnOk_Click uses as a column name to read
            ' the chosen cost.
            dgPricing.Columns.Insert(2, cboSelection)


        End If
        pbar.SetSubProcessVisible(False)
        pbar.SetMessageText("Loading Form...")
        pbar.SetMainProcessValue(pbar.GetMainProcessMax)
        pbar.Hide()

    End Sub


    Private Sub frmPricing_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written to the document on this path.
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim i As Integer, j As Integer
        Dim topSearch As Integer      'Stores the top index in the search. This way the search does
        'not traverse the complete list of items.
        Dim botSearch As Integer      'Stores the bottom index in the search. 

        topSearch = -1
        botSearch = -1

        Dim sPartNumber As String = ""
        Dim sQuantity As String = ""

        'The following Loop searches the current QuoteWerks document for
        'line items that have the RFQ marker, the desired vendor and pricing.
        'The first and last cell of the original matrix contains up to date
        'manufacturer and vendor details.

        'for each vendor 
        'for the length of the matrix
        'set topsearch for the first item that contains the Originating RFQ Marker that contains the vendor name
        'set botsearch for the last item...

        'This section is used to pull information from the original document.
        'It's primary function is to set the topSearch and botSearch variables.
        For i = 0 To iNumLines
            If String.Compare(hitQW.GetActiveLineItemValue(i, sMarkerField), sRFQSourceMarker) = 0 Then

                ' Because i only increases, topSearch ends as the first source-marker line and
                ' botSearch as the last.
                If topSearch = -1 Then
                    topSearch = i
                End If

                If i > botSearch Then
                    botSearch = i
                End If

            End If
        Next

        'This section of the code traverses the list of line items that contain
        'the desired vendor. Once located, the quantity and part number are compared,
        'and the associated cell will be pulled, if any, for the appropriate pricing.
        For x = 0 To dgPricing.RowCount - 1
            ' Rows with no vendor picked are skipped, and their quote lines are left unchanged.
            If dgPricing.Rows(x).Cells(cSelection).Value IsNot Nothing Then
                sPartNumber = dgPricing.Rows(x).Cells(cPrtNo).Value.ToString
                sQuantity = dgPricing.Rows(x).Cells(cQuan).Value.ToString

                For j = topSearch To botSearch
                    ' The span between topSearch and botSearch can hold other lines, so the marker
                    ' is checked again here.
                    If String.Compare(hitQW.GetActiveLineItemValue(j, sMarkerField), sRFQSourceMarker) = 0 Then
                        If String.Compare(sPartNumber, hitQW.GetActiveLineItemValue(j, "ManufacturerPartNumber")) = 0 Then
                            If String.Compare(sQuantity, hitQW.GetActiveLineItemValue(j, "QtyBase")) = 0 Then
                                ' Every source line with the same part number and quantity gets
                                ' the cost from the column named by the chosen vendor, as the
                                ' number kept in the grid, not its formatted text.
                                hitQW.SetActiveDocValue(j, "UnitCost", dgPricing.Rows(x).Cells(dgPricing.Rows(x).Cells(cSelection).Value.ToString).Value.ToString)
                                hitQW.SetActiveDocValue(j, "Vendor", dgPricing.Rows(x).Cells(cSelection).Value.ToString)
                            End If

                        End If
                    End If
                Next
            End If


        Next

        ' The document has already been updated at this point; closing does not undo it.
        Me.Close()

    End Sub

End Class
