<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRistoWeb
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbldep = New System.Windows.Forms.Label()
        Me.lbloraInizio = New System.Windows.Forms.Label()
        Me.pbarCatmerce = New System.Windows.Forms.ProgressBar()
        Me.pbarArticoli = New System.Windows.Forms.ProgressBar()
        Me.lbldatabaseDream = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblcatmerce = New System.Windows.Forms.Label()
        Me.lblcodart = New System.Windows.Forms.Label()
        Me.CmdCatmerce = New System.Windows.Forms.Button()
        Me.CmdArticoli = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PbarSale = New System.Windows.Forms.ProgressBar()
        Me.lblSale = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblTavoli = New System.Windows.Forms.Label()
        Me.pbarTavoli = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.pbarTavoli)
        Me.GroupBox1.Controls.Add(Me.lblTavoli)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.PbarSale)
        Me.GroupBox1.Controls.Add(Me.lblSale)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lbldep)
        Me.GroupBox1.Controls.Add(Me.lbloraInizio)
        Me.GroupBox1.Controls.Add(Me.pbarCatmerce)
        Me.GroupBox1.Controls.Add(Me.pbarArticoli)
        Me.GroupBox1.Controls.Add(Me.lbldatabaseDream)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lblcatmerce)
        Me.GroupBox1.Controls.Add(Me.lblcodart)
        Me.GroupBox1.Controls.Add(Me.CmdCatmerce)
        Me.GroupBox1.Controls.Add(Me.CmdArticoli)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(587, 559)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'lbldep
        '
        Me.lbldep.AutoSize = True
        Me.lbldep.Location = New System.Drawing.Point(514, 494)
        Me.lbldep.Name = "lbldep"
        Me.lbldep.Size = New System.Drawing.Size(0, 17)
        Me.lbldep.TabIndex = 41
        '
        'lbloraInizio
        '
        Me.lbloraInizio.AutoSize = True
        Me.lbloraInizio.Location = New System.Drawing.Point(20, 476)
        Me.lbloraInizio.Name = "lbloraInizio"
        Me.lbloraInizio.Size = New System.Drawing.Size(0, 17)
        Me.lbloraInizio.TabIndex = 40
        '
        'pbarCatmerce
        '
        Me.pbarCatmerce.Location = New System.Drawing.Point(264, 212)
        Me.pbarCatmerce.Name = "pbarCatmerce"
        Me.pbarCatmerce.Size = New System.Drawing.Size(301, 27)
        Me.pbarCatmerce.TabIndex = 38
        '
        'pbarArticoli
        '
        Me.pbarArticoli.Location = New System.Drawing.Point(264, 179)
        Me.pbarArticoli.Name = "pbarArticoli"
        Me.pbarArticoli.Size = New System.Drawing.Size(301, 27)
        Me.pbarArticoli.TabIndex = 37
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
        'lblcatmerce
        '
        Me.lblcatmerce.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcatmerce.Location = New System.Drawing.Point(124, 212)
        Me.lblcatmerce.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcatmerce.Name = "lblcatmerce"
        Me.lblcatmerce.Size = New System.Drawing.Size(133, 28)
        Me.lblcatmerce.TabIndex = 21
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(124, 179)
        Me.lblcodart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(133, 28)
        Me.lblcodart.TabIndex = 20
        '
        'CmdCatmerce
        '
        Me.CmdCatmerce.Enabled = False
        Me.CmdCatmerce.Location = New System.Drawing.Point(23, 213)
        Me.CmdCatmerce.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdCatmerce.Name = "CmdCatmerce"
        Me.CmdCatmerce.Size = New System.Drawing.Size(93, 27)
        Me.CmdCatmerce.TabIndex = 19
        Me.CmdCatmerce.Text = "Cat.Mrce."
        Me.CmdCatmerce.UseVisualStyleBackColor = True
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Enabled = False
        Me.CmdArticoli.Location = New System.Drawing.Point(23, 179)
        Me.CmdArticoli.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(93, 27)
        Me.CmdArticoli.TabIndex = 18
        Me.CmdArticoli.Text = "Articoli"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 69)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Db Sql:"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(124, 68)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(441, 28)
        Me.Label3.TabIndex = 45
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(449, 590)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(146, 33)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = "Invia dati >>>"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PbarSale
        '
        Me.PbarSale.Location = New System.Drawing.Point(263, 265)
        Me.PbarSale.Name = "PbarSale"
        Me.PbarSale.Size = New System.Drawing.Size(301, 27)
        Me.PbarSale.TabIndex = 48
        '
        'lblSale
        '
        Me.lblSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSale.Location = New System.Drawing.Point(123, 265)
        Me.lblSale.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSale.Name = "lblSale"
        Me.lblSale.Size = New System.Drawing.Size(133, 28)
        Me.lblSale.TabIndex = 47
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(22, 266)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 27)
        Me.Button2.TabIndex = 46
        Me.Button2.Text = "Sale"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(23, 301)
        Me.Button3.Margin = New System.Windows.Forms.Padding(4)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(93, 27)
        Me.Button3.TabIndex = 49
        Me.Button3.Text = "Tavoli"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lblTavoli
        '
        Me.lblTavoli.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTavoli.Location = New System.Drawing.Point(123, 300)
        Me.lblTavoli.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTavoli.Name = "lblTavoli"
        Me.lblTavoli.Size = New System.Drawing.Size(133, 28)
        Me.lblTavoli.TabIndex = 50
        '
        'pbarTavoli
        '
        Me.pbarTavoli.Location = New System.Drawing.Point(263, 301)
        Me.pbarTavoli.Name = "pbarTavoli"
        Me.pbarTavoli.Size = New System.Drawing.Size(301, 27)
        Me.pbarTavoli.TabIndex = 51
        '
        'FrmRistoWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 629)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "FrmRistoWeb"
        Me.Text = "FrmRistoWeb"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lbldep As Label
    Friend WithEvents lbloraInizio As Label
    Friend WithEvents pbarCatmerce As ProgressBar
    Friend WithEvents pbarArticoli As ProgressBar
    Friend WithEvents lbldatabaseDream As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblcatmerce As Label
    Friend WithEvents lblcodart As Label
    Friend WithEvents CmdCatmerce As Button
    Friend WithEvents CmdArticoli As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents PbarSale As ProgressBar
    Friend WithEvents lblSale As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents pbarTavoli As ProgressBar
    Friend WithEvents lblTavoli As Label
    Friend WithEvents Button3 As Button
End Class
