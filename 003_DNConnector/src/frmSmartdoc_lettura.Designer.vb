<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSmartdoc_lettura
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
        Me.dbgrid1 = New System.Windows.Forms.DataGridView()
        Me.DbGrid2 = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.CmdImporta = New System.Windows.Forms.Button()
        Me.lblchiave = New System.Windows.Forms.Label()
        CType(Me.dbgrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DbGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dbgrid1
        '
        Me.dbgrid1.AllowUserToAddRows = False
        Me.dbgrid1.AllowUserToDeleteRows = False
        Me.dbgrid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dbgrid1.Location = New System.Drawing.Point(12, 28)
        Me.dbgrid1.Name = "dbgrid1"
        Me.dbgrid1.ReadOnly = True
        Me.dbgrid1.Size = New System.Drawing.Size(372, 305)
        Me.dbgrid1.TabIndex = 0
        '
        'DbGrid2
        '
        Me.DbGrid2.AllowUserToAddRows = False
        Me.DbGrid2.AllowUserToDeleteRows = False
        Me.DbGrid2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DbGrid2.Location = New System.Drawing.Point(431, 28)
        Me.DbGrid2.Name = "DbGrid2"
        Me.DbGrid2.ReadOnly = True
        Me.DbGrid2.Size = New System.Drawing.Size(372, 305)
        Me.DbGrid2.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(246, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Elenco Letture ( clicca sulla lettura da selezionare )"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(428, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Dettaglio lettura:"
        '
        'cmdDelete
        '
        Me.cmdDelete.ForeColor = System.Drawing.Color.Red
        Me.cmdDelete.Location = New System.Drawing.Point(12, 339)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(88, 23)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Elimina"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'CmdImporta
        '
        Me.CmdImporta.Location = New System.Drawing.Point(724, 339)
        Me.CmdImporta.Name = "CmdImporta"
        Me.CmdImporta.Size = New System.Drawing.Size(76, 23)
        Me.CmdImporta.TabIndex = 5
        Me.CmdImporta.Text = "Importa"
        Me.CmdImporta.UseVisualStyleBackColor = True
        '
        'lblchiave
        '
        Me.lblchiave.AutoSize = True
        Me.lblchiave.Location = New System.Drawing.Point(724, 12)
        Me.lblchiave.Name = "lblchiave"
        Me.lblchiave.Size = New System.Drawing.Size(0, 13)
        Me.lblchiave.TabIndex = 6
        '
        'frmSmartdoc_lettura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(812, 393)
        Me.Controls.Add(Me.lblchiave)
        Me.Controls.Add(Me.CmdImporta)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DbGrid2)
        Me.Controls.Add(Me.dbgrid1)
        Me.Name = "frmSmartdoc_lettura"
        Me.Text = "Lettura SmartDOC"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dbgrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DbGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dbgrid1 As DataGridView
    Friend WithEvents DbGrid2 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmdDelete As Button
    Friend WithEvents CmdImporta As Button
    Friend WithEvents lblchiave As Label
End Class
