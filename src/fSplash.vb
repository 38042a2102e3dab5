''' <summary>
''' Shows the product name and a version cut to major.minor, so version 2.5 reads "v.2.5".
''' </summary>
Public Class fSplash

    Private Sub fSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProduct.Text = My.Application.Info.ProductName
        lblVersion.Text = "v." & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor)
    End Sub

End Class
