<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSmartDoc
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
        Me.CmdArticoli = New System.Windows.Forms.Button()
        Me.lblcodart = New System.Windows.Forms.Label()
        Me.lbldatabasedream = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Location = New System.Drawing.Point(16, 52)
        Me.CmdArticoli.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(93, 27)
        Me.CmdArticoli.TabIndex = 7
        Me.CmdArticoli.Text = "Articoli"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(105, 52)
        Me.lblcodart.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(391, 28)
        Me.lblcodart.TabIndex = 9
        '
        'lbldatabasedream
        '
        Me.lbldatabasedream.AutoSize = True
        Me.lbldatabasedream.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldatabasedream.Location = New System.Drawing.Point(144, 11)
        Me.lbldatabasedream.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbldatabasedream.Name = "lbldatabasedream"
        Me.lbldatabasedream.Size = New System.Drawing.Size(0, 17)
        Me.lbldatabasedream.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 11)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 17)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Database Dream:"
        '
        'frmSmartDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 444)
        Me.Controls.Add(Me.lbldatabasedream)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblcodart)
        Me.Controls.Add(Me.CmdArticoli)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmSmartDoc"
        Me.Text = "Aggiorna Db_Smartdoc rel. 21.05.19"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdArticoli As Button
    Friend WithEvents lblcodart As Label
    Friend WithEvents lbldatabasedream As Label
    Friend WithEvents Label1 As Label
End Class
