Imports System.IO
Imports hit.Shared.Registration
Imports hit.Shared.Response
''' <summary>
''' Registration utility form. It shows the licence key and registration steps, fetches or resets
''' licence data through hit.Shared.Registration, and adds TalsaTo entries to the Tools menu file.
''' </summary>
Public Class frmRegistration
    Private lic As hit.Shared.Registration.License
    Private QWLic As hit.Shared.Registration.QWlicense
    Private um As New hit.Shared.Response.UserMessaging

    Private Sub frmRegistration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim QWSplash As Splash = Nothing
        Try
            QWSplash = New Splash()
            QWSplash.Show()
            QWSplash.Update()
            '' Set the window title with version number.
            Me.Text = String.Format(Me.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
            '' Open the Quoteworks environment
            QWLic = New hit.Shared.Registration.QWlicense()
            ' The License object is created even when QuoteWerks is not running; it uses whatever
            ' install path QWLic returns.
            lic = New hit.Shared.Registration.License(QWLic.getInstallPath)
            ' The seed and the Create Menu, Reset and Get License Info buttons are filled in or
            ' enabled only when QWLic reports IsRunning; otherwise those buttons stay disabled.
            If QWLic.IsRunning Then
                txtSeed.Text = QWLic.getLicenseKey
                btnCreateMenu.Enabled = True
                btnReset.Enabled = True
                btnUpdateLic.Enabled = True
            End If
            '' Set the product code dropdown to the first item
            cboProdCode.SelectedIndex = 0
        Catch ex As Exception
            um.FatalErrorMessage("An error occurred starting the " & My.Application.Info.ProductName & " utility." & vbCrLf & vbCrLf & ex.Message)
        Finally
            QWSplash.Close()
        End Try

    End Sub
    
    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEmail.LinkClicked
        '' Use the default email program to send a registration email
        Try
            lblEmail.LinkVisited = True
            System.Diagnostics.Process.Start("mailto:support@softvendor-web.example?subject=TalsaTo-Workflow%20Registration")
        Catch ex As Exception
            um.ErrorMessage("Starting your email failed." & vbCrLf & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub btnClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipboard.Click
        '' Copy the seed key to the clipboard
        Try
            ' Clipboard failures, such as an empty seed, are ignored without a message.
            Clipboard.SetText(txtSeed.Text)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCreateMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateMenu.Click
        Try
            ' An empty module selection is raised as an exception so the same error dialog reports
            ' it.
            If Not String.IsNullOrEmpty(cboProdCode.Text) Then
                If WriteQWToolsMenu() Then
                    um.InformationMessage("TalsaTo menu options successfully added!" & vbCrLf & "Next time users start QuoteWerks, the new TalsaTo menu options will appear on the Tools menu." & vbCrLf & vbCrLf)
                End If
            Else
                Throw New Exception("Please select a Module")
            End If
        Catch ex As Exception
            um.FatalErrorMessage("Creating menu options failed." & vbCrLf & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites menuopts.add in the install folder. Lines that are not TalsaTo entries are kept,
    ''' and TalsaTo entries are dropped but remembered by their flag. All remembered modules plus
    ''' the chosen one are then written back in a fixed order: Document Open, Document Split, RFQ,
    ''' Validation, then the help lines. Returns False when the install path is empty or the file is
    ''' missing, and no message is shown in that case.
    ''' </summary>
    Private Function WriteQWToolsMenu() As Boolean

        Dim prodcode As String = getProductCode()
        Dim bValidation As Boolean = False
        Dim bRFQ As Boolean = False
        Dim bDocSplit As Boolean = False
        Dim bDocOpen As Boolean = False
        Dim bRetval As Boolean = False
        Dim sMenuFileName As String
        Try
            Dim iMenuOptionsCount As Integer = 0
            Dim sInstallPath As String = QWLic.getInstallPath()
            sMenuFileName = sInstallPath & "\menuopts.add"
            If sInstallPath <> "" AndAlso File.Exists(sMenuFileName) Then 'open the Qwtools menu file
                Dim sLine As String
                Dim bIgnoreLine As Boolean = False
                Dim bHelpLine As Boolean = False
                Dim sMenuOptions() As String

                Using myfile As StreamReader = New StreamReader(sMenuFileName)
                    Do
                        ' The last read returns Nothing, which ends the loop; that value and any
                        ' blank lines are not copied.
                        sLine = myfile.ReadLine()
                        bIgnoreLine = False
                        bHelpLine = False


                        If Not String.IsNullOrEmpty(sLine) Then
                            ' Help lines are never copied; they are written again after the module
                            ' entries. The comparison ignores case.
                            If String.Compare(Strings.Left(sLine, 29), "TalsaTo-Workflow Offline Help", True) = 0 Or String.Compare(Strings.Left(sLine, 28), "TalsaTo-Workflow Online Help", True) = 0 Then
                                bHelpLine = True 'do not copy help lines as these have traditionally been added by the user and may differ from the standard.
                            End If

                            If Not bHelpLine Then 'only execute if not a help line
                                If String.Compare(Strings.Left(sLine, 24), "Start TalsaTo Validation", True) <> 0 Then
                                    bIgnoreLine = True
                                Else
                                    bValidation = True
                                    bHelpLine = True 'if validation has already been added then don't add it again
                                End If
                            End If

                            If Not bHelpLine Then 'only execute if not a help line
                                If Not (String.Compare(Strings.Left(sLine, 17), "Start TalsaTo RFQ", True) = 0 Or String.Compare(Strings.Left(sLine, 19), "Get Best RFQ prices", True) = 0 Or String.Compare(Strings.Left(sLine, 16), "Remove RFQ lines", True) = 0 Or String.Compare(Strings.Left(sLine, 12), "End RFQ mode", True) = 0) Then
                                    bIgnoreLine = True

                                Else 'catch all conditions for RFQ Lines
                                    bRFQ = True
                                    bHelpLine = True 'this line has already been added
                                    bIgnoreLine = False 'copy this line
                                End If
                            End If

                            If Not bHelpLine Then 'only execute if not a help line
                                If String.Compare(Strings.Left(sLine, 28), "Start TalsaTo Document Split", True) <> 0 Then
                                    bIgnoreLine = True
                                Else
                                    bDocSplit = True
                                    bHelpLine = True 'this line has already been added
                                    bIgnoreLine = False 'copy this line
                                End If
                            End If

                            If Not bHelpLine Then 'only execute if not a help line
                                If String.Compare(Strings.Left(sLine, 27), "Start TalsaTo Document Open", True) <> 0 Then
                                    bIgnoreLine = True
                                Else
                                    bDocOpen = True
                                    bHelpLine = True 'this line has already been added
                                    bIgnoreLine = False 'copy this line
                                End If
                            End If

                            ' Despite its name, bIgnoreLine is True for lines that match no
                            ' TalsaTo entry, and those are the lines that are copied.
                            If bIgnoreLine Then 'copy this line
                                ' The array grows by one element for each kept line.
                                ReDim Preserve sMenuOptions(iMenuOptionsCount)
                                sMenuOptions(iMenuOptionsCount) = sLine 
                                iMenuOptionsCount += 1
                            End If
                        End If

                    Loop Until sLine Is Nothing
                    myfile.Close()
                End Using
                ' When no line was kept, a "[Menu]" header is added so the rewritten file still
                ' has a section.
                If iMenuOptionsCount = 0 Then
                    ReDim Preserve sMenuOptions(iMenuOptionsCount)
                    sMenuOptions(iMenuOptionsCount) = "[Menu]" ' there are no existing options
                    iMenuOptionsCount += 1
                End If

                ' Collapses runs of "-=" separator lines; after a deletion the same index is
                ' checked again, so three in a row become one.
                Dim i As Integer = 1 'delete any existing dashes that have been added by the user
                Do While i <= (iMenuOptionsCount - 1)
                    If String.Compare(sMenuOptions(i), "-=") = 0 AndAlso String.Compare(sMenuOptions(i - 1), "-=") = 0 Then
                        ' After the delete, iMenuOptionsCount must stay equal to the array length.
                        sMenuOptions = Me.deleteArrayItem(sMenuOptions, i)
                        iMenuOptionsCount -= 1
                        i -= 1
                    End If
                    i += 1
                Loop

                ' write out the new menu options
                Using sw As StreamWriter = File.CreateText(sMenuFileName & ".new")

                    Dim bTopSeparatorWritten As Boolean = False
                    For i = 0 To iMenuOptionsCount - 1
                        sw.WriteLine(sMenuOptions(i))
                    Next
                    ' A module is written if it was already in the file or is the one chosen, so
                    ' running this again keeps earlier modules. For example, if Validation was
                    ' already present and RFQ is chosen, the output ends with "-=", the four RFQ
                    ' lines, "-=", Validation, "-=" and the two help lines.
                    If bDocOpen Or (prodcode = "QWDO") Then
                        ' A separator is added before the first TalsaTo entry only when the last
                        ' kept line is neither a separator nor the "[Menu]" header.
                        If String.Compare(sMenuOptions(iMenuOptionsCount - 1), "-=") <> 0 And String.Compare(sMenuOptions(iMenuOptionsCount - 1), "[Menu]") <> 0 Then
                            sw.WriteLine("-=") 'write separator between custom and standard options
                        End If
                        sw.WriteLine("Start TalsaTo Document Open=" & My.Application.Info.DirectoryPath & "\TalsaTo_DocumentOpen.exe")
                        bTopSeparatorWritten = True
                    End If
                    If bDocSplit Or (prodcode = "QWDS") Then
                        If Not bTopSeparatorWritten Then
                            If String.Compare(sMenuOptions(iMenuOptionsCount - 1), "-=") <> 0 And String.Compare(sMenuOptions(iMenuOptionsCount - 1), "[Menu]") <> 0 Then
                                sw.WriteLine("-=") 'write separator between custom and standard options
                            End If
                        Else
                            ' Later module blocks are always separated from the block before them.
                            sw.WriteLine("-=")
                        End If
                        sw.WriteLine("Start TalsaTo Document Split=" & My.Application.Info.DirectoryPath & "\TalsaTo-DocumentSplit.exe")
                        bTopSeparatorWritten = True
                    End If
                    If bRFQ Or (prodcode = "RFQ") Then
                        If Not bTopSeparatorWritten Then
                            If String.Compare(sMenuOptions(iMenuOptionsCount - 1), "-=") <> 0 And String.Compare(sMenuOptions(iMenuOptionsCount - 1), "[Menu]") <> 0 Then
                                sw.WriteLine("-=") 'write separator between custom and standard options
                            End If
                        Else
                            sw.WriteLine("-=")
                        End If
                        sw.WriteLine("Start TalsaTo RFQ=" & My.Application.Info.DirectoryPath & "\TalsaTo-RFQ.exe Start")
                        sw.WriteLine("Get Best RFQ prices=" & My.Application.Info.DirectoryPath & "\TalsaTo-RFQ.exe PricingComparison")
                        sw.WriteLine("Remove RFQ lines=" & My.Application.Info.DirectoryPath & "\TalsaTo-RFQ.exe RemoveRFQLines")
                        sw.WriteLine("End RFQ mode=" & My.Application.Info.DirectoryPath & "\TalsaTo-RFQ.exe Finish")
                        bTopSeparatorWritten = True
                    End If
                    If bValidation Or (prodcode = "WF") Then
                        If Not bTopSeparatorWritten Then
                            If String.Compare(sMenuOptions(iMenuOptionsCount - 1), "-=") <> 0 And String.Compare(sMenuOptions(iMenuOptionsCount - 1), "[Menu]") <> 0 Then
                                sw.WriteLine("-=") 'write separator between custom and standard options
                            End If
                        Else
                            sw.WriteLine("-=")
                        End If
                        sw.WriteLine("Start TalsaTo Validation=" & My.Application.Info.DirectoryPath & "\TalsaTo.exe")
                        bTopSeparatorWritten = True
                    End If
                    ' The help lines are written only when at least one module block was written.
                    If bTopSeparatorWritten Then
                        sw.WriteLine("-=")
                        sw.WriteLine("TalsaTo-Workflow Offline Help=" & My.Application.Info.DirectoryPath & "\Documentation\")
                        sw.WriteLine("TalsaTo-Workflow Online Help=http://www.softvendor-sw.example/support/")
                    End If

                    sw.Flush()
                    sw.Close()
                End Using

                ' The new file is written completely before the original is touched. The original
                ' is kept as ".old", replacing any earlier ".old". If any step throws, the catch
                ' below reports it and False is returned.
                If File.Exists(sMenuFileName & ".old") Then
                    File.Delete(sMenuFileName & ".old")
                End If
                File.Move(sMenuFileName, sMenuFileName & ".old")
                File.Move(sMenuFileName & ".new", sMenuFileName)

                bRetval = True
            End If
        Catch ex As Exception
            um.ErrorMessage("An error occurred reading from or writing to the QuoteWerks menu file '" & sMenuFileName & "'." & vbCrLf & "Please check that this file exists and that it is not in use and try again." & vbCrLf & vbCrLf & ex.Message)
        End Try
        Return bRetval
    End Function
    
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lblRegDoc_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblRegDoc.LinkClicked
        '' Show registration page
        Try
            lblRegDoc.LinkVisited = True
            System.Diagnostics.Process.Start("http://www.softvendor-web.example/register.aspx?p=CITWF")
            ' This hint is shown even when the browser started, because a pop-up blocker can still
            ' stop the page.
            um.InformationMessage("If your download does not open within the next few seconds then a pop-up blocker or firewall may be stopping it." & vbCrLf & "Please go to http://www.softvendor-web.example/ and click Register to complete the online registration form.")
        Catch ex As Exception
            um.ErrorMessage("Starting your internet browser failed." & vbCrLf & vbCrLf & "Please download the registration form from http://www.softvendor-com.example/support/TalsaTo%20Registration%20Information.doc")
        End Try
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
    '' Reset (delete) the existing TalsaTo registration information.
        Try
            ' The copy runs only if the delete returns True. If either call returns False, no
            ' message is shown.
            If lic.deleteRegInfoFile() AndAlso lic.copyRegInfoFile() Then
                um.InformationMessage(My.Application.Info.ProductName & " license details successfully reset!" & vbCrLf & vbCrLf & "Please now click the Get License Info button to refresh the license information from the TalsaTo License Server.")
            End If
        Catch ex As Exception
            um.FatalErrorMessage("Reseting the license information failed." & vbCrLf & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub btnUpdateLic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateLic.Click
        '' Call the user to register TalsaTo using the registration information
        Try
            Dim prodcode = getProductCode()

            If Not String.IsNullOrEmpty(prodcode) Then
                ' Control is always created with dbwrite set to True.
                Dim dbwrite As Boolean = True
                Dim licensekey As String = QWLic.getLicenseKey
                Dim user As String = QWLic.getLoggedUser
                Dim QWUserCount As Integer = QWLic.getQWUserCount
                Dim installpath As String = QWLic.getInstallPath
                Dim con As New hit.Shared.Registration.Control(prodcode, dbwrite, licensekey, user, QWUserCount, installpath)
                ' Holding Ctrl+Shift while clicking only shows the licence key and does not call
                ' getLicenseInfo.
                If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.ShiftKeyDown Then
                    If um.YesNoMessage("The primary License Key for this instance of QuoteWerks is '" & QWLic.getLicenseKey & "'." & vbCrLf & vbCrLf & "Would you like to copy this information to Windows to clipboard?") = MsgBoxResult.Yes Then
                        Clipboard.SetText(QWLic.getLicenseKey)
                    End If

                ElseIf con.getLicenseInfo < 10 Then
                    um.InformationMessage("TalsaTo was registered successfully!" & vbCrLf & vbCrLf & "Click the Create Menu button to add the TalsaTo menu items to the QuoteWerks Tools menu or the Close button to end.")

                Else
                    um.ErrorMessage("TalsaTo failed to register correctly." & vbCrLf & vbCrLf & "Please contact your software reseller or see the TalsaTo Knowledgebase at http://www.softvendor-sw.example/support/ for help on how to correct this problem.")
                End If
            Else
                Throw New Exception("Please select a Module")
            End If
        Catch ex As Exception
            um.FatalErrorMessage("Updating the license information failed." & vbCrLf & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the Module combo text to the product code used for licensing and for choosing menu
    ''' entries.
    ''' </summary>
    Private Function getProductCode() As String
        ' Any text not in the list, including text typed into the combo, maps to "WF".
        Dim prodcode As String = "WF"
        Select Case cboProdCode.Text
            Case "Validation"
                prodcode = "WF"
            Case "Request For Quote"
                prodcode = "RFQ"
            Case "Document Split"
                prodcode = "QWDS"
            Case "Document Open"
                prodcode = "QWDO"
        End Select

        Return prodcode
    End Function
    Private Function deleteArrayItem(ByRef sArray() As String, ByRef iDelete As Integer) As String()
        'Delete an object from an array, copy subsequent objects down one place in the array if necessary
        Dim iArraysize As Integer = sArray.GetUpperBound(0)
        Dim retval(iArraysize - 1) As String
        Dim iDown As Integer = 0
        For i = 0 To sArray.GetUpperBound(0)
            If i = iDelete Then
                iDown += 1
            Else
                retval(i - iDown) = sArray(i)
            End If
        Next
        Return retval

    End Function
End Class
