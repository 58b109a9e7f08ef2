Namespace [Shared].Registration

    ''' <summary>
    ''' Licence details of the running QuoteWerks, read through its automation object. When
    ''' QuoteWerks is not running, IsRunning is False and the install path is empty.
    ''' </summary>
    Public Class QWlicense
        Private qw As Object = Nothing

        Public Sub New()
            Try
                qw = CreateObject("QuoteWerks.Application")
            Catch ex As Exception
                'QuoteWerks is not running
            End Try
        End Sub

        Public ReadOnly Property IsRunning() As Boolean
            Get
                Return qw IsNot Nothing
            End Get
        End Property

        Public Function getInstallPath() As String
            If IsRunning Then
                Return qw.InstallPath
            End If
            Return ""
        End Function

        Public Function getLicenseKey() As String
            Return qw.LicenseKey
        End Function

        Public Function getLoggedUser() As String
            Return qw.LoggedUser
        End Function

        Public Function getQWUserCount() As Integer
            Return qw.UserCount
        End Function

    End Class

End Namespace
