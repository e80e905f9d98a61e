Imports Program = industry4_0.My.MyProject
Imports Settings = industry4_0.My.MySettings

Public Class StartTests
    <Theory>
    <InlineData(0, "Versione 1.00")>
    <InlineData(1, "Version 1.00")>
    Public Sub Splash_ShowsVersionInChosenLanguage_ThenOpensMainWindow(languageIndex As Integer, expected As String)
        ' Settings are set on the UI thread before the default frmSplash instance exists. Index 0
        ' gives Italian and index 1 gives English, as the expected texts show.
        Dim splash As frmSplash = Ui(Function()
                                         Settings.Default.panelIPAddress = "127.0.0.1"
                                         Settings.Default.languageIndex = languageIndex
                                         Dim form As frmSplash = Program.Forms.frmSplash
                                         form.Show()
                                         Return form
                                     End Function)
        Try
            Assert.Equal(expected, Ui(Function() splash.Version.Text))
            ' The splash must dispose itself and open the main window within 6 seconds. WaitFor
            ' checks both conditions on the UI thread.
            Assert.True(WaitFor(Function() splash.IsDisposed AndAlso Application.OpenForms.OfType(Of frmMain).Any(), 6))
        Finally
            ' The main window the splash opened is closed, and the language index goes back to 0,
            ' the Italian that other tests expect.
            Ui(Sub() Application.OpenForms.OfType(Of frmMain).ToList().ForEach(Sub(f) f.Close()))
            Settings.Default.languageIndex = 0
        End Try
    End Sub

    <Fact>
    Public Sub About_ShowsProductAndVersion()
        Dim about As frmAbout = Ui(Function()
                                       Resources.Language = Resources.CultureCodeName.en_GB
                                       Dim form As frmAbout = Program.Forms.frmAbout
                                       form.Show()
                                       Return form
                                   End Function)
        Try
            ' The title, product name and version are read in English, the language set just
            ' before the form was shown.
            Assert.Equal("About industry40", Ui(Function() about.Text))
            Assert.Equal("industry40", Ui(Function() about.LabelProductName.Text))
            Assert.Equal("Version 1.0.0.0", Ui(Function() about.Version.Text))
        Finally
            CloseForm(about)
        End Try
    End Sub
End Class
