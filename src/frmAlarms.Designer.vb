<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlarms
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    'Non modificarla nell'editor del codice. Per crearlo è possibile utilizzare Progettazione Windows Form.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlarms))
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.timLettura = New System.Windows.Forms.Timer(Me.components)
        Me.lstAllarmi = New System.Windows.Forms.ListView()
        Me.data = New System.Windows.Forms.ColumnHeader()
        Me.descrizione = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(713, 390)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 47)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "Chiudi"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'timLettura
        '
        '
        'lstAllarmi
        '
        Me.lstAllarmi.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAllarmi.BackColor = System.Drawing.Color.Black
        Me.lstAllarmi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.data, Me.descrizione})
        Me.lstAllarmi.ForeColor = System.Drawing.Color.Red
        Me.lstAllarmi.FullRowSelect = True
        Me.lstAllarmi.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstAllarmi.HideSelection = False
        Me.lstAllarmi.Location = New System.Drawing.Point(12, 12)
        Me.lstAllarmi.Name = "lstAllarmi"
        Me.lstAllarmi.ShowGroups = False
        Me.lstAllarmi.Size = New System.Drawing.Size(776, 372)
        Me.lstAllarmi.TabIndex = 15
        Me.lstAllarmi.UseCompatibleStateImageBehavior = False
        Me.lstAllarmi.View = System.Windows.Forms.View.Details
        '
        'data
        '
        Me.data.Text = "Data/ora"
        Me.data.Width = 120
        '
        'descrizione
        '
        Me.descrizione.Text = "Allarme"
        Me.descrizione.Width = 650
        '
        'frmAlarms
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 466)
        Me.Controls.Add(Me.lstAllarmi)
        Me.Controls.Add(Me.cmdClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAlarms"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALLARMI"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents timLettura As System.Windows.Forms.Timer
    Friend WithEvents lstAllarmi As System.Windows.Forms.ListView
    Friend WithEvents data As System.Windows.Forms.ColumnHeader
    Friend WithEvents descrizione As System.Windows.Forms.ColumnHeader
End Class
