Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Program = industry4_0.My.MyProject
Imports Settings = industry4_0.My.MySettings

Public Class OptionsTests
    ''' <summary>
    ''' Settings are written and saved before the default frmOptions instance is created, so the
    ''' form starts from these values. Texts are switched to English first. Everything runs on the
    ''' one UI thread that Ui serves.
    ''' </summary>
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

    ''' <summary>
    ''' Mono's settings go through the entry assembly's configuration file, and the test host has
    ''' none: the program runs here as industry40.exe in an AppDomain of its own, after the seed file
    ''' of stubs/start.sh. Options saves English, Exit closes, then the settings are read back.
    ''' </summary>
    <Fact>
    Public Sub Save_StoresAddressAndLanguageInTheSettings()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "industry40.exe")
        Dim hash As Byte() = SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes("file://" & exe))
        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
                                            "industry40", "industry40.exe_Url_" & BitConverter.ToString(hash).Replace("-", "").ToLower())
        Directory.CreateDirectory(folder)
        Dim seed = <configuration><userSettings><industry4_0.My.MySettings>
                       <setting name="panelIPAddress" serializeAs="String"><value>127.0.0.1</value></setting>
                   </industry4_0.My.MySettings></userSettings></configuration>
        seed.Save(Path.Combine(folder, "user.config"))
        ' The program's own .config file is this domain's configuration file, so Settings inside
        ' it resolve to the seeded user.config rather than to the test host's settings.
        Dim domain As AppDomain = AppDomain.CreateDomain("industry40.exe", Nothing, New AppDomainSetup With {
            .ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = exe & ".config"})
        Try
            ' ExecuteAssembly runs the program's entry point and blocks until the program exits.
            ' The thread needs STA because the program runs Windows Forms on it.
            Dim programThread As New Thread(Sub() domain.ExecuteAssembly(exe))
            programThread.SetApartmentState(ApartmentState.STA)
            programThread.Start()
            ' DoCallBack runs inside the program's domain, so Application.OpenForms and
            ' Program.Forms there are the running program's, not the test's.
            domain.DoCallBack(AddressOf saveEnglishThenExit)
            ' The program thread ends only when the Exit click in saveEnglishThenExit closes the
            ' program. Join returns False if that has not happened within 10 seconds.
            Assert.True(programThread.Join(10000))
            ' The read runs in the program's domain after it has exited. Values come back through
            ' domain data, because the domains do not share static state.
            domain.DoCallBack(AddressOf readSettings)
            Assert.Equal("127.0.0.1", domain.GetData("panelIPAddress"))
            Assert.Equal(1, CInt(domain.GetData("languageIndex")))
            ' The label text was captured right after the Save click, before Close and Exit.
            Assert.Equal("Impostazioni salvate", domain.GetData("message"))
        Finally
            ' The domain is unloaded before the seed folder is deleted, so the next run starts
            ' without a user.config.
            AppDomain.Unload(domain)
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' The program opens its main window on its own thread, so this polls up to 100 times at 100
    ''' ms, about 10 seconds in all.
    ''' </summary>
    Private Shared Sub saveEnglishThenExit()
        Dim main As frmMain = Nothing
        For attempt As Integer = 1 To 100
            main = Application.OpenForms.OfType(Of frmMain).FirstOrDefault()
            If main IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        ' Invoke moves the whole sequence onto the program's UI thread, where its forms live, and
        ' keeps the steps in order: open Options, choose English, save, capture the message,
        ' close, then click ToolStripButton1, which ends the program.
        main.Invoke(Sub()
                        main.ToolStripButton2.PerformClick()
                        Dim options As frmOptions = Program.Forms.frmOptions
                        options.optEnglish.Checked = True
                        options.cmdSave.PerformClick()
                        ' Domain data carries the message, because the test reads it from outside
                        ' this domain.
                        AppDomain.CurrentDomain.SetData("message", options.lblMessage.Text)
                        options.cmdClose.PerformClick()
                        main.ToolStripButton1.PerformClick()
                    End Sub)
    End Sub

    Private Shared Sub readSettings()
        ' Reload rereads the saved file, so the values show what Save actually persisted.
        Settings.Default.Reload()
        AppDomain.CurrentDomain.SetData("panelIPAddress", Settings.Default.panelIPAddress)
        AppDomain.CurrentDomain.SetData("languageIndex", Settings.Default.languageIndex)
    End Sub

    <Fact>
    Public Sub Save_RefusesAnAddressThatIsNotIPv4()
        ' An address is saved first, so a refused save can be recognised by that address still
        ' being on disk.
        Dim form As frmOptions = openOptions("127.0.0.1", 0)
        Try
            Ui(Sub()
                   form.txtPanelAddress.Text = ""
                   form.cmdSave.PerformClick()
               End Sub)
            ' Reload reads back the persisted value, not the text still in the form's textbox.
            Settings.Default.Reload()
            Assert.Equal("127.0.0.1", Settings.Default.panelIPAddress)
            ' The message is expected in English because openOptions switched the texts to en_GB.
            Assert.Equal("Not a valid IPv4 address: not saved", Ui(Function() form.lblMessage.Text))
        Finally
            CloseForm(form)
        End Try
    End Sub
End Class
