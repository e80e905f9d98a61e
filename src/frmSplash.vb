Public NotInheritable Class frmSplash
    ''' <summary>
    ''' Handles the Load event of the SplashScreen control.
    ''' </summary>
    ''' <param name="sender">The source of the event.</param>
    ''' <param name="e">The <see cref="System.EventArgs"/> instance containing the event data.</param>
    Private Sub SplashScreen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initialise un timer e definisce il tempo
        ' dopo il quale sara visualizzata la form principale
        LogString("Program started")
        ' Index 0 and any unknown value select Italian. Only 1 selects English.
        Select Case My.Settings.languageIndex
            Case 0
                Resources.Language = Resources.CultureCodeName.it_IT
            Case 1
                Resources.Language = Resources.CultureCodeName.en_GB
            Case Else
                Resources.Language = Resources.CultureCodeName.it_IT
        End Select

        Version.Text = Resources.GetValue(Resources.ResourceName.Versione)
        ' With a "{0}.{1:00}" pattern, version 2.5 displays as 2.05.
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        SP.PCSviluppo = False
        Timer1.Interval = 2000
        ' PCSviluppo is set False just above, so the delay is always 2000 ms here.
        If SP.PCSviluppo Then Timer1.Interval = 100
        Timer1.Start()
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        frmMain.Show()
        Me.Close()
    End Sub
End Class
