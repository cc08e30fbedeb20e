<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DreamWeb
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
        Me.lblAspBeni = New System.Windows.Forms.Label
        Me.cmdAspbeni = New System.Windows.Forms.Button
        Me.lblcatmerce = New System.Windows.Forms.Label
        Me.lblcodart = New System.Windows.Forms.Label
        Me.CmdCatmerce = New System.Windows.Forms.Button
        Me.CmdArticoli = New System.Windows.Forms.Button
        Me.lbltipclienti = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblragsoc = New System.Windows.Forms.Label
        Me.cmdClienti = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbldatabaseDream = New System.Windows.Forms.Label
        Me.lblCodiva = New System.Windows.Forms.Label
        Me.lblUnmis = New System.Windows.Forms.Label
        Me.lblragsta = New System.Windows.Forms.Label
        Me.cmdRagStat = New System.Windows.Forms.Button
        Me.cmdUnMis = New System.Windows.Forms.Button
        Me.cmdCodiva = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblAspBeni
        '
        Me.lblAspBeni.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAspBeni.Location = New System.Drawing.Point(124, 201)
        Me.lblAspBeni.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAspBeni.Name = "lblAspBeni"
        Me.lblAspBeni.Size = New System.Drawing.Size(441, 28)
        Me.lblAspBeni.TabIndex = 23
        '
        'cmdAspbeni
        '
        Me.cmdAspbeni.Location = New System.Drawing.Point(27, 203)
        Me.cmdAspbeni.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdAspbeni.Name = "cmdAspbeni"
        Me.cmdAspbeni.Size = New System.Drawing.Size(93, 27)
        Me.cmdAspbeni.TabIndex = 22
        Me.cmdAspbeni.Text = "Aspetto Beni"
        Me.cmdAspbeni.UseVisualStyleBackColor = True
        '
        'lblcatmerce
        '
        Me.lblcatmerce.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcatmerce.Location = New System.Drawing.Point(124, 167)
        Me.lblcatmerce.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcatmerce.Name = "lblcatmerce"
        Me.lblcatmerce.Size = New System.Drawing.Size(441, 28)
        Me.lblcatmerce.TabIndex = 21
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(124, 134)
        Me.lblcodart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(441, 28)
        Me.lblcodart.TabIndex = 20
        '
        'CmdCatmerce
        '
        Me.CmdCatmerce.Location = New System.Drawing.Point(23, 168)
        Me.CmdCatmerce.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdCatmerce.Name = "CmdCatmerce"
        Me.CmdCatmerce.Size = New System.Drawing.Size(93, 27)
        Me.CmdCatmerce.TabIndex = 19
        Me.CmdCatmerce.Text = "Cat.Mrce."
        Me.CmdCatmerce.UseVisualStyleBackColor = True
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Location = New System.Drawing.Point(23, 134)
        Me.CmdArticoli.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(93, 27)
        Me.CmdArticoli.TabIndex = 18
        Me.CmdArticoli.Text = "Articoli"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'lbltipclienti
        '
        Me.lbltipclienti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbltipclienti.Location = New System.Drawing.Point(124, 98)
        Me.lbltipclienti.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbltipclienti.Name = "lbltipclienti"
        Me.lbltipclienti.Size = New System.Drawing.Size(441, 28)
        Me.lbltipclienti.TabIndex = 17
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(23, 99)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 27)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Tip.Clienti"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblragsoc
        '
        Me.lblragsoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblragsoc.Location = New System.Drawing.Point(124, 65)
        Me.lblragsoc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblragsoc.Name = "lblragsoc"
        Me.lblragsoc.Size = New System.Drawing.Size(441, 28)
        Me.lblragsoc.TabIndex = 15
        '
        'cmdClienti
        '
        Me.cmdClienti.Enabled = False
        Me.cmdClienti.Location = New System.Drawing.Point(23, 65)
        Me.cmdClienti.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdClienti.Name = "cmdClienti"
        Me.cmdClienti.Size = New System.Drawing.Size(93, 27)
        Me.cmdClienti.TabIndex = 14
        Me.cmdClienti.Text = "Clienti"
        Me.cmdClienti.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 29)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 17)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Db Dream:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdCodiva)
        Me.GroupBox1.Controls.Add(Me.cmdUnMis)
        Me.GroupBox1.Controls.Add(Me.lbldatabaseDream)
        Me.GroupBox1.Controls.Add(Me.lblCodiva)
        Me.GroupBox1.Controls.Add(Me.lblUnmis)
        Me.GroupBox1.Controls.Add(Me.lblragsta)
        Me.GroupBox1.Controls.Add(Me.cmdRagStat)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblAspBeni)
        Me.GroupBox1.Controls.Add(Me.cmdClienti)
        Me.GroupBox1.Controls.Add(Me.cmdAspbeni)
        Me.GroupBox1.Controls.Add(Me.lblragsoc)
        Me.GroupBox1.Controls.Add(Me.lblcatmerce)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblcodart)
        Me.GroupBox1.Controls.Add(Me.lbltipclienti)
        Me.GroupBox1.Controls.Add(Me.CmdCatmerce)
        Me.GroupBox1.Controls.Add(Me.CmdArticoli)
        Me.GroupBox1.Location = New System.Drawing.Point(15, 19)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 373)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'lbldatabaseDream
        '
        Me.lbldatabaseDream.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldatabaseDream.Location = New System.Drawing.Point(124, 29)
        Me.lbldatabaseDream.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldatabaseDream.Name = "lbldatabaseDream"
        Me.lbldatabaseDream.Size = New System.Drawing.Size(441, 28)
        Me.lbldatabaseDream.TabIndex = 28
        '
        'lblCodiva
        '
        Me.lblCodiva.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCodiva.Location = New System.Drawing.Point(124, 318)
        Me.lblCodiva.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCodiva.Name = "lblCodiva"
        Me.lblCodiva.Size = New System.Drawing.Size(441, 28)
        Me.lblCodiva.TabIndex = 27
        '
        'lblUnmis
        '
        Me.lblUnmis.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUnmis.Location = New System.Drawing.Point(124, 278)
        Me.lblUnmis.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblUnmis.Name = "lblUnmis"
        Me.lblUnmis.Size = New System.Drawing.Size(441, 28)
        Me.lblUnmis.TabIndex = 26
        '
        'lblragsta
        '
        Me.lblragsta.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblragsta.Location = New System.Drawing.Point(124, 238)
        Me.lblragsta.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblragsta.Name = "lblragsta"
        Me.lblragsta.Size = New System.Drawing.Size(441, 28)
        Me.lblragsta.TabIndex = 25
        '
        'cmdRagStat
        '
        Me.cmdRagStat.Location = New System.Drawing.Point(27, 238)
        Me.cmdRagStat.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRagStat.Name = "cmdRagStat"
        Me.cmdRagStat.Size = New System.Drawing.Size(93, 27)
        Me.cmdRagStat.TabIndex = 24
        Me.cmdRagStat.Text = "Rag.Stat."
        Me.cmdRagStat.UseVisualStyleBackColor = True
        '
        'cmdUnMis
        '
        Me.cmdUnMis.Location = New System.Drawing.Point(27, 279)
        Me.cmdUnMis.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdUnMis.Name = "cmdUnMis"
        Me.cmdUnMis.Size = New System.Drawing.Size(93, 27)
        Me.cmdUnMis.TabIndex = 29
        Me.cmdUnMis.Text = "UnMis"
        Me.cmdUnMis.UseVisualStyleBackColor = True
        '
        'cmdCodiva
        '
        Me.cmdCodiva.Location = New System.Drawing.Point(27, 319)
        Me.cmdCodiva.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCodiva.Name = "cmdCodiva"
        Me.cmdCodiva.Size = New System.Drawing.Size(93, 27)
        Me.cmdCodiva.TabIndex = 30
        Me.cmdCodiva.Text = "Codici IVA"
        Me.cmdCodiva.UseVisualStyleBackColor = True
        '
        'DreamWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 483)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DreamWeb"
        Me.Text = "DreamWeb"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblAspBeni As System.Windows.Forms.Label
    Friend WithEvents cmdAspbeni As System.Windows.Forms.Button
    Friend WithEvents lblcatmerce As System.Windows.Forms.Label
    Friend WithEvents lblcodart As System.Windows.Forms.Label
    Friend WithEvents CmdCatmerce As System.Windows.Forms.Button
    Friend WithEvents CmdArticoli As System.Windows.Forms.Button
    Friend WithEvents lbltipclienti As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblragsoc As System.Windows.Forms.Label
    Friend WithEvents cmdClienti As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblCodiva As System.Windows.Forms.Label
    Friend WithEvents lblUnmis As System.Windows.Forms.Label
    Friend WithEvents lblragsta As System.Windows.Forms.Label
    Friend WithEvents cmdRagStat As System.Windows.Forms.Button
    Friend WithEvents lbldatabaseDream As System.Windows.Forms.Label
    Friend WithEvents cmdUnMis As System.Windows.Forms.Button
    Friend WithEvents cmdCodiva As System.Windows.Forms.Button
End Class
