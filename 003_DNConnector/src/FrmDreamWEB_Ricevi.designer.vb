<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDreamWEB_Ricevi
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PbarArtforn = New System.Windows.Forms.ProgressBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PbarClifor = New System.Windows.Forms.ProgressBar()
        Me.PBarMovmag = New System.Windows.Forms.ProgressBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PbarARticoli = New System.Windows.Forms.ProgressBar()
        Me.pBARCODIVA = New System.Windows.Forms.ProgressBar()
        Me.pBARunmis = New System.Windows.Forms.ProgressBar()
        Me.pBARMARCHE = New System.Windows.Forms.ProgressBar()
        Me.pbarRAGSTA = New System.Windows.Forms.ProgressBar()
        Me.pbarCatmerce = New System.Windows.Forms.ProgressBar()
        Me.CmdCatmerce = New System.Windows.Forms.Button()
        Me.lbldatabaseDream = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDataSys = New System.Windows.Forms.Label()
        Me.lbldep = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbldataUS = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbldataUS)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.PbarArtforn)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.PbarClifor)
        Me.GroupBox1.Controls.Add(Me.PBarMovmag)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.PbarARticoli)
        Me.GroupBox1.Controls.Add(Me.pBARCODIVA)
        Me.GroupBox1.Controls.Add(Me.pBARunmis)
        Me.GroupBox1.Controls.Add(Me.pBARMARCHE)
        Me.GroupBox1.Controls.Add(Me.pbarRAGSTA)
        Me.GroupBox1.Controls.Add(Me.pbarCatmerce)
        Me.GroupBox1.Controls.Add(Me.CmdCatmerce)
        Me.GroupBox1.Controls.Add(Me.lbldatabaseDream)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 18)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(452, 345)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'PbarArtforn
        '
        Me.PbarArtforn.Location = New System.Drawing.Point(93, 248)
        Me.PbarArtforn.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarArtforn.Name = "PbarArtforn"
        Me.PbarArtforn.Size = New System.Drawing.Size(325, 22)
        Me.PbarArtforn.TabIndex = 63
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 252)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 62
        Me.Label12.Text = "Artforn.:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(14, 195)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 13)
        Me.Label9.TabIndex = 61
        Me.Label9.Text = "Cli/For.:"
        '
        'PbarClifor
        '
        Me.PbarClifor.Location = New System.Drawing.Point(93, 195)
        Me.PbarClifor.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarClifor.Name = "PbarClifor"
        Me.PbarClifor.Size = New System.Drawing.Size(325, 22)
        Me.PbarClifor.TabIndex = 60
        '
        'PBarMovmag
        '
        Me.PBarMovmag.Location = New System.Drawing.Point(93, 274)
        Me.PBarMovmag.Margin = New System.Windows.Forms.Padding(2)
        Me.PBarMovmag.Name = "PBarMovmag"
        Me.PBarMovmag.Size = New System.Drawing.Size(325, 22)
        Me.PBarMovmag.TabIndex = 59
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(18, 283)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 13)
        Me.Label8.TabIndex = 58
        Me.Label8.Text = "Mov.Mag:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 220)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "Articoli:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 168)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Codici IVA:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 141)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Unità misura:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 113)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "Marche:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 84)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Raggr. Stat.:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 55)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Categorie Merc.:"
        '
        'PbarARticoli
        '
        Me.PbarARticoli.Location = New System.Drawing.Point(93, 220)
        Me.PbarARticoli.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarARticoli.Name = "PbarARticoli"
        Me.PbarARticoli.Size = New System.Drawing.Size(325, 22)
        Me.PbarARticoli.TabIndex = 51
        '
        'pBARCODIVA
        '
        Me.pBARCODIVA.Location = New System.Drawing.Point(93, 168)
        Me.pBARCODIVA.Margin = New System.Windows.Forms.Padding(2)
        Me.pBARCODIVA.Name = "pBARCODIVA"
        Me.pBARCODIVA.Size = New System.Drawing.Size(325, 22)
        Me.pBARCODIVA.TabIndex = 50
        '
        'pBARunmis
        '
        Me.pBARunmis.Location = New System.Drawing.Point(93, 141)
        Me.pBARunmis.Margin = New System.Windows.Forms.Padding(2)
        Me.pBARunmis.Name = "pBARunmis"
        Me.pBARunmis.Size = New System.Drawing.Size(325, 22)
        Me.pBARunmis.TabIndex = 49
        '
        'pBARMARCHE
        '
        Me.pBARMARCHE.Location = New System.Drawing.Point(93, 113)
        Me.pBARMARCHE.Margin = New System.Windows.Forms.Padding(2)
        Me.pBARMARCHE.Name = "pBARMARCHE"
        Me.pBARMARCHE.Size = New System.Drawing.Size(325, 22)
        Me.pBARMARCHE.TabIndex = 48
        '
        'pbarRAGSTA
        '
        Me.pbarRAGSTA.Location = New System.Drawing.Point(93, 84)
        Me.pbarRAGSTA.Margin = New System.Windows.Forms.Padding(2)
        Me.pbarRAGSTA.Name = "pbarRAGSTA"
        Me.pbarRAGSTA.Size = New System.Drawing.Size(325, 22)
        Me.pbarRAGSTA.TabIndex = 44
        '
        'pbarCatmerce
        '
        Me.pbarCatmerce.Location = New System.Drawing.Point(93, 55)
        Me.pbarCatmerce.Margin = New System.Windows.Forms.Padding(2)
        Me.pbarCatmerce.Name = "pbarCatmerce"
        Me.pbarCatmerce.Size = New System.Drawing.Size(325, 22)
        Me.pbarCatmerce.TabIndex = 41
        '
        'CmdCatmerce
        '
        Me.CmdCatmerce.Location = New System.Drawing.Point(9, 318)
        Me.CmdCatmerce.Name = "CmdCatmerce"
        Me.CmdCatmerce.Size = New System.Drawing.Size(70, 22)
        Me.CmdCatmerce.TabIndex = 39
        Me.CmdCatmerce.Text = "Importa"
        Me.CmdCatmerce.UseVisualStyleBackColor = True
        '
        'lbldatabaseDream
        '
        Me.lbldatabaseDream.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldatabaseDream.Location = New System.Drawing.Point(93, 21)
        Me.lbldatabaseDream.Name = "lbldatabaseDream"
        Me.lbldatabaseDream.Size = New System.Drawing.Size(354, 23)
        Me.lbldatabaseDream.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Db Dream:"
        '
        'lblDataSys
        '
        Me.lblDataSys.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDataSys.Location = New System.Drawing.Point(387, 385)
        Me.lblDataSys.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDataSys.Name = "lblDataSys"
        Me.lblDataSys.Size = New System.Drawing.Size(74, 15)
        Me.lblDataSys.TabIndex = 1
        Me.lblDataSys.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbldep
        '
        Me.lbldep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldep.Location = New System.Drawing.Point(65, 387)
        Me.lbldep.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbldep.Name = "lbldep"
        Me.lbldep.Size = New System.Drawing.Size(41, 15)
        Me.lbldep.TabIndex = 2
        Me.lbldep.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(9, 389)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 59
        Me.Label10.Text = "Deposito:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(330, 387)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Data Sys:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(264, 318)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "Data Iniz.mov:"
        '
        'lbldataUS
        '
        Me.lbldataUS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldataUS.Location = New System.Drawing.Point(345, 308)
        Me.lbldataUS.Name = "lbldataUS"
        Me.lbldataUS.Size = New System.Drawing.Size(73, 23)
        Me.lbldataUS.TabIndex = 65
        '
        'FrmDreamWEB_Ricevi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 411)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbldep)
        Me.Controls.Add(Me.lblDataSys)
        Me.Controls.Add(Me.GroupBox1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmDreamWEB_Ricevi"
        Me.Text = "FrmDreamWEB_Ricevi"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbldatabaseDream As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents pbarCatmerce As ProgressBar
    Friend WithEvents CmdCatmerce As Button
    Friend WithEvents pbarRAGSTA As ProgressBar
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents PbarARticoli As ProgressBar
    Friend WithEvents pBARCODIVA As ProgressBar
    Friend WithEvents pBARunmis As ProgressBar
    Friend WithEvents pBARMARCHE As ProgressBar
    Friend WithEvents PBarMovmag As ProgressBar
    Friend WithEvents Label8 As Label
    Friend WithEvents lblDataSys As Label
    Friend WithEvents lbldep As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents PbarClifor As ProgressBar
    Friend WithEvents PbarArtforn As ProgressBar
    Friend WithEvents Label12 As Label
    Friend WithEvents lbldataUS As Label
    Friend WithEvents Label13 As Label
End Class
