Imports System.IO
Imports System.Reflection
Imports Program = industry4_0.My.MyProject
Imports Settings = industry4_0.My.MySettings

''' <summary>
''' The production history on a report.accdb made by the test through the program's own insert.
''' </summary>
Public Class HistoryTests
    ''' <summary>
    ''' This is the report.accdb in the test's base directory. Every openHistory call rebuilds it,
    ''' so each test starts from the same three records.
    ''' </summary>
    Private Shared ReadOnly mDbPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "report.accdb")

    Private Shared Function openHistory(languageIndex As Integer) As frmStoricoProduzione
        ' Deleting the file first leaves only the three records below, whatever an earlier test
        ' stored.
        File.Delete(mDbPath)
        Dim cn = openOleDbConnection(mDbPath)
        ' The arguments are time, type id, horizontal quote and vertical quote. Type 1 appears
        ' twice, on the 10th and the 12th, and type 2 once on the 11th, the BABY record.
        aggiornaTabellaDataReport(cn, #3/10/2026 9:00:00 AM#, 1, 10, 11)
        aggiornaTabellaDataReport(cn, #3/11/2026 3:30:00 PM#, 2, 20, 21)
        aggiornaTabellaDataReport(cn, #3/12/2026 8:00:00 AM#, 1, 30, 31)
        closeOleDbConnection(cn)
        Return Ui(Function()
                      ' The language is set before the form is taken from Program.Forms and shown,
                      ' so the form's load sees the chosen language.
                      Settings.Default.languageIndex = languageIndex
                      Dim form As frmStoricoProduzione = Program.Forms.frmStoricoProduzione
                      form.Show()
                      Return form
                  End Function)
    End Function

    ''' <summary>
    ''' The grid's records as "N° type day hour". The type is the Tipo column's DisplayMember of
    ''' the pizza type whose idPizza is the record's value, which Windows paints; Mono's combo
    ''' cells paint the value itself.
    ''' </summary>
    Private Shared Function shown(form As frmStoricoProduzione) As String()
        Return Ui(Function()
                      ' As read below, cell 1 is the row number, cell 2 the time, cell 3 the type
                      ' id, and cells 4 and 5 the horizontal and vertical quotes.
                      Dim tipo As DataGridViewComboBoxColumn = CType(form.DataReportDataGridView.Columns("Tipo"), DataGridViewComboBoxColumn)
                      Return form.DataReportDataGridView.Rows.Cast(Of DataGridViewRow).Select(
                          Function(r) String.Format("{0} {1} {2:dd HH:mm}", r.Cells(1).Value, form.ReportDataSet.tipoPizza.Rows.Find(r.Cells(3).Value)(tipo.DisplayMember), r.Cells(2).Value)).ToArray()
                  End Function)
    End Function

    <Theory>
    <InlineData(0, "NORMALE")>
    <InlineData(1, "NORMAL")>
    Public Sub Opens_NewestFirstNumbered_WithTypeNamesInChosenLanguage(languageIndex As Integer, normale As String)
        Dim form As frmStoricoProduzione = openHistory(languageIndex)
        Try
            ' Rows are numbered from 1, newest first: the 12th at 08:00 is number 1 and the 10th
            ' at 09:00 is number 3.
            Assert.Equal({"1 " & normale & " 12 08:00", "2 BABY 11 15:30", "3 " & normale & " 10 09:00"}, shown(form))
            ' The horizontal quote is under the horizontal header, the vertical one under pressing.
            Assert.Equal({30, 31}, Ui(Function() New Integer() {CInt(form.DataReportDataGridView.Rows(0).Cells(4).Value), CInt(form.DataReportDataGridView.Rows(0).Cells(5).Value)}))
        Finally
            CloseForm(form)
            ' Reset in Finally so later tests open in Italian even when an assertion fails.
            Settings.Default.languageIndex = 0
        End Try
    End Sub

    <Fact>
    Public Sub Filters_ByTypeAndDateRange_AndReset()
        Dim form As frmStoricoProduzione = openHistory(0)
        Try
            Ui(Sub() form.cmdNormalFilter.PerformClick())
            ' The filter renumbers the rows it keeps, so the two NORMALE records become 1 and 2.
            Assert.Equal({"1 NORMALE 12 08:00", "2 NORMALE 10 09:00"}, shown(form))
            Ui(Sub() form.cmdBabyFilter.PerformClick())
            Assert.Equal({"1 BABY 11 15:30"}, shown(form))
            Ui(Sub() form.cmdRemoveFilter.PerformClick())
            Assert.Equal(3, shown(form).Length)
            ' One day as both ends of the range keeps that whole day.
            Ui(Sub()
                   ' Both pickers hold the 11th. The record at 15:30 still passes, so the upper
                   ' end of the range takes in the whole day and not only its midnight.
                   form.dateFrom.Value = #3/11/2026#
                   form.dateTo.Value = #3/11/2026#
                   form.cmdFilter.PerformClick()
               End Sub)
            Assert.Equal({"1 BABY 11 15:30"}, shown(form))
            Ui(Sub()
                   ' Widening the range to the 12th adds the 08:00 record of that day but still
                   ' leaves out the 10th.
                   form.dateTo.Value = #3/12/2026#
                   form.cmdFilter.PerformClick()
               End Sub)
            Assert.Equal({"1 NORMALE 12 08:00", "2 BABY 11 15:30"}, shown(form))
        Finally
            CloseForm(form)
        End Try
    End Sub

    <Fact>
    Public Sub RowHeaderClick_DeletesTheRecordFromTheDatabase()
        Dim form As frmStoricoProduzione = openHistory(0)
        Try
            Ui(Sub()
                   ' With rows newest first, position 1 is the BABY record of the 11th, which has
                   ' ID 2.
                   form.DataReportBindingSource.Position = 1
                   ' Column index -1 marks the row header, and row index 1 matches the position
                   ' set above.
                   Dim click As New DataGridViewCellMouseEventArgs(-1, 1, 5, 5, New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
                   ' OnRowHeaderMouseClick is protected, so it is called by reflection to raise
                   ' RowHeaderMouseClick as a real click would.
                   GetType(DataGridView).GetMethod("OnRowHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.DataReportDataGridView, {click})
               End Sub)
            Dim stored As New reportDataSet.dataReportDataTable
            ' A fresh table filled from the database, not the form's dataset, shows whether the
            ' delete actually reached the file.
            Call New reportDataSetTableAdapters.dataReportTableAdapter().Fill(stored)
            ' The IDs are sorted because the order of Fill is not what is tested. IDs 1 and 3 must
            ' remain.
            Assert.Equal({1, 3}, stored.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))).OrderBy(Function(id) id).ToArray())
        Finally
            CloseForm(form)
        End Try
    End Sub
End Class
