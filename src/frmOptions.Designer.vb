<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPanelAddress = New System.Windows.Forms.Label()
        Me.txtPanelAddress = New System.Windows.Forms.TextBox()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.optItaliano = New System.Windows.Forms.RadioButton()
        Me.optEnglish = New System.Windows.Forms.RadioButton()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPanelAddress
        '
        Me.lblPanelAddress.Location = New System.Drawing.Point(12, 15)
        Me.lblPanelAddress.Name = "lblPanelAddress"
        Me.lblPanelAddress.Size = New System.Drawing.Size(170, 20)
        Me.lblPanelAddress.TabIndex = 0
        Me.lblPanelAddress.Text = "Indirizzo IP del pannello:"
        '
        'txtPanelAddress
        '
        Me.txtPanelAddress.Location = New System.Drawing.Point(188, 12)
        Me.txtPanelAddress.MaxLength = 15
        Me.txtPanelAddress.Name = "txtPanelAddress"
        Me.txtPanelAddress.Size = New System.Drawing.Size(150, 20)
        Me.txtPanelAddress.TabIndex = 1
        '
        'lblLanguage
        '
        Me.lblLanguage.Location = New System.Drawing.Point(12, 60)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(170, 20)
        Me.lblLanguage.TabIndex = 2
        Me.lblLanguage.Text = "Lingua:"
        '
        'optItaliano
        '
        Me.optItaliano.Appearance = System.Windows.Forms.Appearance.Button
        Me.optItaliano.Image = My.Resources.Resources.itround
        Me.optItaliano.Location = New System.Drawing.Point(188, 45)
        Me.optItaliano.Name = "optItaliano"
        Me.optItaliano.Size = New System.Drawing.Size(70, 50)
        Me.optItaliano.TabIndex = 3
        Me.optItaliano.TabStop = True
        Me.optItaliano.UseVisualStyleBackColor = True
        '
        'optEnglish
        '
        Me.optEnglish.Appearance = System.Windows.Forms.Appearance.Button
        Me.optEnglish.Image = My.Resources.Resources.FlagGB
        Me.optEnglish.Location = New System.Drawing.Point(268, 45)
        Me.optEnglish.Name = "optEnglish"
        Me.optEnglish.Size = New System.Drawing.Size(70, 50)
        Me.optEnglish.TabIndex = 4
        Me.optEnglish.TabStop = True
        Me.optEnglish.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(12, 110)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(326, 20)
        Me.lblMessage.TabIndex = 5
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(182, 140)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(75, 47)
        Me.cmdSave.TabIndex = 6
        Me.cmdSave.Text = "Salva"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(263, 140)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 47)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Chiudi"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(350, 199)
        Me.Controls.Add(Me.lblPanelAddress)
        Me.Controls.Add(Me.txtPanelAddress)
        Me.Controls.Add(Me.lblLanguage)
        Me.Controls.Add(Me.optItaliano)
        Me.Controls.Add(Me.optEnglish)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = My.Resources.Resources.Icona_4_0
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OPZIONI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPanelAddress As System.Windows.Forms.Label
    Friend WithEvents txtPanelAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents optItaliano As System.Windows.Forms.RadioButton
    Friend WithEvents optEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
