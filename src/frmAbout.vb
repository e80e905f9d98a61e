' Fills the About dialog from the assembly's metadata when the form loads, putting the title and
' version through localized resource templates, and closes it when OK is clicked.
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Public NotInheritable Class frmAbout
    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.
        Dim applicationTitle As String
        ' The assembly name without any extension is used both in the caption template and as the
        ' product label.
        applicationTitle = Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        Me.Text = String.Format(Resources.GetValue(Resources.ResourceName.frmAboutTitle), applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = applicationTitle
        ' The version's string form is the first argument of the localized version template.
        Me.Version.Text = String.Format(Resources.GetValue(Resources.ResourceName.frmAboutVersion), My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
    End Sub

    Private Sub LabelProductName_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub OKButton_Click_1(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
