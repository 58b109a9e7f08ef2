Namespace [Shared].Registration

    ''' <summary>
    ''' The licence status of one product. Status numbers below 10 mean licensed; 10 is also the
    ''' status when the TalsaTo License Server does not answer or nothing is recorded.
    ''' </summary>
    Public Class Control
        Private Const NotRegistered As Integer = 10
        Private ReadOnly sProdCode As String
        Private ReadOnly bDBWrite As Boolean
        Private ReadOnly sLicenseKey As String
        Private ReadOnly sUser As String
        Private ReadOnly iUserCount As Integer
        Private ReadOnly sRegInfoFile As String

        Public Sub New(ByVal prodcode As String, ByVal dbwrite As Boolean, ByVal licensekey As String, ByVal user As String, ByVal usercount As Integer, ByVal installpath As String)
            sProdCode = prodcode
            bDBWrite = dbwrite
            sLicenseKey = licensekey
            sUser = user
            iUserCount = usercount
            sRegInfoFile = Path.Combine(installpath, License.RegInfoFileName)
        End Sub

        ''' <summary>
        ''' Asks the TalsaTo License Server at the appSettings key LicenseServer; its reply is the
        ''' status. With dbwrite the status is recorded in the registration info file.
        ''' </summary>
        Public Function getLicenseInfo() As Integer
            Dim iStatus As Integer = NotRegistered
            Dim sQuery As String = "?product=" & Uri.EscapeDataString(sProdCode) & "&key=" & Uri.EscapeDataString(sLicenseKey) & "&user=" & Uri.EscapeDataString(sUser) & "&users=" & iUserCount
            Try
                Using wc As New WebClient
                    iStatus = CInt(wc.DownloadString(ConfigurationManager.AppSettings("LicenseServer") & sQuery))
                End Using
            Catch ex As WebException
                'No answer from the server
            End Try
            If bDBWrite Then
                Dim lines As New List(Of String)
                If File.Exists(sRegInfoFile) Then
                    lines.AddRange(File.ReadAllLines(sRegInfoFile).Where(Function(l) Not l.StartsWith(sProdCode & "=")))
                End If
                lines.Add(sProdCode & "=" & iStatus)
                File.WriteAllLines(sRegInfoFile, lines)
            End If
            Return iStatus
        End Function

        ''' <summary>The status last recorded for this product.</summary>
        Public Function getRegistrationStatus() As Integer
            If File.Exists(sRegInfoFile) Then
                For Each sLine As String In File.ReadAllLines(sRegInfoFile)
                    If sLine.StartsWith(sProdCode & "=") Then
                        Return CInt(sLine.Substring(sProdCode.Length + 1))
                    End If
                Next
            End If
            Return NotRegistered
        End Function

    End Class

End Namespace
