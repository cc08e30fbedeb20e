<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmZalridex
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla utilizzando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.LblArticoli_codici = New System.Windows.Forms.Label()
        Me.lblarticoli_marche = New System.Windows.Forms.Label()
        Me.cmdArticoli_codici = New System.Windows.Forms.Button()
        Me.lblbravostrconn = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbldreamdatabase = New System.Windows.Forms.Label()
        Me.cmdArticoli_marche = New System.Windows.Forms.Button()
        Me.cmdAggiornatutte = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdAggiornatutte)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.LblArticoli_codici)
        Me.Panel1.Controls.Add(Me.lblarticoli_marche)
        Me.Panel1.Controls.Add(Me.cmdArticoli_codici)
        Me.Panel1.Controls.Add(Me.lblbravostrconn)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbldreamdatabase)
        Me.Panel1.Controls.Add(Me.cmdArticoli_marche)
        Me.Panel1.Location = New System.Drawing.Point(14, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 234)
        Me.Panel1.TabIndex = 0
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(115, 100)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(319, 25)
        Me.ProgressBar1.TabIndex = 19
        '
        'LblArticoli_codici
        '
        Me.LblArticoli_codici.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblArticoli_codici.Location = New System.Drawing.Point(115, 59)
        Me.LblArticoli_codici.Name = "LblArticoli_codici"
        Me.LblArticoli_codici.Size = New System.Drawing.Size(325, 23)
        Me.LblArticoli_codici.TabIndex = 18
        '
        'lblarticoli_marche
        '
        Me.lblarticoli_marche.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblarticoli_marche.Location = New System.Drawing.Point(115, 19)
        Me.lblarticoli_marche.Name = "lblarticoli_marche"
        Me.lblarticoli_marche.Size = New System.Drawing.Size(325, 23)
        Me.lblarticoli_marche.TabIndex = 17
        '
        'cmdArticoli_codici
        '
        Me.cmdArticoli_codici.Location = New System.Drawing.Point(7, 59)
        Me.cmdArticoli_codici.Name = "cmdArticoli_codici"
        Me.cmdArticoli_codici.Size = New System.Drawing.Size(106, 22)
        Me.cmdArticoli_codici.TabIndex = 16
        Me.cmdArticoli_codici.Text = "Articoli_Codici"
        Me.cmdArticoli_codici.UseVisualStyleBackColor = True
        '
        'lblbravostrconn
        '
        Me.lblbravostrconn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblbravostrconn.Location = New System.Drawing.Point(78, 209)
        Me.lblbravostrconn.Name = "lblbravostrconn"
        Me.lblbravostrconn.Size = New System.Drawing.Size(514, 20)
        Me.lblbravostrconn.TabIndex = 15
        Me.lblbravostrconn.Visible = False
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(7, 209)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 20)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Bravo_StrConn:"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(7, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 20)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Dream Db:"
        '
        'lbldreamdatabase
        '
        Me.lbldreamdatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldreamdatabase.Location = New System.Drawing.Point(78, 178)
        Me.lbldreamdatabase.Name = "lbldreamdatabase"
        Me.lbldreamdatabase.Size = New System.Drawing.Size(514, 20)
        Me.lbldreamdatabase.TabIndex = 12
        '
        'cmdArticoli_marche
        '
        Me.cmdArticoli_marche.Location = New System.Drawing.Point(3, 20)
        Me.cmdArticoli_marche.Name = "cmdArticoli_marche"
        Me.cmdArticoli_marche.Size = New System.Drawing.Size(106, 22)
        Me.cmdArticoli_marche.TabIndex = 10
        Me.cmdArticoli_marche.Text = "Articoli_Marche"
        Me.cmdArticoli_marche.UseVisualStyleBackColor = True
        '
        'cmdAggiornatutte
        '
        Me.cmdAggiornatutte.Location = New System.Drawing.Point(7, 131)
        Me.cmdAggiornatutte.Name = "cmdAggiornatutte"
        Me.cmdAggiornatutte.Size = New System.Drawing.Size(230, 27)
        Me.cmdAggiornatutte.TabIndex = 20
        Me.cmdAggiornatutte.Text = "Aggiorna Tutte"
        Me.cmdAggiornatutte.UseVisualStyleBackColor = True
        '
        'FrmZalridex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 317)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmZalridex"
        Me.Text = "Export da Zalridex"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdArticoli_marche As Button
    Friend WithEvents lblbravostrconn As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lbldreamdatabase As Label
    Friend WithEvents LblArticoli_codici As Label
    Friend WithEvents lblarticoli_marche As Label
    Friend WithEvents cmdArticoli_codici As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents cmdAggiornatutte As Button
End Class
