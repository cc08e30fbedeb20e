<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmVistaCoupon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmVistaCoupon))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.CmdEstrai = New System.Windows.Forms.ToolStripButton()
        Me.txtnome = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Grid1 = New System.Windows.Forms.DataGridView()
        Me.Id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodCliente = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nominativo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Indirizzo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Citta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataScadenza = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataRitiro = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Staus = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdChiudi = New System.Windows.Forms.Button()
        Me.CmdNuovo = New System.Windows.Forms.Button()
        Me.CmdElimina = New System.Windows.Forms.Button()
        Me.CmdModifica = New System.Windows.Forms.Button()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbTipo = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CmdEstrai, Me.txtnome, Me.ToolStripLabel1, Me.ToolStripLabel2, Me.cmbTipo})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1245, 27)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'CmdEstrai
        '
        Me.CmdEstrai.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CmdEstrai.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CmdEstrai.Image = CType(resources.GetObject("CmdEstrai.Image"), System.Drawing.Image)
        Me.CmdEstrai.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CmdEstrai.Name = "CmdEstrai"
        Me.CmdEstrai.Size = New System.Drawing.Size(24, 24)
        Me.CmdEstrai.Text = "ToolStripButton2"
        '
        'txtnome
        '
        Me.txtnome.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtnome.Name = "txtnome"
        Me.txtnome.Size = New System.Drawing.Size(200, 27)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripLabel1.Size = New System.Drawing.Size(73, 24)
        Me.ToolStripLabel1.Text = "Nominativo:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 27)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Grid1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdChiudi)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdNuovo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdElimina)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdModifica)
        Me.SplitContainer1.Size = New System.Drawing.Size(1245, 671)
        Me.SplitContainer1.SplitterDistance = 600
        Me.SplitContainer1.TabIndex = 3
        '
        'Grid1
        '
        Me.Grid1.AllowUserToAddRows = False
        Me.Grid1.AllowUserToDeleteRows = False
        Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Grid1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Id, Me.Data, Me.CodCliente, Me.Nominativo, Me.Indirizzo, Me.Citta, Me.DataScadenza, Me.DataRitiro, Me.Staus})
        Me.Grid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Grid1.Location = New System.Drawing.Point(0, 0)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.ReadOnly = True
        Me.Grid1.Size = New System.Drawing.Size(1245, 600)
        Me.Grid1.TabIndex = 3
        '
        'Id
        '
        Me.Id.DataPropertyName = "Id"
        Me.Id.HeaderText = "Id"
        Me.Id.Name = "Id"
        Me.Id.ReadOnly = True
        Me.Id.Width = 40
        '
        'Data
        '
        Me.Data.DataPropertyName = "Data"
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.Width = 120
        '
        'CodCliente
        '
        Me.CodCliente.DataPropertyName = "CodCliente"
        Me.CodCliente.HeaderText = "Cod. Cliente"
        Me.CodCliente.Name = "CodCliente"
        Me.CodCliente.ReadOnly = True
        '
        'Nominativo
        '
        Me.Nominativo.DataPropertyName = "Nominativo"
        Me.Nominativo.HeaderText = "Nominativo"
        Me.Nominativo.Name = "Nominativo"
        Me.Nominativo.ReadOnly = True
        Me.Nominativo.Width = 200
        '
        'Indirizzo
        '
        Me.Indirizzo.DataPropertyName = "Indirizzo"
        Me.Indirizzo.HeaderText = "Indirizzo"
        Me.Indirizzo.Name = "Indirizzo"
        Me.Indirizzo.ReadOnly = True
        Me.Indirizzo.Width = 300
        '
        'Citta
        '
        Me.Citta.DataPropertyName = "Citta"
        Me.Citta.HeaderText = "Città"
        Me.Citta.Name = "Citta"
        Me.Citta.ReadOnly = True
        Me.Citta.Width = 150
        '
        'DataScadenza
        '
        Me.DataScadenza.DataPropertyName = "DataScadenza"
        Me.DataScadenza.FillWeight = 150.0!
        Me.DataScadenza.HeaderText = "Data Scadenza"
        Me.DataScadenza.Name = "DataScadenza"
        Me.DataScadenza.ReadOnly = True
        Me.DataScadenza.Width = 120
        '
        'DataRitiro
        '
        Me.DataRitiro.DataPropertyName = "DataRitiro"
        Me.DataRitiro.HeaderText = "Data Ritiro"
        Me.DataRitiro.Name = "DataRitiro"
        Me.DataRitiro.ReadOnly = True
        '
        'Staus
        '
        Me.Staus.DataPropertyName = "Status"
        Me.Staus.HeaderText = "Status"
        Me.Staus.Name = "Staus"
        Me.Staus.ReadOnly = True
        '
        'CmdChiudi
        '
        Me.CmdChiudi.Image = CType(resources.GetObject("CmdChiudi.Image"), System.Drawing.Image)
        Me.CmdChiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdChiudi.Location = New System.Drawing.Point(1176, 4)
        Me.CmdChiudi.Name = "CmdChiudi"
        Me.CmdChiudi.Size = New System.Drawing.Size(66, 59)
        Me.CmdChiudi.TabIndex = 77
        Me.CmdChiudi.Text = "Chi&udi"
        Me.CmdChiudi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdChiudi.UseVisualStyleBackColor = True
        '
        'CmdNuovo
        '
        Me.CmdNuovo.Image = CType(resources.GetObject("CmdNuovo.Image"), System.Drawing.Image)
        Me.CmdNuovo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdNuovo.Location = New System.Drawing.Point(3, 4)
        Me.CmdNuovo.Name = "CmdNuovo"
        Me.CmdNuovo.Size = New System.Drawing.Size(73, 59)
        Me.CmdNuovo.TabIndex = 73
        Me.CmdNuovo.Text = "&Nuovo"
        Me.CmdNuovo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdNuovo.UseVisualStyleBackColor = True
        Me.CmdNuovo.Visible = False
        '
        'CmdElimina
        '
        Me.CmdElimina.Image = CType(resources.GetObject("CmdElimina.Image"), System.Drawing.Image)
        Me.CmdElimina.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdElimina.Location = New System.Drawing.Point(154, 4)
        Me.CmdElimina.Name = "CmdElimina"
        Me.CmdElimina.Size = New System.Drawing.Size(77, 59)
        Me.CmdElimina.TabIndex = 75
        Me.CmdElimina.Text = "&Elimina"
        Me.CmdElimina.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdElimina.UseVisualStyleBackColor = True
        Me.CmdElimina.Visible = False
        '
        'CmdModifica
        '
        Me.CmdModifica.Image = CType(resources.GetObject("CmdModifica.Image"), System.Drawing.Image)
        Me.CmdModifica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdModifica.Location = New System.Drawing.Point(77, 4)
        Me.CmdModifica.Name = "CmdModifica"
        Me.CmdModifica.Size = New System.Drawing.Size(77, 59)
        Me.CmdModifica.TabIndex = 74
        Me.CmdModifica.Text = "&Modifica"
        Me.CmdModifica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdModifica.UseVisualStyleBackColor = True
        Me.CmdModifica.Visible = False
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(33, 24)
        Me.ToolStripLabel2.Text = "Tipo:"
        '
        'cmbTipo
        '
        Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipo.Name = "cmbTipo"
        Me.cmbTipo.Size = New System.Drawing.Size(121, 27)
        '
        'FrmVistaCoupon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1245, 698)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "FrmVistaCoupon"
        Me.Text = "Elenco Coupon"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents CmdEstrai As ToolStripButton
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Grid1 As DataGridView
    Friend WithEvents CmdChiudi As Button
    Friend WithEvents CmdNuovo As Button
    Friend WithEvents CmdElimina As Button
    Friend WithEvents CmdModifica As Button
    Friend WithEvents txtnome As ToolStripTextBox
    Friend WithEvents Id As DataGridViewTextBoxColumn
    Friend WithEvents Data As DataGridViewTextBoxColumn
    Friend WithEvents CodCliente As DataGridViewTextBoxColumn
    Friend WithEvents Nominativo As DataGridViewTextBoxColumn
    Friend WithEvents Indirizzo As DataGridViewTextBoxColumn
    Friend WithEvents Citta As DataGridViewTextBoxColumn
    Friend WithEvents DataScadenza As DataGridViewTextBoxColumn
    Friend WithEvents DataRitiro As DataGridViewTextBoxColumn
    Friend WithEvents Staus As DataGridViewTextBoxColumn
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents ToolStripLabel2 As ToolStripLabel
    Friend WithEvents cmbTipo As ToolStripComboBox
End Class
