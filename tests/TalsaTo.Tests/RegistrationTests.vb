''' <summary>The TalsaTo Registration utility (LansaNix) driven through its own handlers.</summary>
Public Class RegistrationTests
    Implements IDisposable

    ''' <summary>
    ''' Collects every message the form would otherwise show. Start puts it into the form's private
    ''' um field, so each test checks message text instead of dialogs.
    ''' </summary>
    Private ReadOnly um As New RecordingMessaging
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own fresh copy of the
    ''' sample folder and an environment variable pointing at it.
    ''' </summary>
    Private ReadOnly sData As String = StartQuoteWerks()
    ''' <summary>
    ''' The menu file and the registration file both sit in the folder that holds the data file.
    ''' </summary>
    Private ReadOnly sInstall As String = Path.GetDirectoryName(sData)
    Private ReadOnly sMenuFile As String = Path.Combine(sInstall, "menuopts.add")
    Private frm As LansaNix.frmRegistration

    ''' <summary>
    ''' The recorder is set before Show, so anything the form reports while it loads on Show is
    ''' recorded.
    ''' </summary>
    Private Sub Start()
        frm = New LansaNix.frmRegistration
        SetField(frm, "um", um)
        frm.Show()
    End Sub

    ''' <summary>
    ''' Clearing the variable keeps a later test from seeing this test's data folder. Tests run one
    ''' at a time, so two tests never share the variable at once.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        frm.Dispose()
        Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", Nothing)
    End Sub

    <Fact>
    Public Sub StartShowsTheSeedAndEnablesTheButtonsWhenQuoteWerksRuns()
        Start()

        Assert.Equal("TalsaTo Registration utility v1.0.0", frm.Text)
        Assert.Equal("QW-5521-0097-3310", Find(Of TextBox)(frm, "txtSeed").Text)
        Assert.Equal("Document Open", Find(Of ComboBox)(frm, "cboProdCode").Text)
        Assert.True(Find(Of Button)(frm, "btnCreateMenu").Enabled And Find(Of Button)(frm, "btnReset").Enabled And Find(Of Button)(frm, "btnUpdateLic").Enabled)
        Assert.Empty(um.Messages)

        ' Click calls the private handler by name with no sender, so the copied seed can be read
        ' straight back from the clipboard.
        Click(frm, "btnClipboard_Click")
        Assert.Equal("QW-5521-0097-3310", Clipboard.GetText())
        Click(frm, "btnClose_Click")
        Assert.False(frm.Visible)
    End Sub

    <Fact>
    Public Sub StartLeavesTheButtonsDisabledWhenQuoteWerksDoesNotRun()
        ' The variable is cleared before Start, so the form has no data folder to read: the seed
        ' stays empty and all three action buttons stay disabled.
        Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", Nothing)
        Start()

        Assert.Equal("", Find(Of TextBox)(frm, "txtSeed").Text)
        Assert.False(Find(Of Button)(frm, "btnCreateMenu").Enabled Or Find(Of Button)(frm, "btnReset").Enabled Or Find(Of Button)(frm, "btnUpdateLic").Enabled)
        Assert.Empty(um.Messages)
    End Sub

    <Fact>
    Public Sub CreateMenuKeepsOtherLinesAndWritesEveryModuleOnce()
        Dim sBin As String = Path.GetDirectoryName(GetType(LansaNix.frmRegistration).Assembly.Location)
        ' The existing file holds an unrelated entry, a doubled separator and old paths. The
        ' expected file keeps the unrelated entry and collapses the doubled separator to one. It
        ' points the existing entries and the offline help at sBin, replaces the online help
        ' address, and inserts the four module entries between separators.
        Dim sOriginal As String = "[Menu]" & vbCrLf & "Customer Survey=C:\Tools\Survey.exe" & vbCrLf & "-=" & vbCrLf & "-=" & vbCrLf &
            "Start TalsaTo Document Split=C:\Old\TalsaTo-DocumentSplit.exe" & vbCrLf & "-=" & vbCrLf &
            "TalsaTo-Workflow Offline Help=C:\Old\Documentation\" & vbCrLf & "TalsaTo-Workflow Online Help=http://old.example/" & vbCrLf
        File.WriteAllText(sMenuFile, sOriginal)
        Start()
        ' Choosing this module is what adds the four RFQ commands to the expected file.
        Find(Of ComboBox)(frm, "cboProdCode").Text = "Request For Quote"

        Click(frm, "btnCreateMenu_Click")

        ' The trailing empty element means the written file must end with a line break.
        Dim sExpected As String = String.Join(Environment.NewLine, {"[Menu]", "Customer Survey=C:\Tools\Survey.exe", "-=",
            "Start TalsaTo Document Split=" & sBin & "\TalsaTo-DocumentSplit.exe", "-=",
            "Start TalsaTo RFQ=" & sBin & "\TalsaTo-RFQ.exe Start",
            "Get Best RFQ prices=" & sBin & "\TalsaTo-RFQ.exe PricingComparison",
            "Remove RFQ lines=" & sBin & "\TalsaTo-RFQ.exe RemoveRFQLines",
            "End RFQ mode=" & sBin & "\TalsaTo-RFQ.exe Finish", "-=",
            "TalsaTo-Workflow Offline Help=" & sBin & "\Documentation\",
            "TalsaTo-Workflow Online Help=http://www.softvendor-sw.example/support/", ""})
        Assert.Equal(sExpected, File.ReadAllText(sMenuFile))
        ' The untouched original must be kept beside the menu file as a .old copy.
        Assert.Equal(sOriginal, File.ReadAllText(sMenuFile & ".old"))
        Assert.StartsWith("Information: TalsaTo menu options successfully added!", um.Messages.Single())

        ' A second run must leave the file exactly the same, so the module entries are not added
        ' twice.
        Click(frm, "btnCreateMenu_Click")
        Assert.Equal(sExpected, File.ReadAllText(sMenuFile))
    End Sub

    <Fact>
    Public Sub CreateMenuDoesNothingWithoutTheMenuFileAndAsksForAModule()
        ' With no menu file, the click creates none and reports nothing, even though a module is
        ' selected.
        File.Delete(sMenuFile)
        Start()

        Click(frm, "btnCreateMenu_Click")
        Assert.False(File.Exists(sMenuFile))
        Assert.Empty(um.Messages)

        ' An empty module choice turns the click into a single fatal message naming the missing
        ' selection.
        Find(Of ComboBox)(frm, "cboProdCode").Text = ""
        Click(frm, "btnCreateMenu_Click")
        Assert.Equal("Fatal: Creating menu options failed." & vbCrLf & vbCrLf & "Please select a Module", um.Messages.Single())
    End Sub

    <Fact>
    Public Sub ResetReplacesTheRegistrationInfoFileWithABlankOne()
        Dim sRegInfo As String = Path.Combine(sInstall, "TalsaTo.reg")
        File.WriteAllText(sRegInfo, "QWDO=11")
        Start()

        Click(frm, "btnReset_Click")

        Assert.Equal("", File.ReadAllText(sRegInfo))
        Assert.StartsWith("Information: TalsaTo-Workflow license details successfully reset!", um.Messages.Single())
    End Sub

    <Fact>
    Public Sub GetLicenseInfoIsRefusedWhetherTheServerAnswersOrNot()
        Dim sRegInfo As String = Path.Combine(sInstall, "TalsaTo.reg")
        Start()

        ' With nothing listening on the port, the file keeps the value from the sample copy and an
        ' error is recorded.
        Click(frm, "btnUpdateLic_Click")
        Assert.Equal("QWDO=10", File.ReadAllText(sRegInfo).Trim())

        ' The licence server runs as its own process on port 17611. WaitForPort holds the click
        ' until the port accepts connections, and Finally kills the server even if the click
        ' throws.
        Dim server As Process = Process.Start("mono", """" & Path.Combine(Here, "LicenceServer.exe") & """ 17611")
        Try
            WaitForPort(17611)
            Click(frm, "btnUpdateLic_Click")
        Finally
            server.Kill()
        End Try
        ' The server answers and the file takes its new value, yet the click still records the
        ' same error. So the two clicks give two matching messages.
        Assert.Equal("QWDO=11", File.ReadAllText(sRegInfo).Trim())
        Assert.Equal(2, um.Messages.Count)
        Assert.All(um.Messages, Sub(m) Assert.StartsWith("Error: TalsaTo failed to register correctly.", m))
    End Sub

    ''' <summary>
    ''' Tries to connect up to 100 times, 100 ms apart, which is about ten seconds in all. It
    ''' returns at the first connection, and if none succeeds it returns quietly without throwing.
    ''' </summary>
    Private Shared Sub WaitForPort(ByVal port As Integer)
        For i As Integer = 1 To 100
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

End Class
