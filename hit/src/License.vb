Namespace [Shared].Registration

    ''' <summary>
    ''' The registration info file in the QuoteWerks install folder, where Control records the
    ''' licence status of each product. A blank copy ships beside hit.dll.
    ''' </summary>
    Public Class License
        Friend Const RegInfoFileName As String = "TalsaTo.reg"
        Private ReadOnly sRegInfoFile As String

        Public Sub New(ByVal installpath As String)
            sRegInfoFile = Path.Combine(installpath, RegInfoFileName)
        End Sub

        Public Function deleteRegInfoFile() As Boolean
            File.Delete(sRegInfoFile)
            Return True
        End Function

        Public Function copyRegInfoFile() As Boolean
            File.Copy(Path.Combine(Path.GetDirectoryName(GetType(License).Assembly.Location), RegInfoFileName), sRegInfoFile, True)
            Return True
        End Function

    End Class

End Namespace
