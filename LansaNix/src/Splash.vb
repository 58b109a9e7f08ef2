''' <summary>
''' Shown while the registration utility starts: the product name and version.
''' </summary>
Public Class Splash

    Private Sub Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProduct.Text = My.Application.Info.ProductName
        lblVersion.Text = String.Format("Version {0}.{1}.{2}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build)
    End Sub

End Class
