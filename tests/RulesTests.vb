Imports System.IO

''' <summary>
''' The rules the jobs rest on: log, rising edges, bit packing, the record insert, alarms, texts.
''' </summary>
Public Class RulesTests
    <Fact>
    Public Sub LogString_AppendsTimestampedLines_AndRestartsPast128KB()
        ' dataFilesPath is shared, so it is restored in Finally. The log goes to a temp folder
        ' during the test.
        Dim saved As String = SP.dataFilesPath
        SP.dataFilesPath = Path.Combine(Path.GetTempPath(), "industry40-log")
        Directory.CreateDirectory(SP.dataFilesPath)
        Dim logFile As String = Path.Combine(SP.dataFilesPath, "System.log")
        Try
            File.WriteAllText(logFile, "old" & vbNewLine)
            LogString("first")
            ' Existing content is kept, followed by one line with two space-free fields (date and
            ' time) and then the message.
            Assert.Matches("^old\r?\n\S+ \S+ first\r?\n$", File.ReadAllText(logFile))
            ' 128 × 1024 + 1 = 131073 characters is just past the limit, so the next LogString
            ' starts the file again.
            File.WriteAllText(logFile, New String("x"c, 1024 * 128 + 1))
            LogString("second")
            Assert.Matches("^\S+ \S+ second\r?\n$", File.ReadAllText(logFile))
        Finally
            SP.dataFilesPath = saved
        End Try
    End Sub

    <Fact>
    Public Sub FS_IsTrueOnlyOnRisingEdges()
        ' memory holds the previous input between calls. Traced: F→F, T→T, T→F (already high),
        ' F→F, T→T.
        Dim memory As Boolean = False
        Dim results = {False, True, True, False, True}.Select(Function(m) FS(m, memory)).ToArray()
        Assert.Equal({False, True, False, False, True}, results)
    End Sub

    <Fact>
    Public Sub BoolArrayToUshort_PacksElementIIntoBitI_UpTo16()
        ' Element i sets bit i, so {True, False, True} gives 1 + 4 = 5. Sixteen Trues give 65535,
        ' and seventeen give 0.
        Assert.Equal(5US, BoolArrayToUshort({True, False, True}))
        Assert.Equal(65535US, BoolArrayToUshort(Enumerable.Repeat(True, 16).ToArray()))
        Assert.Equal(0US, BoolArrayToUshort(Enumerable.Repeat(True, 17).ToArray()))
    End Sub

    <Fact>
    Public Sub AggiornaTabellaDataReport_ReturnsNewKey_Or0WhenInsertFails()
        Dim db As String = Path.Combine(Path.GetTempPath(), "industry40-report.accdb")
        ' The database is deleted first so that the keys start from 1.
        File.Delete(db)
        Dim cn = openOleDbConnection(db)
        Assert.Equal(1, aggiornaTabellaDataReport(cn, Date.Now, 1, 10, 20))
        Assert.Equal(2, aggiornaTabellaDataReport(cn, Date.Now, 2, 30, 40))
        closeOleDbConnection(cn)
        ' After the connection is closed the insert fails, and 0 is returned instead of a key.
        Assert.Equal(0, aggiornaTabellaDataReport(cn, Date.Now, 1, 10, 20))
        File.Delete(db)
    End Sub

    <Fact>
    Public Sub InitAlarms_LoadsTheShippedFileIntoGroupAB66()
        Dim alarmSystem As New alrAlarmSystem
        ' initAlarms returns the number of alarms loaded, here all four lines of the shipped file.
        Assert.Equal(4, CInt(alarmSystem.initAlarms(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "industry40.en_GB.alr"))))
        Dim group As alrAlrGroup = alarmSystem.Cast(Of alrAlrGroup).Single()
        Assert.Equal("AB66", group.grpName)
        Assert.Equal({0, 1, 2, 3}, group.Cast(Of alrOneAlarm).Select(Function(a) a.addrBit).ToArray())
        Assert.All(group.Cast(Of alrOneAlarm), Sub(a) Assert.True(a.Abilitato))
        ' Coils 12 and 14 set: bits 0 and 2 of the word.
        group.Value = BoolArrayToUshort({True, False, True, False})
        ' Two bits are set and all alarms are enabled, so two are active.
        Assert.Equal(2, CInt(alarmSystem.numActiveAlarms))
        ' remove(1) takes out the alarm with bit 0, so its argument is a position counted from 1,
        ' not a bit number.
        group.remove(1)
        Assert.Equal({1, 2, 3}, group.Cast(Of alrOneAlarm).Select(Function(a) a.addrBit).ToArray())
    End Sub

    <Fact>
    Public Sub InitAlarms_FileEndingInALineBreak_LoadsEveryLineWithoutTheBreaks()
        Dim alrFile As String = Path.GetTempFileName()
        ' Each line ends in CR LF. Messages must come back without the break characters.
        File.WriteAllText(alrFile, "ALR:AB66.0,1,first" & vbCrLf & "ALR:AB66.1,1,second" & vbCrLf)
        Dim alarmSystem As New alrAlarmSystem
        Assert.Equal(2, CInt(alarmSystem.initAlarms(alrFile)))
        Assert.Equal({"first", "second"}, alarmSystem.Cast(Of alrAlrGroup).Single().Cast(Of alrOneAlarm).Select(Function(a) a.Msg).ToArray())
        File.Delete(alrFile)
    End Sub

    <Fact>
    Public Sub InitAlarms_LineWithoutGroup_EndsTheLoadWith0()
        Dim alrFile As String = Path.GetTempFileName()
        ' The middle line has no bit after the group. The load stops there with 0, keeping the
        ' first alarm already added and never reading the third.
        File.WriteAllText(alrFile, "ALR:AB66.0,1,first" & Environment.NewLine & "ALR:AB66,1,no group" & Environment.NewLine & "ALR:AB66.2,1,third")
        Dim alarmSystem As New alrAlarmSystem
        Assert.Equal(0, CInt(alarmSystem.initAlarms(alrFile)))
        Assert.Equal({"first"}, alarmSystem.Cast(Of alrAlrGroup).Single().Cast(Of alrOneAlarm).Select(Function(a) a.Msg).ToArray())
        File.Delete(alrFile)
    End Sub

    <Theory>
    <InlineData(Resources.CultureCodeName.it_IT, "Non connesso", "Versione 2.05")>
    <InlineData(Resources.CultureCodeName.en_GB, "Disconnected", "Version 2.05")>
    Public Sub Resources_GiveTextsInTheLanguage(language As Resources.CultureCodeName, disconnected As String, version As String)
        ' Language is shared state, so it is reset to Italian at the end for later tests.
        Resources.Language = language
        Assert.Equal(disconnected, Resources.GetValue(Resources.ResourceName.lblDisconnected))
        ' The arguments 2 and 5 become "2.05", so the format pads the second number to two digits.
        Assert.Equal(version, String.Format(Resources.GetValue(Resources.ResourceName.Versione), 2, 5))
        Resources.Language = Resources.CultureCodeName.it_IT
    End Sub
End Class
