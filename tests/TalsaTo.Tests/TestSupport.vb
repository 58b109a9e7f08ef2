' The forms share one display and one stand-in data file, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Records the programs' messages instead of showing them; YesNoMessage gives Answer.</summary>
Public Class RecordingMessaging
    Inherits hit.Shared.Response.UserMessaging

    Public ReadOnly Messages As New List(Of String)
    Public Answer As MsgBoxResult = MsgBoxResult.Yes

    Public Overrides Sub FatalErrorMessage(ByVal message As String)
        Messages.Add("Fatal: " & message)
    End Sub

    Public Overrides Sub ErrorMessage(ByVal message As String)
        Messages.Add("Error: " & message)
    End Sub

    Public Overrides Sub InformationMessage(ByVal message As String)
        Messages.Add("Information: " & message)
    End Sub

    Public Overrides Function YesNoMessage(ByVal message As String) As MsgBoxResult
        Messages.Add("Question: " & message)
        Return Answer
    End Function

End Class

Module TestSupport

    ''' <summary>The test output folder, beside the programs, hit.dll and cit_main.xml.</summary>
    Friend ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Sets a field that a form or module keeps to itself.</summary>
    Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        Dim type As Type = If(TypeOf target Is Type, CType(target, Type), target.GetType())
        type.GetField(name, BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.NonPublic).SetValue(If(TypeOf target Is Type, Nothing, target), value)
    End Sub

    ''' <summary>Runs the form's own handler of a click, as the user's click does.</summary>
    Sub Click(ByVal form As Form, ByVal handler As String)
        form.GetType().GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, {Nothing, EventArgs.Empty})
    End Sub

    Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' QuoteWerks running: the stand-in's sample copied to a folder of its own, its install folder.
    ''' Returns the data file.
    ''' </summary>
    Function StartQuoteWerks() As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sFolder)
        For Each sFile As String In Directory.GetFiles(Path.Combine(Here, "sample"))
            File.Copy(sFile, Path.Combine(sFolder, Path.GetFileName(sFile)))
        Next
        Dim sData As String = Path.Combine(sFolder, "QuoteWerks.xml")
        Environment.SetEnvironmentVariable("QUOTEWERKS_DATA", sData)
        Return sData
    End Function

    ''' <summary>Changes the stand-in's data file as text.</summary>
    Sub ReplaceInFile(ByVal sFile As String, ByVal sOld As String, ByVal sNew As String)
        File.WriteAllText(sFile, File.ReadAllText(sFile).Replace(sOld, sNew))
    End Sub

    ''' <summary>A copy of the shipped cit_main.xml with the given options changed; returns its path.</summary>
    Function Options(ByVal ParamArray pairs() As String) As String
        Dim doc As New Xml.XmlDocument
        doc.Load(Path.Combine(Here, "cit_main.xml"))
        For i As Integer = 0 To pairs.Length - 1 Step 2
            doc.SelectSingleNode("/Settings/Option[@name='" & pairs(i) & "']").InnerText = pairs(i + 1)
        Next
        Dim sFile As String = Path.GetTempFileName()
        doc.Save(sFile)
        Return sFile
    End Function

    ''' <summary>
    ''' Runs a program's start; once its dialog of type T shows, act drives it from the dialog's own
    ''' message loop.
    ''' </summary>
    Sub RunWithDialog(Of T As Form)(ByVal start As Action, ByVal act As Action(Of T))
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                       If dialog IsNot Nothing AndAlso dialog.Visible Then
                                           timer.Stop()
                                           act(dialog)
                                       End If
                                   End Sub
            timer.Start()
            start()
        End Using
    End Sub

End Module
