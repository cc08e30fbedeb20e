<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMaga_Export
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
        Me.lbldatabaseDream = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpUpload = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblartfnum = New System.Windows.Forms.Label()
        Me.lblfilecsvartf = New System.Windows.Forms.Label()
        Me.pbarArtf = New System.Windows.Forms.ProgressBar()
        Me.lblftpartforn = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PbarArtforn = New System.Windows.Forms.ProgressBar()
        Me.LBLARTFORN = New System.Windows.Forms.Label()
        Me.lblftp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.progressftp = New System.Windows.Forms.ProgressBar()
        Me.lblartnum = New System.Windows.Forms.Label()
        Me.lblfilecsvart = New System.Windows.Forms.Label()
        Me.pbarArticoli = New System.Windows.Forms.ProgressBar()
        Me.lblcodart = New System.Windows.Forms.Label()
        Me.CmdArticoli = New System.Windows.Forms.Button()
        Me.grpDownload = New System.Windows.Forms.GroupBox()
        Me.PbarRiceviARtf = New System.Windows.Forms.ProgressBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PbarRiceviART = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lbldownartf = New System.Windows.Forms.Label()
        Me.cmdDownload = New System.Windows.Forms.Button()
        Me.lbldownart = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpUpload.SuspendLayout()
        Me.grpDownload.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbldatabaseDream
        '
        Me.lbldatabaseDream.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldatabaseDream.Location = New System.Drawing.Point(79, 22)
        Me.lbldatabaseDream.Name = "lbldatabaseDream"
        Me.lbldatabaseDream.Size = New System.Drawing.Size(405, 24)
        Me.lbldatabaseDream.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Db Dream:"
        '
        'grpUpload
        '
        Me.grpUpload.Controls.Add(Me.Label5)
        Me.grpUpload.Controls.Add(Me.Label3)
        Me.grpUpload.Controls.Add(Me.lblartfnum)
        Me.grpUpload.Controls.Add(Me.lblfilecsvartf)
        Me.grpUpload.Controls.Add(Me.pbarArtf)
        Me.grpUpload.Controls.Add(Me.lblftpartforn)
        Me.grpUpload.Controls.Add(Me.Label4)
        Me.grpUpload.Controls.Add(Me.PbarArtforn)
        Me.grpUpload.Controls.Add(Me.LBLARTFORN)
        Me.grpUpload.Controls.Add(Me.lblftp)
        Me.grpUpload.Controls.Add(Me.Label2)
        Me.grpUpload.Controls.Add(Me.progressftp)
        Me.grpUpload.Controls.Add(Me.lblartnum)
        Me.grpUpload.Controls.Add(Me.lblfilecsvart)
        Me.grpUpload.Controls.Add(Me.pbarArticoli)
        Me.grpUpload.Controls.Add(Me.lblcodart)
        Me.grpUpload.Controls.Add(Me.CmdArticoli)
        Me.grpUpload.Location = New System.Drawing.Point(18, 72)
        Me.grpUpload.Name = "grpUpload"
        Me.grpUpload.Size = New System.Drawing.Size(472, 331)
        Me.grpUpload.TabIndex = 31
        Me.grpUpload.TabStop = False
        Me.grpUpload.Text = "EXPORT ARICOLI E BARCODES ED UPLOAD"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(270, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Scritti:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(270, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Scritti:"
        '
        'lblartfnum
        '
        Me.lblartfnum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblartfnum.Location = New System.Drawing.Point(327, 161)
        Me.lblartfnum.Name = "lblartfnum"
        Me.lblartfnum.Size = New System.Drawing.Size(127, 23)
        Me.lblartfnum.TabIndex = 52
        '
        'lblfilecsvartf
        '
        Me.lblfilecsvartf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblfilecsvartf.Location = New System.Drawing.Point(82, 130)
        Me.lblfilecsvartf.Name = "lblfilecsvartf"
        Me.lblfilecsvartf.Size = New System.Drawing.Size(372, 23)
        Me.lblfilecsvartf.TabIndex = 51
        '
        'pbarArtf
        '
        Me.pbarArtf.Location = New System.Drawing.Point(82, 292)
        Me.pbarArtf.Margin = New System.Windows.Forms.Padding(2)
        Me.pbarArtf.Name = "pbarArtf"
        Me.pbarArtf.Size = New System.Drawing.Size(372, 22)
        Me.pbarArtf.TabIndex = 50
        '
        'lblftpartforn
        '
        Me.lblftpartforn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblftpartforn.Location = New System.Drawing.Point(82, 267)
        Me.lblftpartforn.Name = "lblftpartforn"
        Me.lblftpartforn.Size = New System.Drawing.Size(372, 23)
        Me.lblftpartforn.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 48
        Me.Label4.Text = "Barcodes:"
        '
        'PbarArtforn
        '
        Me.PbarArtforn.Location = New System.Drawing.Point(187, 106)
        Me.PbarArtforn.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarArtforn.Name = "PbarArtforn"
        Me.PbarArtforn.Size = New System.Drawing.Size(267, 22)
        Me.PbarArtforn.TabIndex = 47
        '
        'LBLARTFORN
        '
        Me.LBLARTFORN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBLARTFORN.Location = New System.Drawing.Point(82, 105)
        Me.LBLARTFORN.Name = "LBLARTFORN"
        Me.LBLARTFORN.Size = New System.Drawing.Size(100, 23)
        Me.LBLARTFORN.TabIndex = 46
        '
        'lblftp
        '
        Me.lblftp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblftp.Location = New System.Drawing.Point(82, 218)
        Me.lblftp.Name = "lblftp"
        Me.lblftp.Size = New System.Drawing.Size(372, 23)
        Me.lblftp.TabIndex = 45
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 194)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "TRASFERIMENTO FTP:"
        '
        'progressftp
        '
        Me.progressftp.Location = New System.Drawing.Point(82, 243)
        Me.progressftp.Margin = New System.Windows.Forms.Padding(2)
        Me.progressftp.Name = "progressftp"
        Me.progressftp.Size = New System.Drawing.Size(372, 22)
        Me.progressftp.TabIndex = 43
        '
        'lblartnum
        '
        Me.lblartnum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblartnum.Location = New System.Drawing.Point(327, 81)
        Me.lblartnum.Name = "lblartnum"
        Me.lblartnum.Size = New System.Drawing.Size(127, 23)
        Me.lblartnum.TabIndex = 42
        '
        'lblfilecsvart
        '
        Me.lblfilecsvart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblfilecsvart.Location = New System.Drawing.Point(82, 54)
        Me.lblfilecsvart.Name = "lblfilecsvart"
        Me.lblfilecsvart.Size = New System.Drawing.Size(372, 23)
        Me.lblfilecsvart.TabIndex = 41
        '
        'pbarArticoli
        '
        Me.pbarArticoli.Location = New System.Drawing.Point(187, 30)
        Me.pbarArticoli.Margin = New System.Windows.Forms.Padding(2)
        Me.pbarArticoli.Name = "pbarArticoli"
        Me.pbarArticoli.Size = New System.Drawing.Size(267, 22)
        Me.pbarArticoli.TabIndex = 40
        '
        'lblcodart
        '
        Me.lblcodart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblcodart.Location = New System.Drawing.Point(82, 30)
        Me.lblcodart.Name = "lblcodart"
        Me.lblcodart.Size = New System.Drawing.Size(100, 23)
        Me.lblcodart.TabIndex = 39
        '
        'CmdArticoli
        '
        Me.CmdArticoli.Enabled = False
        Me.CmdArticoli.Location = New System.Drawing.Point(3, 30)
        Me.CmdArticoli.Name = "CmdArticoli"
        Me.CmdArticoli.Size = New System.Drawing.Size(70, 47)
        Me.CmdArticoli.TabIndex = 38
        Me.CmdArticoli.Text = "AVVIA"
        Me.CmdArticoli.UseVisualStyleBackColor = True
        '
        'grpDownload
        '
        Me.grpDownload.Controls.Add(Me.PbarRiceviARtf)
        Me.grpDownload.Controls.Add(Me.Label12)
        Me.grpDownload.Controls.Add(Me.Label7)
        Me.grpDownload.Controls.Add(Me.PbarRiceviART)
        Me.grpDownload.Controls.Add(Me.Label9)
        Me.grpDownload.Controls.Add(Me.lbldownartf)
        Me.grpDownload.Controls.Add(Me.cmdDownload)
        Me.grpDownload.Controls.Add(Me.lbldownart)
        Me.grpDownload.Controls.Add(Me.Label6)
        Me.grpDownload.Location = New System.Drawing.Point(515, 72)
        Me.grpDownload.Name = "grpDownload"
        Me.grpDownload.Size = New System.Drawing.Size(433, 330)
        Me.grpDownload.TabIndex = 32
        Me.grpDownload.TabStop = False
        Me.grpDownload.Text = "DOWNLOAD E IMPORTAZIONE"
        Me.grpDownload.Visible = False
        '
        'PbarRiceviARtf
        '
        Me.PbarRiceviARtf.Location = New System.Drawing.Point(81, 190)
        Me.PbarRiceviARtf.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarRiceviARtf.Name = "PbarRiceviARtf"
        Me.PbarRiceviARtf.Size = New System.Drawing.Size(325, 22)
        Me.PbarRiceviARtf.TabIndex = 67
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 194)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Artforn.:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(9, 162)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 65
        Me.Label7.Text = "Articoli:"
        '
        'PbarRiceviART
        '
        Me.PbarRiceviART.Location = New System.Drawing.Point(81, 162)
        Me.PbarRiceviART.Margin = New System.Windows.Forms.Padding(2)
        Me.PbarRiceviART.Name = "PbarRiceviART"
        Me.PbarRiceviART.Size = New System.Drawing.Size(325, 22)
        Me.PbarRiceviART.TabIndex = 64
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(154, 13)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "DOWNLOAD FILE  BARCODE"
        '
        'lbldownartf
        '
        Me.lbldownartf.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldownartf.Location = New System.Drawing.Point(6, 106)
        Me.lbldownartf.Name = "lbldownartf"
        Me.lbldownartf.Size = New System.Drawing.Size(351, 23)
        Me.lbldownartf.TabIndex = 47
        '
        'cmdDownload
        '
        Me.cmdDownload.Location = New System.Drawing.Point(322, 14)
        Me.cmdDownload.Name = "cmdDownload"
        Me.cmdDownload.Size = New System.Drawing.Size(111, 38)
        Me.cmdDownload.TabIndex = 39
        Me.cmdDownload.Text = "DOWNLOAD"
        Me.cmdDownload.UseVisualStyleBackColor = True
        '
        'lbldownart
        '
        Me.lbldownart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbldownart.Location = New System.Drawing.Point(6, 54)
        Me.lbldownart.Name = "lbldownart"
        Me.lbldownart.Size = New System.Drawing.Size(351, 23)
        Me.lbldownart.TabIndex = 46
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(151, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "DOWNLOAD FILE ARTICOLI:"
        '
        'FrmMaga_Export
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 450)
        Me.Controls.Add(Me.grpDownload)
        Me.Controls.Add(Me.grpUpload)
        Me.Controls.Add(Me.lbldatabaseDream)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMaga_Export"
        Me.Text = "FrmMaga_Export"
        Me.grpUpload.ResumeLayout(False)
        Me.grpUpload.PerformLayout()
        Me.grpDownload.ResumeLayout(False)
        Me.grpDownload.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lbldatabaseDream As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents grpUpload As GroupBox
    Friend WithEvents pbarArticoli As ProgressBar
    Friend WithEvents lblcodart As Label
    Friend WithEvents CmdArticoli As Button
    Friend WithEvents lblartnum As Label
    Friend WithEvents lblfilecsvart As Label
    Friend WithEvents lblftp As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents progressftp As ProgressBar
    Friend WithEvents pbarArtf As ProgressBar
    Friend WithEvents lblftpartforn As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents PbarArtforn As ProgressBar
    Friend WithEvents LBLARTFORN As Label
    Friend WithEvents lblartfnum As Label
    Friend WithEvents lblfilecsvartf As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents grpDownload As GroupBox
    Friend WithEvents cmdDownload As Button
    Friend WithEvents lbldownart As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lbldownartf As Label
    Friend WithEvents PbarRiceviARtf As ProgressBar
    Friend WithEvents Label12 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents PbarRiceviART As ProgressBar
End Class
