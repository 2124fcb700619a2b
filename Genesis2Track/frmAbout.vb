''' <summary>
''' Shows the application's title and version from its assembly information, and opens frmWebUpdate
''' modally from the update button.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblTitle.Text = My.Application.Info.Title
        ' Version.ToString joins the version's parts with dots.
        Me.lblVersion.Text = "Version " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' frmWebUpdate closes this form itself after downloading an update.
        frmWebUpdate.ShowDialog()
    End Sub
End Class
