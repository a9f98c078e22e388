''' <summary>
''' The About box: title, version, description and copyright of this program.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        lblTitle.Text = My.Application.Info.Title
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString()
        lblDescription.Text = My.Application.Info.Description
        lblCopyright.Text = My.Application.Info.Copyright
    End Sub
End Class
