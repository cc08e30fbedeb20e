<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppoggioSQL
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblcodart = New System.Windows.Forms.Label()
        Me.CmdArticoli = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbldatabasedream = New System.Windows.Forms.Label()
        Me.lblprogressivo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(88, 37)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(350, 36)
        Me.lblcodart.TabIndex = 10
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Location = New System.Drawing.Point(12, 37)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(70, 22)
        Me.CmdArticoli.TabIndex = 9
        Me.CmdArticoli.Text = "Articoli"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 341)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Dream Db:"
        '
        'lbldatabasedream
        '
        Me.lbldatabasedream.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldatabasedream.Location = New System.Drawing.Point(73, 341)
        Me.lbldatabasedream.Name = "lbldatabasedream"
        Me.lbldatabasedream.Size = New System.Drawing.Size(341, 20)
        Me.lbldatabasedream.TabIndex = 13
        '
        'lblprogressivo
        '
        Me.lblprogressivo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblprogressivo.Location = New System.Drawing.Point(489, 37)
        Me.lblprogressivo.Name = "lblprogressivo"
        Me.lblprogressivo.Size = New System.Drawing.Size(157, 36)
        Me.lblprogressivo.TabIndex = 14
        '
        'FrmAppoggioSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 363)
        Me.Controls.Add(Me.lblprogressivo)
        Me.Controls.Add(Me.lbldatabasedream)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblcodart)
        Me.Controls.Add(Me.CmdArticoli)
        Me.Name = "FrmAppoggioSQL"
        Me.Text = "FrmAppoggioSQL"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblcodart As Label
    Friend WithEvents CmdArticoli As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lbldatabasedream As Label
    Friend WithEvents lblprogressivo As Label
End Class
