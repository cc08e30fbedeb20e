<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSelnoto
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbldatabasedream = New System.Windows.Forms.Label()
        Me.cmdClienti = New System.Windows.Forms.Button()
        Me.lblragsoc = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lbltipclienti = New System.Windows.Forms.Label()
        Me.CmdArticoli = New System.Windows.Forms.Button()
        Me.CmdCatmerce = New System.Windows.Forms.Button()
        Me.lblcodart = New System.Windows.Forms.Label()
        Me.lblcatmerce = New System.Windows.Forms.Label()
        Me.FrmZalridex = New System.Windows.Forms.Panel()
        Me.Zalridex = New System.Windows.Forms.Label()
        Me.lblarticoli_marche = New System.Windows.Forms.Label()
        Me.cmdArticoli_marche = New System.Windows.Forms.Button()
        Me.cmdAspbeni = New System.Windows.Forms.Button()
        Me.lblAspBeni = New System.Windows.Forms.Label()
        Me.lblparametro = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblAgenti = New System.Windows.Forms.Label()
        Me.cmdArtforn = New System.Windows.Forms.Button()
        Me.lblARTFORN = New System.Windows.Forms.Label()
        Me.cmdPagamenti = New System.Windows.Forms.Button()
        Me.lblpagamenti = New System.Windows.Forms.Label()
        Me.cmdPartite = New System.Windows.Forms.Button()
        Me.lblpartite = New System.Windows.Forms.Label()
        Me.chkArticoliTutti = New System.Windows.Forms.CheckBox()
        Me.lblerrori = New System.Windows.Forms.Label()
        Me.lblartimmagini = New System.Windows.Forms.Label()
        Me.lblpartiteFine = New System.Windows.Forms.Label()
        Me.FrmZalridex.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Database Dream:"
        '
        'lbldatabasedream
        '
        Me.lbldatabasedream.AutoSize = True
        Me.lbldatabasedream.ForeColor = System.Drawing.Color.FromArgb(0, 0, 192)
        Me.lbldatabasedream.Location = New System.Drawing.Point(108, 23)
        Me.lbldatabasedream.Name = "lbldatabasedream"
        Me.lbldatabasedream.Size = New System.Drawing.Size(0, 13)
        Me.lbldatabasedream.TabIndex = 1
        '
        'cmdClienti
        '
        Me.cmdClienti.Location = New System.Drawing.Point(12, 55)
        Me.cmdClienti.Name = "cmdClienti"
        Me.cmdClienti.Size = New System.Drawing.Size(96, 22)
        Me.cmdClienti.TabIndex = 2
        Me.cmdClienti.Text = "Clienti"
        Me.cmdClienti.UseVisualStyleBackColor = True
        '
        'lblragsoc
        '
        Me.lblragsoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblragsoc.Location = New System.Drawing.Point(111, 54)
        Me.lblragsoc.Name = "lblragsoc"
        Me.lblragsoc.Size = New System.Drawing.Size(376, 23)
        Me.lblragsoc.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 83)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 22)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Tip.Clienti"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lbltipclienti
        '
        Me.lbltipclienti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltipclienti.Location = New System.Drawing.Point(111, 83)
        Me.lbltipclienti.Name = "lbltipclienti"
        Me.lbltipclienti.Size = New System.Drawing.Size(376, 23)
        Me.lbltipclienti.TabIndex = 5
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Location = New System.Drawing.Point(12, 111)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(96, 22)
        Me.CmdArticoli.TabIndex = 6
        Me.CmdArticoli.Text = "Articoli"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'CmdCatmerce
        '
        Me.CmdCatmerce.Location = New System.Drawing.Point(12, 171)
        Me.CmdCatmerce.Name = "CmdCatmerce"
        Me.CmdCatmerce.Size = New System.Drawing.Size(96, 22)
        Me.CmdCatmerce.TabIndex = 7
        Me.CmdCatmerce.Text = "Cat.Mrce."
        Me.CmdCatmerce.UseVisualStyleBackColor = True
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(111, 112)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(376, 23)
        Me.lblcodart.TabIndex = 8
        '
        'lblcatmerce
        '
        Me.lblcatmerce.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcatmerce.Location = New System.Drawing.Point(111, 170)
        Me.lblcatmerce.Name = "lblcatmerce"
        Me.lblcatmerce.Size = New System.Drawing.Size(376, 23)
        Me.lblcatmerce.TabIndex = 9
        '
        'FrmZalridex
        '
        Me.FrmZalridex.Controls.Add(Me.Zalridex)
        Me.FrmZalridex.Controls.Add(Me.lblarticoli_marche)
        Me.FrmZalridex.Controls.Add(Me.cmdArticoli_marche)
        Me.FrmZalridex.Location = New System.Drawing.Point(15, 282)
        Me.FrmZalridex.Name = "FrmZalridex"
        Me.FrmZalridex.Size = New System.Drawing.Size(472, 60)
        Me.FrmZalridex.TabIndex = 10
        '
        'Zalridex
        '
        Me.Zalridex.AutoSize = True
        Me.Zalridex.Location = New System.Drawing.Point(3, 5)
        Me.Zalridex.Name = "Zalridex"
        Me.Zalridex.Size = New System.Drawing.Size(39, 13)
        Me.Zalridex.TabIndex = 10
        Me.Zalridex.Text = "Label2"
        '
        'lblarticoli_marche
        '
        Me.lblarticoli_marche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblarticoli_marche.Location = New System.Drawing.Point(129, 20)
        Me.lblarticoli_marche.Name = "lblarticoli_marche"
        Me.lblarticoli_marche.Size = New System.Drawing.Size(325, 23)
        Me.lblarticoli_marche.TabIndex = 9
        '
        'cmdArticoli_marche
        '
        Me.cmdArticoli_marche.Location = New System.Drawing.Point(17, 21)
        Me.cmdArticoli_marche.Name = "cmdArticoli_marche"
        Me.cmdArticoli_marche.Size = New System.Drawing.Size(106, 22)
        Me.cmdArticoli_marche.TabIndex = 7
        Me.cmdArticoli_marche.Text = "Articoli_Marche"
        Me.cmdArticoli_marche.UseVisualStyleBackColor = True
        '
        'cmdAspbeni
        '
        Me.cmdAspbeni.Location = New System.Drawing.Point(15, 199)
        Me.cmdAspbeni.Name = "cmdAspbeni"
        Me.cmdAspbeni.Size = New System.Drawing.Size(93, 22)
        Me.cmdAspbeni.TabIndex = 11
        Me.cmdAspbeni.Text = "Aspetto Beni"
        Me.cmdAspbeni.UseVisualStyleBackColor = True
        '
        'lblAspBeni
        '
        Me.lblAspBeni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAspBeni.Location = New System.Drawing.Point(111, 198)
        Me.lblAspBeni.Name = "lblAspBeni"
        Me.lblAspBeni.Size = New System.Drawing.Size(376, 23)
        Me.lblAspBeni.TabIndex = 12
        '
        'lblparametro
        '
        Me.lblparametro.AutoSize = True
        Me.lblparametro.Location = New System.Drawing.Point(381, 216)
        Me.lblparametro.Name = "lblparametro"
        Me.lblparametro.Size = New System.Drawing.Size(0, 13)
        Me.lblparametro.TabIndex = 13
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(15, 442)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 22)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "Agenti"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblAgenti
        '
        Me.lblAgenti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAgenti.Location = New System.Drawing.Point(97, 441)
        Me.lblAgenti.Name = "lblAgenti"
        Me.lblAgenti.Size = New System.Drawing.Size(372, 23)
        Me.lblAgenti.TabIndex = 15
        '
        'cmdArtforn
        '
        Me.cmdArtforn.Enabled = False
        Me.cmdArtforn.Location = New System.Drawing.Point(15, 253)
        Me.cmdArtforn.Name = "cmdArtforn"
        Me.cmdArtforn.Size = New System.Drawing.Size(90, 22)
        Me.cmdArtforn.TabIndex = 16
        Me.cmdArtforn.Text = "Artforn"
        Me.cmdArtforn.UseVisualStyleBackColor = True
        '
        'lblARTFORN
        '
        Me.lblARTFORN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblARTFORN.Location = New System.Drawing.Point(111, 253)
        Me.lblARTFORN.Name = "lblARTFORN"
        Me.lblARTFORN.Size = New System.Drawing.Size(376, 23)
        Me.lblARTFORN.TabIndex = 17
        '
        'cmdPagamenti
        '
        Me.cmdPagamenti.Location = New System.Drawing.Point(12, 226)
        Me.cmdPagamenti.Name = "cmdPagamenti"
        Me.cmdPagamenti.Size = New System.Drawing.Size(96, 22)
        Me.cmdPagamenti.TabIndex = 18
        Me.cmdPagamenti.Text = "Cod. Pagamento"
        Me.cmdPagamenti.UseVisualStyleBackColor = True
        '
        'lblpagamenti
        '
        Me.lblpagamenti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpagamenti.Location = New System.Drawing.Point(111, 225)
        Me.lblpagamenti.Name = "lblpagamenti"
        Me.lblpagamenti.Size = New System.Drawing.Size(376, 23)
        Me.lblpagamenti.TabIndex = 19
        '
        'cmdPartite
        '
        Me.cmdPartite.Location = New System.Drawing.Point(21, 348)
        Me.cmdPartite.Name = "cmdPartite"
        Me.cmdPartite.Size = New System.Drawing.Size(117, 22)
        Me.cmdPartite.TabIndex = 20
        Me.cmdPartite.Text = "Partite aperte clienti"
        Me.cmdPartite.UseVisualStyleBackColor = True
        '
        'lblpartite
        '
        Me.lblpartite.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpartite.Location = New System.Drawing.Point(144, 347)
        Me.lblpartite.Name = "lblpartite"
        Me.lblpartite.Size = New System.Drawing.Size(149, 23)
        Me.lblpartite.TabIndex = 21
        '
        'chkArticoliTutti
        '
        Me.chkArticoliTutti.AutoSize = True
        Me.chkArticoliTutti.Location = New System.Drawing.Point(15, 139)
        Me.chkArticoliTutti.Name = "chkArticoliTutti"
        Me.chkArticoliTutti.Size = New System.Drawing.Size(47, 17)
        Me.chkArticoliTutti.TabIndex = 22
        Me.chkArticoliTutti.TabStop = False
        Me.chkArticoliTutti.Text = "Tutti"
        Me.chkArticoliTutti.UseVisualStyleBackColor = True
        '
        'lblerrori
        '
        Me.lblerrori.AutoSize = True
        Me.lblerrori.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblerrori.Location = New System.Drawing.Point(32, 371)
        Me.lblerrori.Name = "lblerrori"
        Me.lblerrori.Size = New System.Drawing.Size(0, 24)
        Me.lblerrori.TabIndex = 23
        '
        'lblartimmagini
        '
        Me.lblartimmagini.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblartimmagini.Location = New System.Drawing.Point(111, 139)
        Me.lblartimmagini.Name = "lblartimmagini"
        Me.lblartimmagini.Size = New System.Drawing.Size(376, 23)
        Me.lblartimmagini.TabIndex = 24
        '
        'lblpartiteFine
        '
        Me.lblpartiteFine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblpartiteFine.Location = New System.Drawing.Point(338, 347)
        Me.lblpartiteFine.Name = "lblpartiteFine"
        Me.lblpartiteFine.Size = New System.Drawing.Size(149, 23)
        Me.lblpartiteFine.TabIndex = 25
        '
        'frmSelnoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 473)
        Me.Controls.Add(Me.lblpartiteFine)
        Me.Controls.Add(Me.lblartimmagini)
        Me.Controls.Add(Me.lblerrori)
        Me.Controls.Add(Me.chkArticoliTutti)
        Me.Controls.Add(Me.lblpartite)
        Me.Controls.Add(Me.cmdPartite)
        Me.Controls.Add(Me.lblpagamenti)
        Me.Controls.Add(Me.cmdPagamenti)
        Me.Controls.Add(Me.lblARTFORN)
        Me.Controls.Add(Me.cmdArtforn)
        Me.Controls.Add(Me.lblAgenti)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblparametro)
        Me.Controls.Add(Me.lblAspBeni)
        Me.Controls.Add(Me.cmdAspbeni)
        Me.Controls.Add(Me.FrmZalridex)
        Me.Controls.Add(Me.lblcatmerce)
        Me.Controls.Add(Me.lblcodart)
        Me.Controls.Add(Me.CmdCatmerce)
        Me.Controls.Add(Me.CmdArticoli)
        Me.Controls.Add(Me.lbltipclienti)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblragsoc)
        Me.Controls.Add(Me.cmdClienti)
        Me.Controls.Add(Me.lbldatabasedream)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmSelnoto"
        Me.Text = "Invio dati a SelnoTo build. 23.08.28"
        Me.FrmZalridex.ResumeLayout(False)
        Me.FrmZalridex.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lbldatabasedream As Label
    Friend WithEvents cmdClienti As Button
    Friend WithEvents lblragsoc As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents lbltipclienti As Label
    Friend WithEvents CmdArticoli As Button
    Friend WithEvents CmdCatmerce As Button
    Friend WithEvents lblcodart As Label
    Friend WithEvents lblcatmerce As Label
    Friend WithEvents FrmZalridex As Panel
    Friend WithEvents lblarticoli_marche As Label
    Friend WithEvents Zalridex As Label
    Friend WithEvents cmdAspbeni As Button
    Friend WithEvents lblAspBeni As Label
    Friend WithEvents lblparametro As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents lblAgenti As Label
    Friend WithEvents cmdArtforn As Button
    Friend WithEvents lblARTFORN As Label
    Friend WithEvents cmdPagamenti As Button
    Friend WithEvents lblpagamenti As Label
    Friend WithEvents cmdArticoli_marche As Button
    Friend WithEvents cmdPartite As Button
    Friend WithEvents lblpartite As Label
    Friend WithEvents chkArticoliTutti As CheckBox
    Friend WithEvents lblerrori As Label
    Friend WithEvents lblartimmagini As Label
    Friend WithEvents lblpartiteFine As Label
End Class
