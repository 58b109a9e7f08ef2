Namespace [Shared].Config

    ''' <summary>
    ''' The named options of a TalsaTo configuration file such as cit_main.xml: one Option element a
    ''' name, its text the value.
    ''' </summary>
    Public Class Settings
        Private ReadOnly options As New Dictionary(Of String, String)
        Private ReadOnly bInitialised As Boolean = False

        Public Sub New(ByVal path As String)
            Dim doc As New XmlDocument
            doc.LoadXml(File.ReadAllText(path))
            For Each opt As XmlElement In doc.DocumentElement.SelectNodes("Option")
                options(opt.GetAttribute("name")) = opt.InnerText
            Next
            bInitialised = True
        End Sub

        ''' <summary>True once the file has been read.</summary>
        Public ReadOnly Property Initialised() As Boolean
            Get
                Return bInitialised
            End Get
        End Property

        ''' <summary>The option's text; an empty string when the file does not hold it.</summary>
        Public Function GetOption(ByVal name As String) As String
            Dim value As String = Nothing
            If options.TryGetValue(name, value) Then
                Return value
            End If
            Return ""
        End Function

    End Class

End Namespace
