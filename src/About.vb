''' <summary>
''' Fills the title label and the "Version ..." label from the application's assembly info on load,
''' and closes when OK is clicked.
''' </summary>
Public Class About

    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        labelTitle.Text = My.Application.Info.Title
        labelVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Close()
    End Sub

End Class
