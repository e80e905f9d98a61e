<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmStoricoProduzione
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStoricoProduzione))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdRemoveFilter = New System.Windows.Forms.Button()
        Me.cmdBabyFilter = New System.Windows.Forms.Button()
        Me.cmdNormalFilter = New System.Windows.Forms.Button()
        Me.dateTo = New System.Windows.Forms.DateTimePicker()
        Me.cmdFilter = New System.Windows.Forms.Button()
        Me.dateFrom = New System.Windows.Forms.DateTimePicker()
        Me.sbStatusBar = New System.Windows.Forms.StatusStrip()
        Me.lblMess = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.DataReportDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TimeCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tipo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.TipoPizzaBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ReportDataSet = New industry4_0.reportDataSet()
        Me.QuotaAsseOrizzontale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuotaAsseVerticale = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataReportBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DataReportTableAdapter = New industry4_0.reportDataSetTableAdapters.dataReportTableAdapter()
        Me.TableAdapterManager = New industry4_0.reportDataSetTableAdapters.TableAdapterManager()
        Me.TipoPizzaTableAdapter = New industry4_0.reportDataSetTableAdapters.tipoPizzaTableAdapter()
        Me.Panel1.SuspendLayout()
        Me.sbStatusBar.SuspendLayout()
        CType(Me.DataReportDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TipoPizzaBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReportDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataReportBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdRemoveFilter)
        Me.Panel1.Controls.Add(Me.cmdBabyFilter)
        Me.Panel1.Controls.Add(Me.cmdNormalFilter)
        Me.Panel1.Controls.Add(Me.dateTo)
        Me.Panel1.Controls.Add(Me.cmdFilter)
        Me.Panel1.Controls.Add(Me.dateFrom)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(684, 83)
        Me.Panel1.TabIndex = 1
        '
        'cmdRemoveFilter
        '
        Me.cmdRemoveFilter.Location = New System.Drawing.Point(415, 46)
        Me.cmdRemoveFilter.Name = "cmdRemoveFilter"
        Me.cmdRemoveFilter.Size = New System.Drawing.Size(260, 32)
        Me.cmdRemoveFilter.TabIndex = 6
        Me.cmdRemoveFilter.Text = "RESET FILTRI"
        Me.cmdRemoveFilter.UseVisualStyleBackColor = True
        '
        'cmdBabyFilter
        '
        Me.cmdBabyFilter.Location = New System.Drawing.Point(574, 9)
        Me.cmdBabyFilter.Name = "cmdBabyFilter"
        Me.cmdBabyFilter.Size = New System.Drawing.Size(101, 32)
        Me.cmdBabyFilter.TabIndex = 5
        Me.cmdBabyFilter.Text = "BABY"
        Me.cmdBabyFilter.UseVisualStyleBackColor = True
        '
        'cmdNormalFilter
        '
        Me.cmdNormalFilter.Location = New System.Drawing.Point(467, 8)
        Me.cmdNormalFilter.Name = "cmdNormalFilter"
        Me.cmdNormalFilter.Size = New System.Drawing.Size(101, 32)
        Me.cmdNormalFilter.TabIndex = 4
        Me.cmdNormalFilter.Text = "NORMALE"
        Me.cmdNormalFilter.UseVisualStyleBackColor = True
        '
        'dateTo
        '
        Me.dateTo.Location = New System.Drawing.Point(209, 12)
        Me.dateTo.Name = "dateTo"
        Me.dateTo.Size = New System.Drawing.Size(200, 20)
        Me.dateTo.TabIndex = 3
        '
        'cmdFilter
        '
        Me.cmdFilter.BackColor = System.Drawing.Color.Silver
        Me.cmdFilter.Image = My.Resources.Resources._84
        Me.cmdFilter.Location = New System.Drawing.Point(415, 8)
        Me.cmdFilter.Name = "cmdFilter"
        Me.cmdFilter.Size = New System.Drawing.Size(46, 32)
        Me.cmdFilter.TabIndex = 2
        Me.cmdFilter.UseVisualStyleBackColor = False
        '
        'dateFrom
        '
        Me.dateFrom.Location = New System.Drawing.Point(3, 12)
        Me.dateFrom.Name = "dateFrom"
        Me.dateFrom.Size = New System.Drawing.Size(200, 20)
        Me.dateFrom.TabIndex = 1
        '
        'sbStatusBar
        '
        Me.sbStatusBar.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbStatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblMess})
        Me.sbStatusBar.Location = New System.Drawing.Point(0, 634)
        Me.sbStatusBar.Name = "sbStatusBar"
        Me.sbStatusBar.Size = New System.Drawing.Size(684, 26)
        Me.sbStatusBar.TabIndex = 14
        Me.sbStatusBar.Text = "StatusStrip1"
        '
        'lblMess
        '
        Me.lblMess.Name = "lblMess"
        Me.lblMess.Size = New System.Drawing.Size(669, 21)
        Me.lblMess.Spring = True
        Me.lblMess.Text = "Messaggi:"
        Me.lblMess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(606, 584)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 47)
        Me.cmdClose.TabIndex = 16
        Me.cmdClose.Text = "Chiudi"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'DataReportDataGridView
        '
        Me.DataReportDataGridView.AllowUserToAddRows = False
        Me.DataReportDataGridView.AutoGenerateColumns = False
        Me.DataReportDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataReportDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.nCol, Me.TimeCol, Me.Tipo, Me.QuotaAsseOrizzontale, Me.QuotaAsseVerticale})
        Me.DataReportDataGridView.DataSource = Me.DataReportBindingSource
        Me.DataReportDataGridView.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataReportDataGridView.Location = New System.Drawing.Point(0, 83)
        Me.DataReportDataGridView.Name = "DataReportDataGridView"
        Me.DataReportDataGridView.Size = New System.Drawing.Size(684, 495)
        Me.DataReportDataGridView.TabIndex = 17
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ID"
        Me.DataGridViewTextBoxColumn1.HeaderText = "ID"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'nCol
        '
        Me.nCol.HeaderText = "N°"
        Me.nCol.Name = "nCol"
        Me.nCol.ReadOnly = True
        Me.nCol.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.nCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.nCol.Width = 50
        '
        'TimeCol
        '
        Me.TimeCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TimeCol.DataPropertyName = "TimeCol"
        DataGridViewCellStyle1.Format = "G"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.TimeCol.DefaultCellStyle = DataGridViewCellStyle1
        Me.TimeCol.HeaderText = "Data ora"
        Me.TimeCol.Name = "TimeCol"
        Me.TimeCol.ReadOnly = True
        Me.TimeCol.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TimeCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TimeCol.Width = 150
        '
        'Tipo
        '
        Me.Tipo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Tipo.DataPropertyName = "Tipo"
        Me.Tipo.DataSource = Me.TipoPizzaBindingSource
        Me.Tipo.DisplayMember = "tipoPizza"
        Me.Tipo.HeaderText = "Tipo pizza"
        Me.Tipo.Name = "Tipo"
        Me.Tipo.ReadOnly = True
        Me.Tipo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tipo.ValueMember = "idPizza"
        Me.Tipo.Width = 80
        '
        'TipoPizzaBindingSource
        '
        Me.TipoPizzaBindingSource.DataMember = "tipoPizza"
        Me.TipoPizzaBindingSource.DataSource = Me.ReportDataSet
        '
        'ReportDataSet
        '
        Me.ReportDataSet.DataSetName = "reportDataSet"
        Me.ReportDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'QuotaAsseOrizzontale
        '
        Me.QuotaAsseOrizzontale.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.QuotaAsseOrizzontale.DataPropertyName = "QuotaAsseOrizzontale"
        Me.QuotaAsseOrizzontale.HeaderText = "Quota orizz."
        Me.QuotaAsseOrizzontale.Name = "QuotaAsseOrizzontale"
        Me.QuotaAsseOrizzontale.ReadOnly = True
        Me.QuotaAsseOrizzontale.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QuotaAsseOrizzontale.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.QuotaAsseOrizzontale.Width = 150
        '
        'QuotaAsseVerticale
        '
        Me.QuotaAsseVerticale.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.QuotaAsseVerticale.DataPropertyName = "QuotaAsseVerticale"
        Me.QuotaAsseVerticale.HeaderText = "Pressata"
        Me.QuotaAsseVerticale.Name = "QuotaAsseVerticale"
        Me.QuotaAsseVerticale.ReadOnly = True
        Me.QuotaAsseVerticale.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.QuotaAsseVerticale.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataReportBindingSource
        '
        Me.DataReportBindingSource.DataMember = "dataReport"
        Me.DataReportBindingSource.DataSource = Me.ReportDataSet
        '
        'DataReportTableAdapter
        '
        Me.DataReportTableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.dataReportTableAdapter = Me.DataReportTableAdapter
        Me.TableAdapterManager.tipoPizzaTableAdapter = Nothing
        Me.TableAdapterManager.UpdateOrder = industry4_0.reportDataSetTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'TipoPizzaTableAdapter
        '
        Me.TipoPizzaTableAdapter.ClearBeforeFill = True
        '
        'frmStoricoProduzione
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 660)
        Me.Controls.Add(Me.DataReportDataGridView)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.sbStatusBar)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStoricoProduzione"
        Me.Text = "DATI DI PRODUZIONE"
        Me.Panel1.ResumeLayout(False)
        Me.sbStatusBar.ResumeLayout(False)
        Me.sbStatusBar.PerformLayout()
        CType(Me.DataReportDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TipoPizzaBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReportDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataReportBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdFilter As Button
    Friend WithEvents dateFrom As DateTimePicker
    Friend WithEvents sbStatusBar As StatusStrip
    Friend WithEvents cmdClose As Button
    Friend WithEvents lblMess As ToolStripStatusLabel
    Friend WithEvents ReportDataSet As reportDataSet
    Friend WithEvents DataReportBindingSource As BindingSource
    Friend WithEvents DataReportTableAdapter As reportDataSetTableAdapters.dataReportTableAdapter
    Friend WithEvents TableAdapterManager As reportDataSetTableAdapters.TableAdapterManager
    Friend WithEvents DataReportDataGridView As DataGridView
    Friend WithEvents TipoPizzaBindingSource As BindingSource
    Friend WithEvents TipoPizzaTableAdapter As reportDataSetTableAdapters.tipoPizzaTableAdapter
    Friend WithEvents dateTo As DateTimePicker
    Friend WithEvents cmdNormalFilter As Button
    Friend WithEvents cmdBabyFilter As Button
    Friend WithEvents cmdRemoveFilter As Button
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents nCol As DataGridViewTextBoxColumn
    Friend WithEvents TimeCol As DataGridViewTextBoxColumn
    Friend WithEvents Tipo As DataGridViewComboBoxColumn
    Friend WithEvents QuotaAsseOrizzontale As DataGridViewTextBoxColumn
    Friend WithEvents QuotaAsseVerticale As DataGridViewTextBoxColumn
End Class
