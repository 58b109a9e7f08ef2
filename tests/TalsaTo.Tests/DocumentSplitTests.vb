''' <summary>
''' Document Split: its start (modMain) and frmLineSelect as the start joins them, over the
''' stand-in's sample document: selected lines 0 (LJ-4000, 10) and 2 (SW-2960, 4), and comment line 3.
''' </summary>
Public Class DocumentSplitTests
    Implements IDisposable

    Private Const TransferColumn As String = "Quantity To Transfer"
    Private ReadOnly um As New RecordingMessaging
    Private ReadOnly sData As String = StartQuoteWerks()
    Private ReadOnly sProgramOptions As String = Path.Combine(Here, "cit_main.xml")
    ''' <summary>
    ''' The shipped text of the program's cit_main.xml, read before any test copies other options
    ''' over it, so Dispose can restore it.
    ''' </summary>
    Private ReadOnly sShippedOptions As String = File.ReadAllText(sProgramOptions)

    Public Sub New()
        ' modMain's um is private and shared across runs; putting the recording instance there
        ' lets the tests read what Main would have shown.
        SetField(GetType(TalsaTo_DocumentSplit.modMain), "um", um)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(sProgramOptions, sShippedOptions)
        Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", Nothing)
    End Sub

    Private Function Value(ByVal row As Integer, ByVal field As String) As String
        ' A new automation object on each call loads the data file as last saved, so this reads
        ' what Main wrote.
        Return New hit.QW.Application().GetActiveLineItemValue(row, field)
    End Function

    Private Shared Function Grid(ByVal frm As Form) As DataGridView
        Return Find(Of DataGridView)(frm, "dgvMain")
    End Function

    ''' <summary>Runs the program; act fills in the dialog and reads it.</summary>
    Private Sub Run(ByVal act As Action(Of TalsaTo_DocumentSplit.frmLineSelect))
        RunWithDialog(AddressOf TalsaTo_DocumentSplit.modMain.Main, act)
    End Sub

    ''' <summary>Original, Allocated and Remaining of a grid row, as "10/3/7".</summary>
    Private Shared Function Figures(ByVal row As DataGridViewRow) As String
        Return row.Cells("Original Quantity").Value & "/" & row.Cells("Allocated Quantity").Value & "/" & row.Cells("Remaining Quantity").Value
    End Function

    <Fact>
    Public Sub ATransferIsRecordedAsAllocatedAndShownOnTheNextRun()
        Dim sShown As String = Nothing
        Run(Sub(frm)
                sShown = String.Join(",", Grid(frm).Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("Line Number").Value & " " & r.Cells("Manufacturer Part #").Value & " " & Figures(r)))
                Grid(frm).Rows(0).Cells(TransferColumn).Value = "3"
                Click(frm, "btnOk_Click")
            End Sub)

        Assert.Equal("1 LJ-4000 10/0/10,3 SW-2960 4/0/4", sShown)
        ' Main adds the transfer to the allocated field: Val("") + 3 = 3, while QtyBase stays at
        ' 10.
        Assert.Equal("3", Value(0, "CustomNumber02"))
        Assert.Equal("10", Value(0, "QtyBase"))
        Assert.Equal("", Value(2, "CustomNumber02"))
        Run(Sub(frm)
                sShown = Figures(Grid(frm).Rows(0))
                Click(frm, "btnCancel_Click")
            End Sub)
        ' On the next run, Allocated is 3 and Remaining is 10 − 3 = 7.
        Assert.Equal("10/3/7", sShown)
        Assert.Empty(um.Messages)
    End Sub

    <Fact>
    Public Sub WithChangeQuantitiesATransferLowersQtyBase()
        File.Copy(Options("dsChangeQuantities", "True"), sProgramOptions, True)
        Dim sShown As String = Nothing
        Run(Sub(frm)
                sShown = Figures(Grid(frm).Rows(0))
                Grid(frm).Rows(0).Cells(TransferColumn).Value = "4"
                Click(frm, "btnOk_Click")
            End Sub)

        Assert.Equal("10/0/10", sShown)
        ' With the option, Main lowers QtyBase instead: 10 − 4 = 6.
        Assert.Equal("6", Value(0, "QtyBase"))
        ' CustomNumber02 then holds each listed line's former QtyBase, 10 and 4.
        Assert.Equal("10", Value(0, "CustomNumber02"))
        Assert.Equal("4", Value(2, "CustomNumber02"))
        Run(Sub(frm)
                sShown = Figures(Grid(frm).Rows(0))
                Click(frm, "btnCancel_Click")
            End Sub)
        Assert.Equal("10/4/6", sShown)
    End Sub

    <Fact>
    Public Sub AQuantityClearedAfterARefusedOkIsNotTransferred()
        Run(Sub(frm)
                Grid(frm).Rows(0).Cells(TransferColumn).Value = "3"
                Grid(frm).Rows(1).Cells(TransferColumn).Value = "many"
                Click(frm, "btnOk_Click")
                Grid(frm).Rows(0).Cells(TransferColumn).Value = ""
                Grid(frm).Rows(1).Cells(TransferColumn).Value = "2"
                Click(frm, "btnOk_Click")
            End Sub)

        Assert.Equal("", Value(0, "CustomNumber02"))
        Assert.Equal("2", Value(2, "CustomNumber02"))
        Assert.Equal("Error: Invalid Quantity value for line 3." & vbNewLine & vbNewLine & "Please check and try again.", um.Messages.Single())
    End Sub

    <Fact>
    Public Sub CancelRecordsNothing()
        Dim sBefore As String = File.ReadAllText(sData)
        Run(Sub(frm)
                Grid(frm).Rows(0).Cells(TransferColumn).Value = "3"
                Click(frm, "btnCancel_Click")
            End Sub)

        ' Cancel leaves the data file byte for byte as it was.
        Assert.Equal(sBefore, File.ReadAllText(sData))
    End Sub

    <Fact>
    Public Sub LinesThatCannotBeListedEndTheProgramWithAMessage()
        ReplaceInFile(sData, "SelectedRows=""0,2,3""", "SelectedRows=""""")
        ' An empty SelectedRows makes the program fail with "No Lines Selected".
        TalsaTo_DocumentSplit.modMain.Main()
        ReplaceInFile(sData, "SelectedRows=""""", "SelectedRows=""0,2,3""")
        Call New hit.QW.Application().SetActiveDocValue(2, "CustomNumber02", "two")
        ' A non-numeric allocated value leaves pbar showing, so Main stops before the dialog and
        ' only the form's own error is shown.
        TalsaTo_DocumentSplit.modMain.Main()

        Assert.Equal({"Fatal: TalsaTo-Workflow Document Split failed." & vbNewLine & vbNewLine & "No Lines Selected",
                      "Error: Invalid Allocated Quantity(CustomNumber02) value for line 3."}, um.Messages)
    End Sub

    <Theory>
    <InlineData("False", "False", "")>
    <InlineData("True", "True", "0")>
    <InlineData("False", "True", "7")>
    Public Sub TheGridDefaultsTheQuantityToTransferAsTheOptionsSay(ByVal zero As String, ByVal unallocated As String, ByVal expected As String)
        Call New hit.QW.Application().SetActiveDocValue(0, "CustomNumber02", "3")
        ' frmLineSelect reports through modMain's shared pbar, so a form built without Main needs
        ' one set first.
        TalsaTo_DocumentSplit.modMain.pbar = New hit.QW.frmProgress
        Dim conf As New hit.Shared.Config.Settings(Options("dsDefaultGridQuantityZero", zero, "dsDefaultGridQuantityUnAllocated", unallocated))

        Dim frm As New TalsaTo_DocumentSplit.frmLineSelect(New hit.QW.Application, conf, um, False)

        Assert.Equal(expected, Grid(frm).Rows(0).Cells(TransferColumn).Value)
    End Sub

    <Theory>
    <InlineData("8", "Error: Invalid Quantity value for line 1." & vbCrLf & vbCrLf & "The Allocated Quantity and the Quantity specified are greater than the Original Quantity.")>
    <InlineData("many", "Error: Invalid Quantity value for line 1." & vbCrLf & vbCrLf & "Please check and try again.")>
    <InlineData("0", "Error: No Lines have been set to transfer to the new document." & vbCrLf & vbCrLf & "Please enter a valid quantity for the lines you would like to transfer.")>
    Public Sub OkRefusesQuantitiesThatCannotBeTransferred(ByVal quantity As String, ByVal expected As String)
        Call New hit.QW.Application().SetActiveDocValue(0, "CustomNumber02", "3")
        TalsaTo_DocumentSplit.modMain.pbar = New hit.QW.frmProgress
        Dim frm As New TalsaTo_DocumentSplit.frmLineSelect(New hit.QW.Application, New hit.Shared.Config.Settings(sProgramOptions), um, False)
        Grid(frm).Rows(0).Cells(TransferColumn).Value = quantity

        ' With 3 of 10 already allocated, 8 is refused because 3 + 8 = 11 is more than 10.
        Click(frm, "btnOk_Click")

        Assert.Equal(expected, um.Messages.Single())
        ' bCompleted stays False, so Main would write nothing.
        Assert.False(frm.bCompleted)
    End Sub

End Class
