''' <summary>
''' Fills the about box's labels with the application's product name and version when the form
''' loads.
''' </summary>
Public Class AboutDialog

    Private Sub AboutDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Label_ProductName.Text = My.Application.Info.ProductName
        Label_Version.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

End Class
