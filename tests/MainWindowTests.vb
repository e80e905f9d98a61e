Imports System.IO
Imports Program = industry4_0.My.MyProject

''' <summary>
''' The main window with the panel stand-in as its peer: queue display and editing, next buttons,
''' production record, alarms and exit.
''' </summary>
Public Class MainWindowTests
    ''' <summary>
    ''' NORMALE queue 1 to 20 in registers 9999-10018, BABY queue 101 to 120 in 10019-10038.
    ''' </summary>
    Private Shared Sub fillQueues(plc As PanelServer.PanelServer)
        ' Position i of the NORMALE queue is register 9999 + i and of the BABY queue 10019 + i.
        ' For example, position 19 of BABY holds 101 + 19 = 120.
        For i As Integer = 0 To 19
            plc.Registers(9999 + i) = CUShort(i + 1)
            plc.Registers(10019 + i) = CUShort(101 + i)
        Next
    End Sub

    <Fact>
    Public Sub Connected_ShowsTheQueueThePanelHolds_AndDisconnectedWhenThePanelCloses()
        Dim plc As PanelServer.PanelServer = Panel()
        fillQueues(plc)
        Dim main As frmMain = OpenMain()
        Try
            Assert.Equal("Connesso", Ui(Function() main.sbStatusBar.Items("lblStatus").Text))
            ' There is one grid row per queue position, with column 0 for NORMALE and column 1 for
            ' BABY, so row 19, column 1 must show 120.
            Assert.Equal(20, Ui(Function() main.DataGridView1.RowCount))
            Assert.Equal("1", Ui(Function() main.DataGridView1.Rows(0).Cells(0).Value.ToString))
            Assert.Equal("120", Ui(Function() main.DataGridView1.Rows(19).Cells(1).Value.ToString))
            ' Once polling runs, the panel is switched off.
            plc.Registers(9999) = 99
            Assert.True(WaitFor(Function() main.DataGridView1.Rows(0).Cells(0).Value.ToString = "99", 8))
            ' Stop shuts down the open connections, so the program's next exchange fails and the
            ' status text must change.
            plc.Stop()
            Try
                Assert.True(WaitFor(Function() main.sbStatusBar.Items("lblStatus").Text = "Non connesso", 8))
            Finally
                ' Restarted in Finally on the same port 8000 so that later tests find the panel
                ' listening even when the assertion fails.
                plc.Start(8000)
            End Try
        Finally
            CloseForm(main)
        End Try
    End Sub

    <Fact>
    Public Sub EditedCells_ReachTheQueueRegisters()
        Dim plc As PanelServer.PanelServer = Panel()
        Dim main As frmMain = OpenMain()
        Try
            ' A poll that reads the panel after the edit was sent puts the old value back in the grid,
            ' so the edit is made again until it has reached the panel.
            Assert.True(WaitFor(Function()
                                    With main.DataGridView1
                                        ' A cleared cell is not sent, and the other edits still are.
                                        .Rows(2).Cells(0).Value = DBNull.Value
                                        ' The guards stop re-entering an edit once its register
                                        ' holds the value, while WaitFor keeps calling this
                                        ' function.
                                        If plc.Registers(9999 + 3) <> 42 Then .Rows(3).Cells(0).Value = "42"
                                        If plc.Registers(10019 + 5) <> 7 Then .Rows(5).Cells(1).Value = "7"
                                    End With
                                    Return plc.Registers(9999 + 3) = 42 AndAlso plc.Registers(10019 + 5) = 7
                                End Function, 12))
        Finally
            CloseForm(main)
        End Try
    End Sub

    <Fact>
    Public Sub NextButton2_ShiftsTheQueueFromPosition1()
        Dim plc As PanelServer.PanelServer = Panel()
        fillQueues(plc)
        Dim main As frmMain = OpenMain()
        Try
            ' Setting coil 7 must remove position 1 of both queues and move the later positions up
            ' by one, while position 0 keeps its value.
            plc.Coils(7) = True
            Assert.True(WaitFor(Function() plc.Registers(9999 + 1) = 3 AndAlso plc.Registers(10019 + 1) = 103, 8))
            ' Traced from 1..20: value 2 at position 1 drops out, 3..20 each move up one place,
            ' and the freed last position becomes 0.
            Assert.Equal(New UShort() {1, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 0}, plc.Registers.Skip(9999).Take(20).ToArray())
            ' The BABY queue shifts the same way: 102 drops out and 103 moves into position 1.
            Assert.Equal(New UShort() {101, 103, 104}, plc.Registers.Skip(10019).Take(3).ToArray())
            Assert.Equal(0, CInt(plc.Registers(10019 + 19)))
            ' The coil stays set: the queue shifts once for each rise, not on every poll.
            Threading.Thread.Sleep(4000)
            ' After 4 seconds with the coil still set, position 1 still holds 3 and not 4, so no
            ' second shift took place.
            Assert.Equal(3, CInt(plc.Registers(9999 + 1)))
        Finally
            CloseForm(main)
        End Try
    End Sub

    <Fact>
    Public Sub CycleCoil_RecordsOneProductionRow()
        Dim plc As PanelServer.PanelServer = Panel()
        Dim db As String = Application.StartupPath & "/report.accdb"
        ' Deleting the file makes the single row expected below belong to this test.
        File.Delete(db)
        ' DataDirectory is pointed at the folder that holds db, and it is cleared in Finally so
        ' later tests see the default again.
        AppDomain.CurrentDomain.SetData("DataDirectory", Application.StartupPath)
        Dim rows As New reportDataSet.dataReportDataTable
        Dim adapter As New reportDataSetTableAdapters.dataReportTableAdapter With {.ClearBeforeFill = True}
        Dim main As frmMain = OpenMain()
        Try
            ' Coil 3 and registers 10069 and 10070 carry what the row must record: type 2 and the
            ' quotes 321 and 654. Coil 40 is set last, once those values are in place.
            plc.Coils(3) = True
            plc.Registers(10069) = 321
            plc.Registers(10070) = 654
            plc.Coils(40) = True
            Assert.True(WaitFor(Function()
                                    ' Checking for the file first keeps Fill from running before
                                    ' the program has written anything.
                                    If Not File.Exists(db) Then Return False
                                    adapter.Fill(rows)
                                    Return rows.Rows.Count > 0
                                End Function, 8))
            ' The extra wait followed by a refill shows that the coil, left set, is recorded only
            ' once and not on every poll.
            Threading.Thread.Sleep(3500)
            adapter.Fill(rows)
            Assert.Equal(1, rows.Rows.Count)
            Assert.Equal(2, rows.Rows(0)("Tipo"))
            Assert.Equal(321, rows.Rows(0)("QuotaAsseOrizzontale"))
            Assert.Equal(654, rows.Rows(0)("QuotaAsseVerticale"))
            Assert.InRange(CDate(rows.Rows(0)("TimeCol")), Date.Now.AddMinutes(-1), Date.Now)
            ' Recording the cycle also appends this line to the system log.
            Assert.Contains("LB60 F.S. Detected", File.ReadAllText(SP.dataFilesPath & "\System.log"))
        Finally
            CloseForm(main)
            AppDomain.CurrentDomain.SetData("DataDirectory", Nothing)
            File.Delete(db)
        End Try
    End Sub

    <Fact>
    Public Sub AlarmCoil_ShowsItsAlarmInTheAlarmsWindowWhileSet()
        Dim plc As PanelServer.PanelServer = Panel()
        Dim main As frmMain = OpenMain()
        ' The items are read anew on each call, so WaitFor sees the list as it is at that moment.
        Dim alarmRows = Function() Ui(Function() Program.Forms.frmAlarms.lstAllarmi.Items.Cast(Of ListViewItem).ToList())
        Try
            Ui(Sub() main.ToolStripButton5.PerformClick())
            plc.Coils(12) = True
            Assert.True(WaitFor(Function() alarmRows().Count = 1, 8))
            ' Sub-item 1 is the description and sub-item 0 the time the alarm appeared.
            Assert.StartsWith("Alarm AB66.0", alarmRows()(0).SubItems(1).Text)
            Assert.InRange(CDate(alarmRows()(0).SubItems(0).Text), Date.Now.AddMinutes(-1), Date.Now)
            plc.Coils(12) = False
            ' Clearing the coil must remove its item again, not merely leave it listed.
            Assert.True(WaitFor(Function() alarmRows().Count = 0, 8))
        Finally
            Ui(Sub() Program.Forms.frmAlarms.Close())
            CloseForm(main)
        End Try
    End Sub

    <Fact>
    Public Sub Closing_StopsPollingAndLogsProgramEnded()
        Dim plc As PanelServer.PanelServer = Panel()
        Dim main As frmMain = OpenMain()
        plc.Registers(9999) = 5
        ' Once register 9999 has reached the program's list, polling is known to be running before
        ' the form is closed.
        Assert.True(WaitFor(Function() gmLARGEProductionList(0) = 5, 8))
        CloseForm(main)
        Assert.EndsWith("Program ended" & vbNewLine, File.ReadAllText(SP.dataFilesPath & "\System.log"))
        ' After the close, register 9999 changes and the list is checked 4.5 seconds later. It
        ' must still hold 5, which shows that polling has stopped.
        plc.Registers(9999) = 6
        Threading.Thread.Sleep(4500)
        Assert.Equal(5, CInt(gmLARGEProductionList(0)))
    End Sub
End Class
