<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.LBLCOMANDO = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmdSelnoTo_letture = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.lbldatabaseDream = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(21, 24)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(307, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "SelnoTo - Quadavex"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(21, 53)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(307, 23)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Zalridex"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(21, 82)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(307, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "SmartDoc"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'LBLCOMANDO
        '
        Me.LBLCOMANDO.AutoSize = True
        Me.LBLCOMANDO.Location = New System.Drawing.Point(203, 176)
        Me.LBLCOMANDO.Name = "LBLCOMANDO"
        Me.LBLCOMANDO.Size = New System.Drawing.Size(0, 13)
        Me.LBLCOMANDO.TabIndex = 3
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(21, 111)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(307, 23)
        Me.Button4.TabIndex = 4
        Me.Button4.Text = "SmartDoc_letture"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'cmdSelnoTo_letture
        '
        Me.cmdSelnoTo_letture.Location = New System.Drawing.Point(21, 140)
        Me.cmdSelnoTo_letture.Name = "cmdSelnoTo_letture"
        Me.cmdSelnoTo_letture.Size = New System.Drawing.Size(307, 23)
        Me.cmdSelnoTo_letture.TabIndex = 5
        Me.cmdSelnoTo_letture.Text = "SelnoTo_letture"
        Me.cmdSelnoTo_letture.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(21, 169)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(307, 23)
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Smart_Inv"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(21, 198)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(307, 23)
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "Dream Web"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'lbldatabaseDream
        '
        Me.lbldatabaseDream.AutoSize = True
        Me.lbldatabaseDream.Location = New System.Drawing.Point(4, 318)
        Me.lbldatabaseDream.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lbldatabaseDream.Name = "lbldatabaseDream"
        Me.lbldatabaseDream.Size = New System.Drawing.Size(0, 13)
        Me.lbldatabaseDream.TabIndex = 8
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(21, 228)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(307, 23)
        Me.Button7.TabIndex = 9
        Me.Button7.Text = "Risto ->Web"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(21, 257)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(307, 23)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Terminale"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'frmStart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 340)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.lbldatabaseDream)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.cmdSelnoTo_letture)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.LBLCOMANDO)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmStart"
        Me.Text = "Dr-Connector Start"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents LBLCOMANDO As Label
    Friend WithEvents Button4 As Button
    Friend WithEvents cmdSelnoTo_letture As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents lbldatabaseDream As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
End Class
