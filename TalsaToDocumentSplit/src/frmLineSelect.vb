' Shows the selected lines of the active QW document in a grid and collects a quantity to transfer
' for each product line. The constructor reads the selection and config options, and may first
' seed the allocated-quantity field. It then builds a DataTable of original, allocated and
' remaining quantities and binds it with only the last column editable. btnOk_Click checks the
' entered values into iReturn, indexed by zero-based line, and hides the form with bCompleted
' True; btnCancel_Click hides it with bCompleted False. Neither button closes the form, so the
' caller reads iQuantities and bCompleted after it is hidden.
Imports hit

Public Class frmLineSelect

    ''' <summary>
    ''' Zero-based item row indexes of the selected lines, as strings split from the comma-separated
    ''' selection.
    ''' </summary>
    Private sSelected() As String
    ''' <summary>
    ''' Set True only by btnOk_Click after at least one accepted quantity; exposed as bCompleted.
    ''' </summary>
    Private bReturn As Boolean = False
    Private bGridDefaultZero As Boolean = False
    Private bGridDefaultUnAllocated As Boolean = False
    ''' <summary>
    ''' Smallest transfer quantity btnOk_Click accepts; lowered to 0 when
    ''' dsAllowZeroQuantityTransfer is set.
    ''' </summary>
    Private iMinimumQuantity As Integer = 1
    Private ds As New DataSet
    ''' <summary>
    ''' One slot per document item row. -1 means not transferred, a selected non-product line is
    ''' marked 1, and btnOk_Click writes the entered quantity for product lines.
    ''' </summary>
    Private iReturn(0) As Integer
    Private hitQW As QW.Application
    Private um As [Shared].Response.UserMessaging

    Private Const const_sLineNumberColumn As String = "Line Number"
    Private Const const_sManufacturerPartColumn As String = "Manufacturer Part #"
    Private Const const_sDescriptionColumn As String = "Description"
    Private Const const_sOriginalQuantityColumn As String = "Original Quantity"
    Private Const const_sAllocatedQuantityColumn As String = "Allocated Quantity"
    Private Const const_sRemainingQuantityColumn As String = "Remaining Quantity"
    Private Const const_sQuantityTransferColumn As String = "Quantity To Transfer"

    Public ReadOnly Property iQuantities() As Integer()
        Get
            Return iReturn
        End Get
    End Property

    Public ReadOnly Property bCompleted() As Boolean
        Get
            Return bReturn
        End Get
    End Property

    ''' <summary>
    ''' Throws ApplicationException when nothing is selected. On a non-numeric stored quantity it
    ''' shows a message and returns with the grid unbound.
    ''' </summary>
    Public Sub New(ByRef QW As hit.QW.Application, ByRef confMain As hit.Shared.Config.Settings, ByRef messaging As hit.Shared.Response.UserMessaging, ByVal bChangeQuantities As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim bContinue As Boolean = True
        Dim drNewRow As DataRow
        Dim dtTable As DataTable
        Dim x As Integer, y As Integer
        Dim strTempLineItem As String

        hitQW = QW
        um = messaging

        ' Checked before any field is set, so an empty selection fails by exception rather than
        ' opening an empty grid.
        If String.IsNullOrEmpty(hitQW.GetActiveSelectedRows) Then
            Throw New ApplicationException("No Lines Selected")
        End If

        ' If both grid default options are set, dsDefaultGridQuantityZero wins when the row
        ' defaults are chosen below.
        bGridDefaultZero = CBool(confMain.GetOption("dsDefaultGridQuantityZero"))
        bGridDefaultUnAllocated = CBool(confMain.GetOption("dsDefaultGridQuantityUnAllocated"))
        If CBool(confMain.GetOption("dsAllowZeroQuantityTransfer")) Then
            iMinimumQuantity = 0
        End If

        sSelected = Split(hitQW.GetActiveSelectedRows, ",")
        ' ReDim takes an upper bound, so this gives ItemRowCount + 1 slots, indexes 0 to
        ' ItemRowCount, each then set to -1.
        ReDim iReturn(hitQW.ItemRowCount)

        For y = 0 To iReturn.GetUpperBound(0)
            iReturn(y) = -1
        Next

        ' Seeding here means the table loop below finds the stored value and uses it as the
        ' Original Quantity.
        If bChangeQuantities Then
            For y = 0 To sSelected.Length - 1
                If String.IsNullOrEmpty(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"))) Then
                    'Line hasn't been allocated/split before so no value exists.
                    'Allocate the quantity value, which represents the total original value,
                    'before the sorting process is applied . This will allow it to be
                    'done dynamically in future.
                    hitQW.SetActiveDocValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"), hitQW.GetActiveLineItemValue(CInt(sSelected(y)), "QtyBase"))
                End If
            Next
        End If

        dtTable = New DataTable
        dtTable.Columns.Add(const_sLineNumberColumn)
        dtTable.Columns.Add(const_sManufacturerPartColumn)
        dtTable.Columns.Add(const_sDescriptionColumn)
        dtTable.Columns.Add(const_sOriginalQuantityColumn)
        dtTable.Columns.Add(const_sAllocatedQuantityColumn)
        dtTable.Columns.Add(const_sRemainingQuantityColumn)
        dtTable.Columns.Add(const_sQuantityTransferColumn)

        For y = 0 To sSelected.Length - 1

            ' Only lines whose LineType is "1" get a grid row; any other selected line is marked 1
            ' in iReturn and gets no quantity.
            strTempLineItem = hitQW.GetActiveLineItemValue(sSelected(y), "LineType")

            If String.Compare(strTempLineItem, "1") = 0 Then
                drNewRow = dtTable.NewRow()
                ' Shown one-based; btnOk_Click subtracts 1 to index iReturn.
                drNewRow.Item(const_sLineNumberColumn) = CInt(sSelected(y)) + 1
                drNewRow.Item(const_sManufacturerPartColumn) = hitQW.GetActiveLineItemValue(CInt(sSelected(y)), "ManufacturerPartNumber")
                drNewRow.Item(const_sDescriptionColumn) = hitQW.GetActiveLineItemValue(CInt(sSelected(y)), "Description")
                If bChangeQuantities Then
                    'get general original quantity
                    'this would be QtyBase if a sort of this document has not been made
                    'otherwise should be pulled from the custom line of CustomEx2
                    If Not String.IsNullOrEmpty(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"))) Then
                        'The line has been allocated before so a custom value exists.

                        'Set the Original Quantity
                        If IsNumeric(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"))) Then
                            drNewRow.Item(const_sOriginalQuantityColumn) = CInt(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField")))
                        Else
                            ' On a non-numeric value the loop stops and bContinue stays False, so
                            ' the table is never bound and the progress bar is not hidden.
                            um.ErrorMessage("Invalid Original Quantity(" & confMain.GetOption("dsAllocatedQuantityField") & ") value for line " & (CInt(sSelected(y)) + 1).ToString & ".")
                            bContinue = False
                            Exit For
                        End If
                    Else
                        'The line has NOT been allocated before so no value exists.
                        drNewRow.Item(const_sOriginalQuantityColumn) = 0
                    End If
                    ' Here the stored field holds the original total and QtyBase the current
                    ' quantity, so allocated is their difference: stored 10 and QtyBase 4 give
                    ' Allocated 6.
                    drNewRow.Item(const_sAllocatedQuantityColumn) = drNewRow.Item(const_sOriginalQuantityColumn) - CInt(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), "QtyBase"))
                Else
                    ' Without bChangeQuantities the roles swap: QtyBase is the original and the
                    ' stored field holds the allocated amount, or 0 when empty.
                    drNewRow.Item(const_sOriginalQuantityColumn) = hitQW.GetActiveLineItemValue(CInt(sSelected(y)), "QtyBase")
                    If Not String.IsNullOrEmpty(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"))) Then
                        If IsNumeric(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField"))) Then
                            'Line has already been allocated before
                            drNewRow.Item(const_sAllocatedQuantityColumn) = CInt(hitQW.GetActiveLineItemValue(CInt(sSelected(y)), confMain.GetOption("dsAllocatedQuantityField")))
                        Else
                            um.ErrorMessage("Invalid Allocated Quantity(" & confMain.GetOption("dsAllocatedQuantityField") & ") value for line " & (CInt(sSelected(y)) + 1).ToString & ".")
                            bContinue = False
                            Exit For
                        End If
                    Else
                        'Line hasn't been allocated before
                        drNewRow.Item(const_sAllocatedQuantityColumn) = 0
                    End If
                End If
                If bContinue Then
                    ' Example: Original 10 and Allocated 6 give Remaining 4, which is also the
                    ' default transfer when dsDefaultGridQuantityUnAllocated is set.
                    drNewRow.Item(const_sRemainingQuantityColumn) = drNewRow.Item(const_sOriginalQuantityColumn) - drNewRow.Item(const_sAllocatedQuantityColumn)

                    ' The default transfer cell is 0, the remaining amount, or blank; a row left
                    ' blank is skipped by btnOk_Click.
                    If bGridDefaultZero Or bGridDefaultUnAllocated Then
                        If bGridDefaultZero Then
                            'Zero Quanitties
                            drNewRow.Item(const_sQuantityTransferColumn) = 0
                        Else
                            'Un-Allocate Quanitties
                            drNewRow.Item(const_sQuantityTransferColumn) = drNewRow.Item(const_sRemainingQuantityColumn)
                        End If
                    Else
                        'Default blank
                        drNewRow.Item(const_sQuantityTransferColumn) = ""
                    End If

                    dtTable.Rows.Add(drNewRow)
                End If

            Else
                'Note non product type lines
                iReturn(CInt(sSelected(y))) = 1

            End If

        Next

        If bContinue = True Then
            ds.Tables.Add(dtTable)
            dgvMain.DataSource = ds.Tables(0)

            ' Count - 2 stops before the last column, Quantity To Transfer, so it is the only one
            ' the user can edit.
            For x = 0 To dgvMain.Columns.Count - 2
                dgvMain.Columns(x).ReadOnly = True
            Next

            modMain.pbar.Hide()

        End If

    End Sub

    ''' <summary>
    ''' Checks each grid row's transfer quantity into iReturn. The first non-numeric or
    ''' over-allocated value shows a message and stops without hiding, so the user can correct it
    ''' and click again.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim bContinue As Boolean = True
        Dim bValueExists As Boolean = False
        Dim iRowCounter As Integer

        For iRowCounter = 0 To dgvMain.RowCount - 1
            ' Every click sets each row afresh, so a quantity cleared since an earlier click is
            ' not kept. Blank cells are skipped and leave iReturn at its default.
            iReturn(CInt(dgvMain.Rows(iRowCounter).Cells(const_sLineNumberColumn).Value) - 1) = -1
            If Not String.IsNullOrEmpty(CStr(dgvMain.Rows(iRowCounter).Cells(const_sQuantityTransferColumn).Value)) Then
                If IsNumeric(dgvMain.Rows(iRowCounter).Cells(const_sQuantityTransferColumn).Value) Then
                    ' A numeric value below iMinimumQuantity gets no message and leaves that slot
                    ' at -1.
                    If CInt(dgvMain.Rows(iRowCounter).Cells(const_sQuantityTransferColumn).Value) >= iMinimumQuantity Then
                        ' Transfer plus allocated may not exceed original: with Original 10 and
                        ' Allocated 6, a transfer of 4 is accepted and 5 is rejected.
                        If CInt(dgvMain.Rows(iRowCounter).Cells(const_sQuantityTransferColumn).Value) + CInt(dgvMain.Rows(iRowCounter).Cells(const_sAllocatedQuantityColumn).Value) <= CInt(dgvMain.Rows(iRowCounter).Cells(const_sOriginalQuantityColumn).Value) Then
                            iReturn(CInt(dgvMain.Rows(iRowCounter).Cells(const_sLineNumberColumn).Value) - 1) = CInt(dgvMain.Rows(iRowCounter).Cells(const_sQuantityTransferColumn).Value)
                            bValueExists = True
                        Else
                            um.ErrorMessage("Invalid Quantity value for line " & dgvMain.Rows(iRowCounter).Cells(const_sLineNumberColumn).Value.ToString & "." & vbNewLine & vbNewLine & "The Allocated Quantity and the Quantity specified are greater than the Original Quantity.")
                            bContinue = False
                            Exit For

                        End If
                    End If
                Else
                    um.ErrorMessage("Invalid Quantity value for line " & dgvMain.Rows(iRowCounter).Cells(const_sLineNumberColumn).Value.ToString & "." & vbNewLine & vbNewLine & "Please check and try again.")
                    bContinue = False
                    Exit For

                End If
            End If
        Next

        If bContinue Then
            ' At least one accepted quantity is needed; otherwise the form stays open and bReturn
            ' stays False.
            If Not bValueExists Then
                um.ErrorMessage("No Lines have been set to transfer to the new document." & vbNewLine & vbNewLine & "Please enter a valid quantity for the lines you would like to transfer.")
                bContinue = False
            Else
                bReturn = True
                ' Hide rather than Close keeps the form, and with it iQuantities, readable by the
                ' caller.
                Me.Hide()
            End If
        End If

    End Sub

    ''' <summary>
    ''' iReturn is left as it stands, so the caller relies on bCompleted being False here.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        bReturn = False
        Me.Hide()
    End Sub
End Class
