''' <summary>
''' Fills the About dialog from the application's assembly information when the form loads, showing
''' the title in both the window caption and a label, and closes the dialog when OK is clicked.
''' </summary>
Public NotInheritable Class frmAboutBox

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text comes from the assembly attributes that the project file sets.
        Me.Text = "About " & My.Application.Info.Title
        Me.lblTitle.Text = My.Application.Info.Title
        Me.lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        Me.lblCompany.Text = My.Application.Info.CompanyName
        Me.lblDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
