<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSmartINV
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
        Me.CmdImporta = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DbGrid2 = New System.Windows.Forms.DataGridView()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dbgrid1 = New System.Windows.Forms.DataGridView()
        Me.lblchiave = New System.Windows.Forms.Label()
        Me.lbldata = New System.Windows.Forms.Label()
        Me.Codean = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Descrizione = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Qta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodArt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DbGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dbgrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdImporta
        '
        Me.CmdImporta.Location = New System.Drawing.Point(1133, 482)
        Me.CmdImporta.Name = "CmdImporta"
        Me.CmdImporta.Size = New System.Drawing.Size(76, 23)
        Me.CmdImporta.TabIndex = 8
        Me.CmdImporta.Text = "Importa"
        Me.CmdImporta.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(412, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Dettaglio lettura:"
        '
        'DbGrid2
        '
        Me.DbGrid2.AllowUserToAddRows = False
        Me.DbGrid2.AllowUserToDeleteRows = False
        Me.DbGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DbGrid2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Codean, Me.Descrizione, Me.Qta, Me.CodArt})
        Me.DbGrid2.Location = New System.Drawing.Point(415, 25)
        Me.DbGrid2.Name = "DbGrid2"
        Me.DbGrid2.ReadOnly = True
        Me.DbGrid2.Size = New System.Drawing.Size(794, 451)
        Me.DbGrid2.TabIndex = 6
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.Red
        Me.cmdDelete.Location = New System.Drawing.Point(12, 339)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(88, 23)
        Me.cmdDelete.TabIndex = 11
        Me.cmdDelete.Text = "Elimina"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Elenco Letture ( clicca sulla lettura da selezionare )"
        '
        'dbgrid1
        '
        Me.dbgrid1.AllowUserToAddRows = False
        Me.dbgrid1.AllowUserToDeleteRows = False
        Me.dbgrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dbgrid1.Location = New System.Drawing.Point(12, 28)
        Me.dbgrid1.Name = "dbgrid1"
        Me.dbgrid1.ReadOnly = True
        Me.dbgrid1.Size = New System.Drawing.Size(372, 305)
        Me.dbgrid1.TabIndex = 9
        '
        'lblchiave
        '
        Me.lblchiave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblchiave.Location = New System.Drawing.Point(16, 521)
        Me.lblchiave.Name = "lblchiave"
        Me.lblchiave.Size = New System.Drawing.Size(265, 22)
        Me.lblchiave.TabIndex = 12
        '
        'lbldata
        '
        Me.lbldata.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldata.Location = New System.Drawing.Point(317, 521)
        Me.lbldata.Name = "lbldata"
        Me.lbldata.Size = New System.Drawing.Size(80, 22)
        Me.lbldata.TabIndex = 13
        '
        'Codean
        '
        Me.Codean.DataPropertyName = "Codean"
        Me.Codean.HeaderText = "Codean"
        Me.Codean.Name = "Codean"
        Me.Codean.ReadOnly = True
        '
        'Descrizione
        '
        Me.Descrizione.DataPropertyName = "Desart"
        Me.Descrizione.HeaderText = "Descrizione"
        Me.Descrizione.Name = "Descrizione"
        Me.Descrizione.ReadOnly = True
        Me.Descrizione.Width = 400
        '
        'Qta
        '
        Me.Qta.DataPropertyName = "Qta"
        Me.Qta.HeaderText = "Q.ta"
        Me.Qta.Name = "Qta"
        Me.Qta.ReadOnly = True
        '
        'CodArt
        '
        Me.CodArt.DataPropertyName = "Codart"
        Me.CodArt.HeaderText = "Cod.Art."
        Me.CodArt.Name = "CodArt"
        Me.CodArt.ReadOnly = True
        '
        'frmSmartINV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1221, 552)
        Me.Controls.Add(Me.lbldata)
        Me.Controls.Add(Me.lblchiave)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dbgrid1)
        Me.Controls.Add(Me.CmdImporta)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DbGrid2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSmartINV"
        Me.Text = "Smart INV"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DbGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dbgrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdImporta As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DbGrid2 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dbgrid1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblchiave As System.Windows.Forms.Label
    Friend WithEvents lbldata As System.Windows.Forms.Label
    Friend WithEvents Codean As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Descrizione As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Qta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodArt As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
