''' <summary>
''' Shows alarms in a two-column list with localized date and description headers, starting a
''' two-second refresh timer on load and stopping it before the form closes.
''' </summary>
Public Class frmAlarms
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' The timer is turned off first so that no further tick runs while the form is closing.
        timLettura.Enabled = False
        Me.Close()
    End Sub

    Private Sub frmAlarms_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Resources.GetValue(Resources.ResourceName.frmAlarmsTitle)
        With lstAllarmi
            .Columns.Item(0).Text = Resources.GetValue(Resources.ResourceName.dateCol)
            .Columns.Item(1).Text = Resources.GetValue(Resources.ResourceName.alarmDesc)
        End With
        cmdClose.Text = Resources.GetValue(Resources.ResourceName.lblExit)
        'ATTIVA IL TIMER PER IL REFRESH DEGLI ALLARMI
        timLettura.Interval = 2000
        timLettura.Enabled = True
    End Sub


    Private Sub timLettura_Tick(sender As Object, e As EventArgs) Handles timLettura.Tick


    End Sub

End Class
