Imports System.Net
Imports System.Net.Sockets

Public Class frmOptions
    ''' <summary>
    ''' The captions use the language current when the form loads, so choosing another language and
    ''' saving does not relabel this open form.
    ''' </summary>
    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Resources.GetValue(Resources.ResourceName.frmOptionsTitle)
        lblPanelAddress.Text = Resources.GetValue(Resources.ResourceName.lblPanelAddress)
        lblLanguage.Text = Resources.GetValue(Resources.ResourceName.lblLanguage)
        cmdSave.Text = Resources.GetValue(Resources.ResourceName.lblSave)
        cmdClose.Text = Resources.GetValue(Resources.ResourceName.lblExit)
        txtPanelAddress.Text = My.Settings.panelIPAddress
        ' As in frmSplash, only index 1 selects English.
        optEnglish.Checked = (My.Settings.languageIndex = 1)
        optItaliano.Checked = Not optEnglish.Checked
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim address As IPAddress = Nothing
        ' clsModbusTCP reads the address with IPAddress.Parse, so only a literal IPv4 address is
        ' saved.
        If Not IPAddress.TryParse(txtPanelAddress.Text, address) OrElse address.AddressFamily <> AddressFamily.InterNetwork Then
            lblMessage.Text = Resources.GetValue(Resources.ResourceName.lblInvalidAddress)
            Exit Sub
        End If
        My.Settings.panelIPAddress = txtPanelAddress.Text
        ' The same mapping Load reads back: 1 for English, 0 for Italian.
        My.Settings.languageIndex = If(optEnglish.Checked, 1, 0)
        My.Settings.Save()
        lblMessage.Text = Resources.GetValue(Resources.ResourceName.lblSaved)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
