''' <summary>
''' A search screen for documents that uses up to ten configurable filter slots and opens the rows
''' the user picks. On load, Initialise checks that the host application is running and registered,
''' loads the configuration into confMain, and maps pipe-separated option lists onto objFilters and
''' onto the numbered controls inside grpSearch. Find builds a SELECT from the grid-field options,
''' adds a WHERE clause from the filled-in slots and an ORDER BY, then fills dgvSearch and styles it
''' through FormatGrid. Open and double-click send the DocID of each selected row to the host until
''' its open-document limit is reached. Every later handler reads confMain and objFilters, so it
''' depends on Initialise having filled them first.
''' </summary>
Public Class frmOpen


#Region "Module Level Declarations: Constants"

    ''' <summary>
    ''' Separator for every multi-value configuration option, where each entry belongs to one filter
    ''' slot or grid column by position; for example "Doc No|Customer" splits into two entries.
    ''' </summary>
    Private Const pcstrSplitCharacter As String = "|"
    Private Const pcstrStatusDefault As String = "Ready."
    ''' <summary>
    ''' Control-name prefixes; a slot index formatted as two digits is appended, so slot 3 drives
    ''' lblField03, txtField03 and cboFilter03 inside grpSearch.
    ''' </summary>
    Private Const pcstrFilterLabel As String = "lblField"
    Private Const pcstrFilterTextbox As String = "txtField"
    Private Const pcstrFilterCombobox As String = "cboFilter"
    ''' <summary>
    ''' Slot range bounds: the loops run to pcintFilterUBound while objFilters is sized from
    ''' pcintNumFilters, so these three values must stay consistent (0 to 9 is ten slots).
    ''' </summary>
    Private Const pcintFilterLBound As Integer = 0
    Private Const pcintFilterUBound As Integer = 9
    Private Const pcintNumFilters As Integer = 10


#End Region

#Region "Module Level Declarations: Other"

    ''' <summary>
    ''' Set from the result of Initialise; while it is False, FormClosing skips the confirmation, so
    ''' a failed start closes without asking.
    ''' </summary>
    Private bShowCloseMsg As Boolean = False
    Private um As New hit.Shared.Response.UserMessaging
    ''' <summary>
    ''' Assigned in Initialise and read by the Find, grid-building and formatting methods, which
    ''' therefore assume initialisation got past the configuration stage.
    ''' </summary>
    Private confMain As hit.Shared.Config.Settings
    ''' <summary>
    ''' One entry per slot. In-use slots are filled from index 0 upward with no gaps, which is why
    ''' the reset and WHERE loops stop at the first slot whose blnInUse is False.
    ''' </summary>
    Private objFilters(pcintNumFilters - 1) As Filter

    ''' <summary>
    ''' Holds one filter slot: the names of the controls it drives, its caption, its database field
    ''' and data type, whether a filter-type dropdown is shown (blnFilter), and that dropdown's
    ''' default value (strFilter).
    ''' </summary>
    Public Structure Filter
        Dim blnInUse As Boolean
        Dim strLabel As String
        Dim strTextbox As String
        Dim strCombobox As String
        Dim strCaption As String
        Dim strField As String
        Dim strDataType As String
        Dim blnFilter As Boolean
        Dim strFilter As String
    End Structure

#End Region


#Region "Private Methods"

    ''' <summary>
    ''' Returns True only when every stage passes. Each failure throws, the outer Catch shows the
    ''' reason as a fatal message, and Finally copies blnProceed into the result, so any exception
    ''' yields False.
    ''' </summary>
    Private Function Initialise() As Boolean
        Dim blnReturn As Boolean = False
        Dim blnProceed As Boolean = True

        Try
            SetStatusBarText("Initialising...")

            Dim qwlic As New hit.Shared.Registration.QWlicense
            Dim cit_reg_control As hit.Shared.Registration.Control

            ' The registration control is built only while the host reports that it is running;
            ' otherwise the exception ends initialisation here.
            If qwlic.IsRunning Then
                cit_reg_control = New hit.Shared.Registration.Control("QWDO", True, qwlic.getLicenseKey(), qwlic.getLoggedUser(), qwlic.getQWUserCount(), qwlic.getInstallPath())
            Else
                'QuoteWerks not running
                blnProceed = False
                Throw New Exception("Registration check failed, could not connect to QuoteWerks.")
            End If

            If blnProceed Then
                SetStatusBarText("Checking registration...")
                ' Any status value of 10 or more is treated as a failed registration.
                If cit_reg_control.getRegistrationStatus() >= 10 Then
                    blnProceed = False
                    Throw New Exception("Registration check failed.")
                End If
            End If

            If blnProceed Then

                SetStatusBarText("Loading configuration...")
                Try
                    ' Uses the configured file name when one is set, otherwise cit_main.xml in the
                    ' application folder. If Initialised comes back False, no exception is raised:
                    ' the option loops are skipped and False is returned, so the load handler's
                    ' message is the only notice.
                    confMain = New hit.Shared.Config.Settings(IIf(String.IsNullOrEmpty(My.Settings.ConfigFileNameMain), My.Application.Info.DirectoryPath & "\cit_main.xml", My.Settings.ConfigFileNameMain))
                    blnProceed = confMain.Initialised
                Catch ex As Exception
                    blnProceed = False
                    ' Re-throws with context so the outer Catch can show the underlying message.
                    Throw New Exception("Retrieving the configuration settings failed: " & ex.Message)
                End Try

            End If

            If blnProceed Then

                'Get options
                Dim strCaptions As String = confMain.GetOption("DOCaptions")
                ' All five lists are indexed by the same slot number. The caption list decides how
                ' many slots are used, so the other lists need at least as many entries; more than
                ' ten captions causes an index error that the outer Catch turns into a failed
                ' start. An empty option still splits into one empty entry.
                Dim strCaptionList() As String = strCaptions.Split(pcstrSplitCharacter)

                Dim strFields As String = confMain.GetOption("DOFields")
                Dim strFieldList() As String = strFields.Split(pcstrSplitCharacter)

                Dim strDataTypes As String = confMain.GetOption("DODataTypes")
                Dim strDataTypeList() As String = strDataTypes.Split(pcstrSplitCharacter)

                Dim strFilters As String = confMain.GetOption("DOUseFilters")
                Dim strFilterList() As String = strFilters.Split(pcstrSplitCharacter)

                Dim strFilterTypes As String = confMain.GetOption("DOFilterTypes")
                Dim strFilterTypesList() As String = strFilterTypes.Split(pcstrSplitCharacter)

                Dim intCnt As Integer
                Dim strArraySuffix As String

                'Populate fields in use
                Dim intUBound As Integer = strCaptionList.GetUpperBound(0)
                For intCnt = 0 To intUBound
                    strArraySuffix = intCnt.ToString("00")

                    'Filter object
                    objFilters(intCnt).blnInUse = True
                    objFilters(intCnt).strLabel = pcstrFilterLabel & strArraySuffix
                    objFilters(intCnt).strTextbox = pcstrFilterTextbox & strArraySuffix
                    objFilters(intCnt).strCombobox = pcstrFilterCombobox & strArraySuffix
                    objFilters(intCnt).strCaption = strCaptionList(intCnt)
                    objFilters(intCnt).strField = strFieldList(intCnt)
                    objFilters(intCnt).strDataType = strDataTypeList(intCnt)
                    ' Boolean.Parse accepts only "True" or "False" (case-insensitive); any other
                    ' text throws and fails the whole initialisation.
                    objFilters(intCnt).blnFilter = Boolean.Parse(strFilterList(intCnt))
                    objFilters(intCnt).strFilter = strFilterTypesList(intCnt)

                    'Label
                    Me.Controls("grpSearch").Controls(objFilters(intCnt).strLabel).Text = objFilters(intCnt).strCaption

                    'Filter type dropdown
                    Me.Controls("grpSearch").Controls(objFilters(intCnt).strCombobox).Visible = objFilters(intCnt).blnFilter
                    If objFilters(intCnt).blnFilter Then
                        ' Preselects the configured default filter type; btnReset_Click restores
                        ' the same value.
                        Me.Controls("grpSearch").Controls(objFilters(intCnt).strCombobox).Text = objFilters(intCnt).strFilter
                    End If

                Next intCnt

                'Hide fields not in use
                For intCnt = (intUBound + 1) To pcintNumFilters - 1
                    strArraySuffix = intCnt.ToString("00")

                    'Filter object
                    objFilters(intCnt).blnInUse = False
                    ' Control names are still stored for unused slots, but only in-use slots are
                    ' read afterwards.
                    objFilters(intCnt).strLabel = pcstrFilterLabel & strArraySuffix
                    objFilters(intCnt).strTextbox = pcstrFilterTextbox & strArraySuffix
                    objFilters(intCnt).strCombobox = pcstrFilterCombobox & strArraySuffix

                    'Label
                    Me.Controls("grpSearch").Controls(objFilters(intCnt).strLabel).Visible = False

                    'Filter textbox
                    Me.Controls("grpSearch").Controls(objFilters(intCnt).strTextbox).Visible = False

                    'Filter type dropdown
                    Me.Controls("grpSearch").Controls(objFilters(intCnt).strCombobox).Visible = False
                Next intCnt

            End If

            SetStatusBarText(pcstrStatusDefault)

        Catch ex As Exception
            blnProceed = False
            um.FatalErrorMessage("Initialising the TalsaTo-Workflow Document Open screen failed. Please check the TalsaTo Configuration utility and try again." & vbNewLine & vbNewLine & ex.Message)
        Finally
            blnReturn = blnProceed
        End Try

        Return blnReturn
    End Function

#End Region

    ''' <summary>
    ''' Empty text hides the status label, and omitting the argument shows the default "Ready."
    ''' text.
    ''' </summary>
    Private Sub SetStatusBarText(Optional ByRef sText As String = pcstrStatusDefault)
        tssStatus.Text = sText
        tssStatus.Visible = Not String.IsNullOrEmpty(sText)
    End Sub

    Private Sub frmOpen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt only appears after a successful start; answering No cancels the close.
        If bShowCloseMsg Then
            If um.YesNoMessage("Are you sure you want to exit the TalsaTo-Workflow Document Open screen?") = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.Cursor = Cursors.WaitCursor
            ' The designer caption acts as a format string whose {0}, {1} and {2} placeholders
            ' receive the major, minor and build numbers.
            Me.Text = String.Format(Me.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
            ' The same result arms the closing prompt. On failure it stays False, so Me.Close
            ' passes through FormClosing without a confirmation.
            bShowCloseMsg = Initialise()
            If Not bShowCloseMsg Then
                um.ErrorMessage("Initialisation failed. The TalsaTo-Workflow Document Open screen will now close.")
                Me.Close()
            End If

        Catch ex As Exception
            um.FatalErrorMessage("An error occurred starting the TalsaTo-Workflow Document Open screen." & vbNewLine & vbNewLine & ex.Message)

        Finally
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the value box of each in-use slot and restores its default filter type; hidden slots
    ''' are left alone.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Dim intCnt As Integer
        For intCnt = 0 To pcintFilterUBound
            If Not objFilters(intCnt).blnInUse Then Exit For

            'Clear textbox
            Me.Controls("grpSearch").Controls(objFilters(intCnt).strTextbox).Text = ""

            'Reset filter type dropdown
            If objFilters(intCnt).blnFilter Then
                Me.Controls("grpSearch").Controls(objFilters(intCnt).strCombobox).Text = objFilters(intCnt).strFilter
            End If
        Next intCnt
    End Sub

    ''' <summary>
    ''' Connection settings are read from configuration on every search, so configuration changes
    ''' apply to the next Find without a restart.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click

        Try

            SetStatusBarText("Finding Documents, please wait...")
            Me.Cursor = Cursors.WaitCursor

            'Instantiate QW layer
            Dim strQWEdition As String = confMain.GetOption("QWEdition")
            ' The option is converted implicitly to Boolean, so it must hold text that converts,
            ' such as "True" or "False".
            Dim blnQWIsOnSQL As Boolean = confMain.GetOption("QWIsOnSQL")
            Dim strQWDBServer As String = confMain.GetOption("QWDBServer")
            Dim strQWDBLogon As String = confMain.GetOption("QWDBLogon")
            Dim strQWDBPassword As String = confMain.GetOption("QWDBPassword")
            Dim strQWDBName As String = confMain.GetOption("QWDBName")
            Dim strQWDBOwner As String = confMain.GetOption("QWDBOwner")
            Dim strQWDBTimeOut As String = confMain.GetOption("QWDBTimeout")
            Dim objQW As New hit.QW.Database(strQWEdition, blnQWIsOnSQL, strQWDBServer, strQWDBLogon, strQWDBPassword, strQWDBName, strQWDBOwner, strQWDBTimeOut)

            'Get SQL
            Dim strSQL As String

            ' DocID must stay the first column: FormatGrid hides column 0 and OpenDocuments reads
            ' the cell named DocID. DISTINCT removes the repeated rows that the join to
            ' DocumentItems produces, one per item, wherever the selected columns are the same.
            strSQL = "SELECT DISTINCT DH.[ID] AS DocID"
            strSQL &= GetSQLFields()
            strSQL &= " FROM DocumentHeaders AS DH"
            strSQL &= " INNER JOIN DocumentItems AS DI"
            strSQL &= " ON (DH.[ID] = DI.DocID)"
            strSQL &= GetSQLWhere(objQW)
            strSQL &= GetSQLOrderBy()

            'Fill dataset
            Dim dssearch As DataSet
            ' GetDataset fills dssearch under the table name "Docs", which the grid binding and
            ' row count below read back.
            If objQW.GetDataset(dssearch, "Docs.mdb", "Docs", strSQL) Then

                'Load datagridview
                dgvSearch.DataSource = dssearch.Tables("Docs")

                'Format grid
                FormatGrid()

                'Display 'X Documents Found'
                SetStatusBarText(dssearch.Tables("Docs").Rows.Count.ToString("#,##0") & " Documents Found")

            End If

        Catch ex As Exception
            ' After an error the status returns to Ready and the grid keeps its previous results.
            um.FatalErrorMessage("An error occurred finding Documents in QuoteWerks." & vbNewLine & vbNewLine & ex.Message)
            SetStatusBarText(pcstrStatusDefault)

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Builds the select list from DOGridFields, giving each field an alias from DOGridCaptions by
    ''' position. For example "DH.DocNo|DH.Total" with "Doc No|Total" gives ",DH.DocNo AS [Doc
    ''' No],DH.Total AS [Total]". The leading comma follows DocID, and the caption list needs at
    ''' least as many entries.
    ''' </summary>
    Private Function GetSQLFields()
        GetSQLFields = ""

        Dim intloopcnt As Integer

        'Get options
        Dim strGridFields As String = confMain.GetOption("DOGridFields")
        Dim strGridCaptions As String = confMain.GetOption("DOGridCaptions")
        Dim strGridFieldList() As String = strGridFields.Split(pcstrSplitCharacter)
        Dim strGridCaptionList() As String = strGridCaptions.Split(pcstrSplitCharacter)

        'Create SQL
        For intloopcnt = strGridFieldList.GetLowerBound(0) To strGridFieldList.GetUpperBound(0)
            GetSQLFields &= "," & strGridFieldList(intloopcnt) & " AS [" & strGridCaptionList(intloopcnt) & "]"
        Next intloopcnt

    End Function

    ''' <summary>
    ''' Adds one parenthesised condition, followed by AND, for each in-use slot that has text.
    ''' objQW.GetSQLExpression builds the condition from the slot's blnFilter flag, the selected
    ''' filter type, the field and the typed value. Empty slots add nothing.
    ''' </summary>
    Private Function GetSQLWhere(ByRef objQW As hit.QW.Database) As String
        GetSQLWhere = " WHERE"

        Dim intCnt As Integer
        Dim strFilterValue As String
        Dim strFilterType As String

        For intCnt = 0 To pcintFilterUBound
            If Not objFilters(intCnt).blnInUse Then Exit For

            strFilterValue = Me.Controls("grpSearch").Controls(objFilters(intCnt).strTextbox).Text
            strFilterType = Me.Controls("grpSearch").Controls(objFilters(intCnt).strCombobox).Text

            If Not String.IsNullOrEmpty(strFilterValue) Then
                GetSQLWhere &= " (" & objQW.GetSQLExpression(objFilters(intCnt).blnFilter, strFilterType, objFilters(intCnt).strField, strFilterValue) & ") AND"
            End If
        Next intCnt

        ' If no condition was added, the text is still " WHERE" and an empty string is returned.
        ' Example: two filled slots give " WHERE (a) AND (b) AND", and the trailing " AND" is cut
        ' off.
        If GetSQLWhere.Length <= " WHERE".Length Then
            GetSQLWhere = ""
        Else
            'Remove last " AND"
            Return Strings.Left(GetSQLWhere, GetSQLWhere.Length - " AND".Length)
        End If

    End Function

    ''' <summary>
    ''' Sorts by every grid field in configured order; for example "A|B" builds " ORDER BY A,B," and
    ''' the trailing comma is removed.
    ''' </summary>
    Private Function GetSQLOrderBy() As String
        Dim intloopcnt As Integer
        GetSQLOrderBy = " ORDER BY "

        'Get options
        Dim strGridFields As String = confMain.GetOption("DOGridFields")
        Dim strGridFieldList() As String = strGridFields.Split(pcstrSplitCharacter)

        'Create SQL
        For intloopcnt = strGridFieldList.GetLowerBound(0) To strGridFieldList.GetUpperBound(0)
            GetSQLOrderBy &= strGridFieldList(intloopcnt) & ","
        Next intloopcnt

        'Remove last ","
        Return Strings.Left(GetSQLOrderBy, GetSQLOrderBy.Length - ",".Length)

    End Function

    ''' <summary>
    ''' Column 0 is DocID, so alignment entry i styles grid column i+1. The alignment list drives
    ''' the loop, so the format list and the grid must have at least that many columns.
    ''' </summary>
    Private Sub FormatGrid()
        Dim intloopcnt As Integer
        Dim intColIndex As Integer

        'Hide DocID column
        dgvSearch.Columns(0).Visible = False

        'Get options
        Dim strGridAlignments As String = confMain.GetOption("DOGridAlignments")
        Dim strGridFormats As String = confMain.GetOption("DOGridFormats")
        Dim strGridAlignmentList() As String = strGridAlignments.Split(pcstrSplitCharacter)
        Dim strGridFormatList() As String = strGridFormats.Split(pcstrSplitCharacter)

        'Format columns
        For intloopcnt = strGridAlignmentList.GetLowerBound(0) To strGridAlignmentList.GetUpperBound(0)
            intColIndex = intloopcnt + 1

            ' Turns off auto-sizing for each configured column.
            dgvSearch.Columns(intColIndex).AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            'Alignment
            If Not String.IsNullOrEmpty(strGridAlignmentList(intloopcnt)) Then
                dgvSearch.Columns(intColIndex).DefaultCellStyle.Alignment = GetDGVAlignment(strGridAlignmentList(intloopcnt))
            End If

            'Format
            If Not String.IsNullOrEmpty(strGridFormatList(intloopcnt)) Then
                dgvSearch.Columns(intColIndex).DefaultCellStyle.Format = strGridFormatList(intloopcnt)
            End If
        Next intloopcnt

    End Sub

    ''' <summary>
    ''' Matches exact, case-sensitive words. Any other text reaches the end without a Return and
    ''' yields the enum's zero value, NotSet.
    ''' </summary>
    Private Function GetDGVAlignment(ByRef strAlignment As String) As System.Windows.Forms.DataGridViewContentAlignment
        Select Case strAlignment
            Case "Left"
                Return DataGridViewContentAlignment.MiddleLeft
            Case "Right"
                Return DataGridViewContentAlignment.MiddleRight
            Case "Centre", "Center", "Middle"
                Return DataGridViewContentAlignment.MiddleCenter
        End Select
    End Function

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        OpenDocuments()
    End Sub

    Private Sub dgvSearch_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSearch.CellDoubleClick
        OpenDocuments()
    End Sub

    ''' <summary>
    ''' Checks the open-document limit before starting, then opens selected rows from top to bottom.
    ''' Finally resets the cursor and status bar, including after the early Exit Sub.
    ''' </summary>
    Private Sub OpenDocuments()
        Try
            SetStatusBarText("Opening Documents, please wait...")
            Me.Cursor = Cursors.WaitCursor

            Dim objQWApp As New hit.QW.Application
            ' Example: with a limit of 5, 3 documents already open and 4 rows selected, two
            ' documents open, the limit message appears, and the rest are skipped.
            If objQWApp.DocumentNumOpen < objQWApp.DocumentMaxOpenAllowed Then
                'Open each selected Document
                Dim intCnt As Integer
                Dim strDocID As String
                For intCnt = 0 To (dgvSearch.RowCount - 1)
                    If dgvSearch.Rows(intCnt).Selected Then
                        ' DocID is the column alias set in btnFind_Click, and its value is passed
                        ' to OpenDocument as a string.
                        strDocID = dgvSearch.Rows(intCnt).Cells("DocID").Value
                        objQWApp.OpenDocument(strDocID)
                        If objQWApp.DocumentNumOpen = objQWApp.DocumentMaxOpenAllowed Then
                            um.ErrorMessage("You have reached the maximum number of Open Documents allowed (" & objQWApp.DocumentMaxOpenAllowed.ToString() & ")." & vbNewLine & vbNewLine & "Select the QuoteWerks Window menu to see a list of the currently open Documents. Close those no longer required and try again.")
                            Exit Sub
                        End If
                    End If
                Next intCnt
            Else
                'Max open reached
                um.ErrorMessage("You cannot have more than " & objQWApp.DocumentMaxOpenAllowed.ToString() & " Documents open simultaneously." & vbNewLine & vbNewLine & "Select the QuoteWerks Window menu to see a list of the currently open Documents. Close those no longer required and try again.")
            End If

        Catch ex As Exception
            um.FatalErrorMessage("An error occurred opening Documents in QuoteWerks." & vbNewLine & vbNewLine & ex.Message)

        Finally
            Me.Cursor = Cursors.Default
            SetStatusBarText(pcstrStatusDefault)

        End Try
    End Sub

End Class
