Imports Program = industry4_0.My.MyProject
Imports Settings = industry4_0.My.MySettings

Public Class OptionsTests
    Private Shared Function openOptions(address As String, languageIndex As Integer) As frmOptions
        Return Ui(Function()
                      Settings.Default.panelIPAddress = address
                      Settings.Default.languageIndex = languageIndex
                      Settings.Default.Save()
                      Resources.Language = Resources.CultureCodeName.en_GB
                      Dim form As frmOptions = Program.Forms.frmOptions
                      form.Show()
                      Return form
                  End Function)
    End Function

    <Fact>
    Public Sub Save_StoresAddressAndLanguageInTheSettings()
        Dim form As frmOptions = openOptions("127.0.0.1", 0)
        Try
            Ui(Sub()
                   form.txtPanelAddress.Text = "127.0.0.2"
                   form.optEnglish.Checked = True
                   form.cmdSave.PerformClick()
               End Sub)
            Settings.Default.Reload()
            Assert.Equal("127.0.0.2", Settings.Default.panelIPAddress)
            Assert.Equal(1, Settings.Default.languageIndex)
            Assert.Equal("Settings saved", Ui(Function() form.lblMessage.Text))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub Save_RefusesAnAddressThatIsNotIPv4()
        Dim form As frmOptions = openOptions("127.0.0.1", 0)
        Try
            Ui(Sub()
                   form.txtPanelAddress.Text = ""
                   form.cmdSave.PerformClick()
               End Sub)
            Settings.Default.Reload()
            Assert.Equal("127.0.0.1", Settings.Default.panelIPAddress)
            Assert.Equal("Not a valid IPv4 address: not saved", Ui(Function() form.lblMessage.Text))
        Finally
            CloseForm(form)
        End Try
    End Sub
End Class
