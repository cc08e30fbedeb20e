<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBravoExport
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
    'Comunque, può essere modificata mediante l'utilizzo di Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBravoExport))
        Me.CmdExport = New System.Windows.Forms.Button()
        Me.lbldreamdatabase = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblbravostrconn = New System.Windows.Forms.Label()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ProgressBar3 = New System.Windows.Forms.ProgressBar()
        Me.lblDATASYS = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ProgressBar4 = New System.Windows.Forms.ProgressBar()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ProgressBar5 = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ProgressBar7 = New System.Windows.Forms.ProgressBar()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ProgressBar8 = New System.Windows.Forms.ProgressBar()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ProgressBar9 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'CmdExport
        '
        Me.CmdExport.Location = New System.Drawing.Point(655, 268)
        Me.CmdExport.Margin = New System.Windows.Forms.Padding(4)
        Me.CmdExport.Name = "CmdExport"
        Me.CmdExport.Size = New System.Drawing.Size(129, 38)
        Me.CmdExport.TabIndex = 0
        Me.CmdExport.Text = "Export vs Bravo"
        Me.CmdExport.UseVisualStyleBackColor = True
        '
        'lbldreamdatabase
        '
        Me.lbldreamdatabase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldreamdatabase.Location = New System.Drawing.Point(99, 17)
        Me.lbldreamdatabase.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldreamdatabase.Name = "lbldreamdatabase"
        Me.lbldreamdatabase.Size = New System.Drawing.Size(685, 24)
        Me.lbldreamdatabase.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(4, 17)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(86, 24)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Dream Db:"
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(4, 55)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 24)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Bravo_StrConn:"
        '
        'lblbravostrconn
        '
        Me.lblbravostrconn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblbravostrconn.Location = New System.Drawing.Point(99, 55)
        Me.lblbravostrconn.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblbravostrconn.Name = "lblbravostrconn"
        Me.lblbravostrconn.Size = New System.Drawing.Size(685, 24)
        Me.lblbravostrconn.TabIndex = 4
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 97)
        Me.RichTextBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.ReadOnly = True
        Me.RichTextBox1.Size = New System.Drawing.Size(599, 210)
        Me.RichTextBox1.TabIndex = 5
        Me.RichTextBox1.Text = resources.GetString("RichTextBox1.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 325)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Clienti"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 356)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Articoli"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(64, 325)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(704, 18)
        Me.ProgressBar1.TabIndex = 8
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(64, 354)
        Me.ProgressBar2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(704, 18)
        Me.ProgressBar2.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 391)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 17)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Commesse:"
        '
        'ProgressBar3
        '
        Me.ProgressBar3.Location = New System.Drawing.Point(135, 391)
        Me.ProgressBar3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar3.Name = "ProgressBar3"
        Me.ProgressBar3.Size = New System.Drawing.Size(608, 17)
        Me.ProgressBar3.TabIndex = 11
        '
        'lblDATASYS
        '
        Me.lblDATASYS.AutoSize = True
        Me.lblDATASYS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDATASYS.Location = New System.Drawing.Point(747, 478)
        Me.lblDATASYS.Name = "lblDATASYS"
        Me.lblDATASYS.Size = New System.Drawing.Size(2, 19)
        Me.lblDATASYS.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 426)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Commesse/righe:"
        '
        'ProgressBar4
        '
        Me.ProgressBar4.Location = New System.Drawing.Point(135, 426)
        Me.ProgressBar4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar4.Name = "ProgressBar4"
        Me.ProgressBar4.Size = New System.Drawing.Size(608, 17)
        Me.ProgressBar4.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 460)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 17)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Movmag Acquisto:"
        '
        'ProgressBar5
        '
        Me.ProgressBar5.Location = New System.Drawing.Point(141, 460)
        Me.ProgressBar5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar5.Name = "ProgressBar5"
        Me.ProgressBar5.Size = New System.Drawing.Size(608, 17)
        Me.ProgressBar5.TabIndex = 16
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 497)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 17)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Vettori:"
        '
        'ProgressBar7
        '
        Me.ProgressBar7.Location = New System.Drawing.Point(111, 497)
        Me.ProgressBar7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar7.Name = "ProgressBar7"
        Me.ProgressBar7.Size = New System.Drawing.Size(632, 17)
        Me.ProgressBar7.TabIndex = 20
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 535)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 17)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Aspetto beni;"
        '
        'ProgressBar8
        '
        Me.ProgressBar8.Location = New System.Drawing.Point(111, 535)
        Me.ProgressBar8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar8.Name = "ProgressBar8"
        Me.ProgressBar8.Size = New System.Drawing.Size(632, 17)
        Me.ProgressBar8.TabIndex = 22
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 576)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(139, 17)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "Destinazioni diverse:"
        '
        'ProgressBar9
        '
        Me.ProgressBar9.Location = New System.Drawing.Point(161, 576)
        Me.ProgressBar9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBar9.Name = "ProgressBar9"
        Me.ProgressBar9.Size = New System.Drawing.Size(607, 17)
        Me.ProgressBar9.TabIndex = 24
        '
        'FrmBravoExport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(800, 632)
        Me.Controls.Add(Me.ProgressBar9)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.ProgressBar8)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.ProgressBar7)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ProgressBar5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ProgressBar4)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDATASYS)
        Me.Controls.Add(Me.ProgressBar3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Controls.Add(Me.lblbravostrconn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lbldreamdatabase)
        Me.Controls.Add(Me.CmdExport)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FrmBravoExport"
        Me.Text = "Export Bravo 2.10"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents CmdExport As Button
    Friend WithEvents lbldreamdatabase As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblbravostrconn As Label
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents Label5 As Label
    Friend WithEvents ProgressBar3 As ProgressBar
    Friend WithEvents lblDATASYS As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ProgressBar4 As ProgressBar
    Friend WithEvents Label7 As Label
    Friend WithEvents ProgressBar5 As ProgressBar
    Friend WithEvents Label9 As Label
    Friend WithEvents ProgressBar7 As ProgressBar
    Friend WithEvents Label10 As Label
    Friend WithEvents ProgressBar8 As ProgressBar
    Friend WithEvents Label11 As Label
    Friend WithEvents ProgressBar9 As ProgressBar
End Class
