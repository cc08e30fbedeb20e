<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCoupon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCoupon))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDataPrestazione = New System.Windows.Forms.DateTimePicker()
        Me.txtValidita = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCodCliente = New System.Windows.Forms.TextBox()
        Me.txtNominativo = New System.Windows.Forms.TextBox()
        Me.txtScadenza = New System.Windows.Forms.TextBox()
        Me.CmdNuovo = New System.Windows.Forms.Button()
        Me.CmdElimina = New System.Windows.Forms.Button()
        Me.CmdModifica = New System.Windows.Forms.Button()
        Me.CmdChiudi = New System.Windows.Forms.Button()
        Me.CmdSALVA = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblRECORDID = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.txtValidita, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblRECORDID)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtScadenza)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtNominativo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtCodCliente)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtValidita)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtDataPrestazione)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdSALVA)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdChiudi)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdNuovo)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdModifica)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CmdElimina)
        Me.SplitContainer1.Size = New System.Drawing.Size(685, 261)
        Me.SplitContainer1.SplitterDistance = 196
        Me.SplitContainer1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Data:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Codice Cliente:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(244, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Nominativo:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Validità:"
        '
        'txtDataPrestazione
        '
        Me.txtDataPrestazione.CustomFormat = "   "
        Me.txtDataPrestazione.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDataPrestazione.Location = New System.Drawing.Point(46, 18)
        Me.txtDataPrestazione.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDataPrestazione.Name = "txtDataPrestazione"
        Me.txtDataPrestazione.Size = New System.Drawing.Size(127, 20)
        Me.txtDataPrestazione.TabIndex = 83
        Me.txtDataPrestazione.Value = New Date(2020, 8, 8, 0, 0, 0, 0)
        Me.txtDataPrestazione.Visible = False
        '
        'txtValidita
        '
        Me.txtValidita.Location = New System.Drawing.Point(71, 113)
        Me.txtValidita.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.txtValidita.Name = "txtValidita"
        Me.txtValidita.Size = New System.Drawing.Size(71, 20)
        Me.txtValidita.TabIndex = 84
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 151)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 85
        Me.Label5.Text = "Scadenza:"
        '
        'txtCodCliente
        '
        Me.txtCodCliente.Location = New System.Drawing.Point(90, 45)
        Me.txtCodCliente.Name = "txtCodCliente"
        Me.txtCodCliente.Size = New System.Drawing.Size(107, 20)
        Me.txtCodCliente.TabIndex = 86
        '
        'txtNominativo
        '
        Me.txtNominativo.Location = New System.Drawing.Point(313, 45)
        Me.txtNominativo.Name = "txtNominativo"
        Me.txtNominativo.Size = New System.Drawing.Size(361, 20)
        Me.txtNominativo.TabIndex = 87
        '
        'txtScadenza
        '
        Me.txtScadenza.Location = New System.Drawing.Point(70, 148)
        Me.txtScadenza.Name = "txtScadenza"
        Me.txtScadenza.Size = New System.Drawing.Size(127, 20)
        Me.txtScadenza.TabIndex = 88
        '
        'CmdNuovo
        '
        Me.CmdNuovo.Image = CType(resources.GetObject("CmdNuovo.Image"), System.Drawing.Image)
        Me.CmdNuovo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdNuovo.Location = New System.Drawing.Point(5, 4)
        Me.CmdNuovo.Name = "CmdNuovo"
        Me.CmdNuovo.Size = New System.Drawing.Size(61, 51)
        Me.CmdNuovo.TabIndex = 41
        Me.CmdNuovo.Text = "&Nuovo"
        Me.CmdNuovo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdNuovo.UseVisualStyleBackColor = True
        '
        'CmdElimina
        '
        Me.CmdElimina.Image = CType(resources.GetObject("CmdElimina.Image"), System.Drawing.Image)
        Me.CmdElimina.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdElimina.Location = New System.Drawing.Point(194, 4)
        Me.CmdElimina.Name = "CmdElimina"
        Me.CmdElimina.Size = New System.Drawing.Size(65, 51)
        Me.CmdElimina.TabIndex = 43
        Me.CmdElimina.Text = "&Elimina"
        Me.CmdElimina.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdElimina.UseVisualStyleBackColor = True
        '
        'CmdModifica
        '
        Me.CmdModifica.Image = CType(resources.GetObject("CmdModifica.Image"), System.Drawing.Image)
        Me.CmdModifica.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdModifica.Location = New System.Drawing.Point(66, 4)
        Me.CmdModifica.Name = "CmdModifica"
        Me.CmdModifica.Size = New System.Drawing.Size(65, 51)
        Me.CmdModifica.TabIndex = 42
        Me.CmdModifica.Text = "&Modifica"
        Me.CmdModifica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdModifica.UseVisualStyleBackColor = True
        '
        'CmdChiudi
        '
        Me.CmdChiudi.Image = CType(resources.GetObject("CmdChiudi.Image"), System.Drawing.Image)
        Me.CmdChiudi.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdChiudi.Location = New System.Drawing.Point(611, 4)
        Me.CmdChiudi.Name = "CmdChiudi"
        Me.CmdChiudi.Size = New System.Drawing.Size(62, 51)
        Me.CmdChiudi.TabIndex = 78
        Me.CmdChiudi.Text = "Chi&udi"
        Me.CmdChiudi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdChiudi.UseVisualStyleBackColor = True
        '
        'CmdSALVA
        '
        Me.CmdSALVA.Image = CType(resources.GetObject("CmdSALVA.Image"), System.Drawing.Image)
        Me.CmdSALVA.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.CmdSALVA.Location = New System.Drawing.Point(130, 4)
        Me.CmdSALVA.Name = "CmdSALVA"
        Me.CmdSALVA.Size = New System.Drawing.Size(65, 51)
        Me.CmdSALVA.TabIndex = 89
        Me.CmdSALVA.Text = "&Salva"
        Me.CmdSALVA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.CmdSALVA.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(547, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Record iD:"
        '
        'lblRECORDID
        '
        Me.lblRECORDID.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRECORDID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRECORDID.Location = New System.Drawing.Point(609, 9)
        Me.lblRECORDID.Name = "lblRECORDID"
        Me.lblRECORDID.Size = New System.Drawing.Size(64, 20)
        Me.lblRECORDID.TabIndex = 89
        Me.lblRECORDID.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(203, 43)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 91
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FrmCoupon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(685, 261)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "FrmCoupon"
        Me.Text = "Coupon"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.txtValidita, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtScadenza As TextBox
    Friend WithEvents txtNominativo As TextBox
    Friend WithEvents txtCodCliente As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtValidita As NumericUpDown
    Friend WithEvents txtDataPrestazione As DateTimePicker
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents CmdNuovo As Button
    Friend WithEvents CmdModifica As Button
    Friend WithEvents CmdElimina As Button
    Friend WithEvents CmdSALVA As Button
    Friend WithEvents CmdChiudi As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents lblRECORDID As Label
    Friend WithEvents Button1 As Button
End Class
