''' <summary>
''' Shows the stored production report in a grid, labels it in the chosen language, and lets the
''' user filter, renumber and delete rows. On load, the pizza-type lookup table and the report table
''' are filled into ReportDataSet, and the grid binds to the report through DataReportBindingSource.
''' Each filter button replaces the binding source's filter, then calls columnNumbering so the
''' sequence column matches the visible rows. A deleted row is removed through the binding source
''' and saved with the table adapter.
''' </summary>
Public Class frmStoricoProduzione

    Dim intSelectedRows As New List(Of Integer)
#Region "LOAD"
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'LOAD
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub frmStoricoProduzione_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Text = Resources.GetValue(Resources.ResourceName.frmStoricoTitle)
        Dim tipocelle As DataGridViewComboBoxColumn

        With DataReportDataGridView
            ' Headers are set by column position, so reordering the grid columns changes which
            ' header gets which caption.
            .Columns(2).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.dateCol)
            .Columns(3).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.typeCol)
            .Columns(4).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.horCol)
            .Columns(5).HeaderCell.Value = Resources.GetValue(Resources.ResourceName.pressCol)
        End With
        cmdClose.Text = Resources.GetValue(Resources.ResourceName.lblExit)
        sbStatusBar.Items("lblMess").Text = Resources.GetValue(Resources.ResourceName.lblMess)
        cmdNormalFilter.Text = Resources.GetValue(Resources.ResourceName.TipoPizza_00)
        cmdBabyFilter.Text = Resources.GetValue(Resources.ResourceName.TipoPizza_01)
        cmdRemoveFilter.Text = Resources.GetValue(Resources.ResourceName.lblRemoveFilters)

        ' The type table is filled before the report so the Tipo combo column already has its
        ' lookup rows when report rows bind to it.
        Me.TipoPizzaTableAdapter.Fill(Me.ReportDataSet.tipoPizza)
        Me.DataReportTableAdapter.Fill(Me.ReportDataSet.dataReport)

        ' Newest rows come first, and numbering runs after sorting so that 1 marks the latest
        ' record.
        DataReportBindingSource.Sort = "TimeCol DESC"
        columnNumbering()

        tipocelle = CType(Me.DataReportDataGridView.Columns("Tipo"), DataGridViewComboBoxColumn)

        ' Index 1 shows the English type names; 0 and any other value fall back to the tipoPizza
        ' column.
        Select Case My.Settings.languageIndex

            Case 0 'Italiano

                tipocelle.DisplayMember = "tipoPizza"

            Case 1 ' Inglese

                tipocelle.DisplayMember = "tipoPizza_en_GB"

            Case Else

                tipocelle.DisplayMember = "tipoPizza"

        End Select

    End Sub
#End Region


    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    'cmdFilter
    Private Sub cmdFilter_Click(sender As Object, e As EventArgs) Handles cmdFilter.Click

        ' The upper bound is the day after dateTo with a strict less-than, so all of dateTo is
        ' kept: a dateTo of the 5th gives TimeCol < the 6th.
        DataReportBindingSource.Filter = "TimeCol >= '" & (String.Format("{0:dd/MM/yyyy}", dateFrom.Value.Date & "'")) & " and TimeCol < '" & (String.Format("{0:dd/MM/yyyy}", dateTo.Value.Date.AddDays(1) & "'"))

        columnNumbering()

    End Sub

    'cmdNormalFilter
    Private Sub cmdNormalFilter_Click(sender As Object, e As EventArgs) Handles cmdNormalFilter.Click

        ' Setting Filter replaces any earlier filter, including a date range, so filters do not
        ' combine.
        DataReportBindingSource.Filter = "Tipo = 1"

        columnNumbering()

    End Sub

    'cmdBabyFilter
    Private Sub cmdBabyFilter_Click(sender As Object, e As EventArgs) Handles cmdBabyFilter.Click
        ' ID tipo pizza BABY = 2

        DataReportBindingSource.Filter = "Tipo = 2"

        columnNumbering()

    End Sub

    'cmdRemoveFilter
    Private Sub cmdRemoveFilter_Click(sender As Object, e As EventArgs) Handles cmdRemoveFilter.Click

        DataReportBindingSource.RemoveFilter()


        columnNumbering()

    End Sub
    ''' <summary>
    ''' Writes 1 to n into cell 1 in the current display order; these numbers are rewritten after
    ''' every sort or filter.
    ''' </summary>
    Private Sub columnNumbering()

        Try
            With DataReportDataGridView

                ' Every row is a record: the grid shows no new-record row, as adding rows is
                ' not allowed.
                For i = 0 To .Rows.Count - 1
                    .Rows(i).Cells(1).Value = (i + 1).ToString
                Next

            End With

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataReportDataGridView_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataReportDataGridView.RowHeaderMouseClick

        With DataReportDataGridView

            Dim hittestinfo As DataGridView.HitTestInfo = .HitTest(e.X, e.Y)

            ' Only a click on the top-left header cell deletes; the current row is removed and the
            ' report table's changes are written back through the adapter.
            If (hittestinfo.Type = DataGridViewHitTestType.TopLeftHeader) Then

                Me.DataReportBindingSource.RemoveCurrent()
                Me.DataReportBindingSource.EndEdit()
                Me.DataReportTableAdapter.Update(Me.ReportDataSet.dataReport)

            End If

        End With

    End Sub

End Class
