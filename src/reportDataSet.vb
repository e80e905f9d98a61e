Imports System.Data.OleDb

''' <summary>
''' Dati di produzione of report.accdb: the records of table dataReport and the pizza types of
''' table tipoPizza that name their Tipo.
''' </summary>
Public Class reportDataSet
    Inherits DataSet

    ''' <summary>
    ''' Both tables are created with the dataset and returned by the read-only properties below, so
    ''' callers always work on these same instances.
    ''' </summary>
    Private ReadOnly mDataReport As New dataReportDataTable
    Private ReadOnly mTipoPizza As New tipoPizzaDataTable

    Public Sub New()
        Me.DataSetName = "reportDataSet"
        Me.Tables.Add(mDataReport)
        Me.Tables.Add(mTipoPizza)
    End Sub

    Public ReadOnly Property dataReport() As dataReportDataTable
        Get
            Return mDataReport
        End Get
    End Property

    Public ReadOnly Property tipoPizza() As tipoPizzaDataTable
        Get
            Return mTipoPizza
        End Get
    End Property

    Public Class dataReportDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("dataReport")
            ' ID is the primary key. The auto-increment only numbers rows added locally, and
            ' Update relies on ID to delete database records.
            Dim colID As DataColumn = Columns.Add("ID", GetType(Integer))
            colID.AutoIncrement = True
            Columns.Add("TimeCol", GetType(Date))
            Columns.Add("Tipo", GetType(Integer))
            Columns.Add("QuotaAsseOrizzontale", GetType(Integer))
            Columns.Add("QuotaAsseVerticale", GetType(Integer))
            PrimaryKey = New DataColumn() {colID}
        End Sub
    End Class

    Public Class tipoPizzaDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("tipoPizza")
            ' idPizza is the key that a dataReport record's Tipo is found by with Rows.Find. The
            ' two name columns hold the Italian and English name of each type.
            Dim colIdPizza As DataColumn = Columns.Add("idPizza", GetType(Integer))
            Columns.Add("tipoPizza", GetType(String))
            Columns.Add("tipoPizza_en_GB", GetType(String))
            PrimaryKey = New DataColumn() {colIdPizza}
        End Sub
    End Class
End Class

Namespace reportDataSetTableAdapters

    ''' <summary>
    ''' Reads table dataReport of report.accdb and deletes from it the records removed in the
    ''' dataset.
    ''' </summary>
    Public Class dataReportTableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' When False, DataTable.Load merges into the rows already present, matching them by
        ''' primary key, so a repeated fill updates rows instead of duplicating them.
        ''' </summary>
        Public Property ClearBeforeFill() As Boolean

        Public Sub Fill(dataTable As reportDataSet.dataReportDataTable)
            fillTable(dataTable, "SELECT ID, TimeCol, Tipo, QuotaAsseOrizzontale, QuotaAsseVerticale FROM dataReport", ClearBeforeFill)
        End Sub

        ''' <summary>
        ''' Sends the rows deleted in dataTable to the database as deletes and returns how many
        ''' records were removed.
        ''' </summary>
        Public Function Update(dataTable As reportDataSet.dataReportDataTable) As Integer
            Dim deleted As Integer = 0
            Using cn As New OleDbConnection(My.Settings.reportConnectionString)
                ' A single parameterised command is reused for every deleted row. OleDb binds the
                ' ? by position, so the name "ID" only labels the value.
                Dim cmd As New OleDbCommand("DELETE FROM dataReport WHERE ID = ?", cn)
                cn.Open()
                ' The Deleted row state selects only rows removed in the dataset. Their current
                ' values can no longer be read, which is why the ID comes from the Original
                ' version.
                For Each row As DataRow In dataTable.Select("", "", DataViewRowState.Deleted)
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("ID", row("ID", DataRowVersion.Original))
                    ' ExecuteNonQuery returns the rows affected, so a record already gone from the
                    ' database adds 0 instead of raising an error.
                    deleted += cmd.ExecuteNonQuery()
                    ' Accepting a deleted row removes it from the table for good, so a later
                    ' Update does not send the same delete again. Added or changed rows are never
                    ' written here.
                    row.AcceptChanges()
                Next
            End Using
            Return deleted
        End Function
    End Class

    ''' <summary>
    ''' Reads table tipoPizza of report.accdb.
    ''' </summary>
    Public Class tipoPizzaTableAdapter
        Inherits System.ComponentModel.Component

        Public Property ClearBeforeFill() As Boolean

        Public Sub Fill(dataTable As reportDataSet.tipoPizzaDataTable)
            fillTable(dataTable, "SELECT idPizza, tipoPizza, tipoPizza_en_GB FROM tipoPizza", ClearBeforeFill)
        End Sub
    End Class

    ''' <summary>
    ''' Holds the table adapters of reportDataSet, as the designer sets them.
    ''' </summary>
    Public Class TableAdapterManager
        Inherits System.ComponentModel.Component

        Public Enum UpdateOrderOption
            InsertUpdateDelete = 0
        End Enum

        Public Property BackupDataSetBeforeUpdate() As Boolean
        Public Property UpdateOrder() As UpdateOrderOption
        Public Property dataReportTableAdapter() As dataReportTableAdapter
        Public Property tipoPizzaTableAdapter() As tipoPizzaTableAdapter
    End Class

    Module TableAdapterHelpers
        Friend Sub fillTable(dataTable As DataTable, query As String, clearBeforeFill As Boolean)
            ' Without clearing, rows that are no longer in the database stay in the table, because
            ' Load only adds or merges rows.
            If clearBeforeFill Then dataTable.Clear()
            ' Each fill opens its own connection and closes it at End Using, after Load has read
            ' the reader to the end.
            Using cn As New OleDbConnection(My.Settings.reportConnectionString)
                cn.Open()
                dataTable.Load(New OleDbCommand(query, cn).ExecuteReader())
            End Using
        End Sub
    End Module
End Namespace
