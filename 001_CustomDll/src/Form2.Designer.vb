<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.textBoxLog = New System.Windows.Forms.TextBox
        Me.tableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.radioButtonSerialPort = New System.Windows.Forms.RadioButton
        Me.radioButtonEthernetPort = New System.Windows.Forms.RadioButton
        Me.radioButtonUSBPort = New System.Windows.Forms.RadioButton
        Me.textBoxCommand = New System.Windows.Forms.TextBox
        Me.buttonSendCommand = New System.Windows.Forms.Button
        Me.buttonClosePort = New System.Windows.Forms.Button
        Me.buttonOpenPort = New System.Windows.Forms.Button
        Me.comboBoxSerialPort = New System.Windows.Forms.ComboBox
        Me.textBoxEthernetPortIP = New System.Windows.Forms.TextBox
        Me.maskedTextBoxEthernetPort = New System.Windows.Forms.MaskedTextBox
        Me.comboBoxUSBPrinter = New System.Windows.Forms.ComboBox
        Me.tableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'textBoxLog
        '
        Me.tableLayoutPanel1.SetColumnSpan(Me.textBoxLog, 3)
        Me.textBoxLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.textBoxLog.Location = New System.Drawing.Point(3, 193)
        Me.textBoxLog.Multiline = True
        Me.textBoxLog.Name = "textBoxLog"
        Me.textBoxLog.ReadOnly = True
        Me.textBoxLog.Size = New System.Drawing.Size(594, 170)
        Me.textBoxLog.TabIndex = 11
        '
        'tableLayoutPanel1
        '
        Me.tableLayoutPanel1.ColumnCount = 3
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tableLayoutPanel1.Controls.Add(Me.radioButtonSerialPort, 0, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.radioButtonEthernetPort, 0, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.radioButtonUSBPort, 0, 2)
        Me.tableLayoutPanel1.Controls.Add(Me.textBoxLog, 0, 5)
        Me.tableLayoutPanel1.Controls.Add(Me.textBoxCommand, 0, 4)
        Me.tableLayoutPanel1.Controls.Add(Me.buttonSendCommand, 2, 4)
        Me.tableLayoutPanel1.Controls.Add(Me.buttonClosePort, 2, 3)
        Me.tableLayoutPanel1.Controls.Add(Me.buttonOpenPort, 1, 3)
        Me.tableLayoutPanel1.Controls.Add(Me.comboBoxSerialPort, 1, 0)
        Me.tableLayoutPanel1.Controls.Add(Me.textBoxEthernetPortIP, 1, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.maskedTextBoxEthernetPort, 2, 1)
        Me.tableLayoutPanel1.Controls.Add(Me.comboBoxUSBPrinter, 1, 2)
        Me.tableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.tableLayoutPanel1.Name = "tableLayoutPanel1"
        Me.tableLayoutPanel1.RowCount = 6
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tableLayoutPanel1.Size = New System.Drawing.Size(600, 366)
        Me.tableLayoutPanel1.TabIndex = 1
        '
        'radioButtonSerialPort
        '
        Me.radioButtonSerialPort.AutoSize = True
        Me.radioButtonSerialPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.radioButtonSerialPort.Location = New System.Drawing.Point(3, 3)
        Me.radioButtonSerialPort.Name = "radioButtonSerialPort"
        Me.radioButtonSerialPort.Size = New System.Drawing.Size(144, 24)
        Me.radioButtonSerialPort.TabIndex = 0
        Me.radioButtonSerialPort.Text = "Serial Port"
        Me.radioButtonSerialPort.UseVisualStyleBackColor = True
        '
        'radioButtonEthernetPort
        '
        Me.radioButtonEthernetPort.AutoSize = True
        Me.radioButtonEthernetPort.Checked = True
        Me.radioButtonEthernetPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.radioButtonEthernetPort.Location = New System.Drawing.Point(3, 33)
        Me.radioButtonEthernetPort.Name = "radioButtonEthernetPort"
        Me.radioButtonEthernetPort.Size = New System.Drawing.Size(144, 24)
        Me.radioButtonEthernetPort.TabIndex = 2
        Me.radioButtonEthernetPort.TabStop = True
        Me.radioButtonEthernetPort.Text = "Ethernet Port"
        Me.radioButtonEthernetPort.UseVisualStyleBackColor = True
        '
        'radioButtonUSBPort
        '
        Me.radioButtonUSBPort.AutoSize = True
        Me.radioButtonUSBPort.Dock = System.Windows.Forms.DockStyle.Fill
        Me.radioButtonUSBPort.Location = New System.Drawing.Point(3, 63)
        Me.radioButtonUSBPort.Name = "radioButtonUSBPort"
        Me.radioButtonUSBPort.Size = New System.Drawing.Size(144, 24)
        Me.radioButtonUSBPort.TabIndex = 5
        Me.radioButtonUSBPort.Text = "USB Port"
        Me.radioButtonUSBPort.UseVisualStyleBackColor = True
        '
        'textBoxCommand
        '
        Me.textBoxCommand.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tableLayoutPanel1.SetColumnSpan(Me.textBoxCommand, 2)
        Me.textBoxCommand.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.textBoxCommand.Location = New System.Drawing.Point(3, 155)
        Me.textBoxCommand.MaxLength = 50
        Me.textBoxCommand.Name = "textBoxCommand"
        Me.textBoxCommand.Size = New System.Drawing.Size(369, 20)
        Me.textBoxCommand.TabIndex = 9
        '
        'buttonSendCommand
        '
        Me.buttonSendCommand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.buttonSendCommand.Enabled = False
        Me.buttonSendCommand.Location = New System.Drawing.Point(378, 145)
        Me.buttonSendCommand.Name = "buttonSendCommand"
        Me.buttonSendCommand.Size = New System.Drawing.Size(100, 40)
        Me.buttonSendCommand.TabIndex = 10
        Me.buttonSendCommand.Text = "Send Command"
        Me.buttonSendCommand.UseVisualStyleBackColor = True
        '
        'buttonClosePort
        '
        Me.buttonClosePort.Enabled = False
        Me.buttonClosePort.Location = New System.Drawing.Point(378, 93)
        Me.buttonClosePort.Name = "buttonClosePort"
        Me.buttonClosePort.Size = New System.Drawing.Size(100, 40)
        Me.buttonClosePort.TabIndex = 8
        Me.buttonClosePort.Text = "Close Port"
        Me.buttonClosePort.UseVisualStyleBackColor = True
        '
        'buttonOpenPort
        '
        Me.buttonOpenPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.buttonOpenPort.Location = New System.Drawing.Point(272, 93)
        Me.buttonOpenPort.Name = "buttonOpenPort"
        Me.buttonOpenPort.Size = New System.Drawing.Size(100, 40)
        Me.buttonOpenPort.TabIndex = 7
        Me.buttonOpenPort.Text = "Open Port"
        Me.buttonOpenPort.UseVisualStyleBackColor = True
        '
        'comboBoxSerialPort
        '
        Me.comboBoxSerialPort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.comboBoxSerialPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxSerialPort.FormattingEnabled = True
        Me.comboBoxSerialPort.Location = New System.Drawing.Point(153, 4)
        Me.comboBoxSerialPort.Name = "comboBoxSerialPort"
        Me.comboBoxSerialPort.Size = New System.Drawing.Size(76, 21)
        Me.comboBoxSerialPort.TabIndex = 1
        '
        'textBoxEthernetPortIP
        '
        Me.textBoxEthernetPortIP.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.textBoxEthernetPortIP.Location = New System.Drawing.Point(153, 35)
        Me.textBoxEthernetPortIP.Name = "textBoxEthernetPortIP"
        Me.textBoxEthernetPortIP.Size = New System.Drawing.Size(150, 20)
        Me.textBoxEthernetPortIP.TabIndex = 3
        '
        'maskedTextBoxEthernetPort
        '
        Me.maskedTextBoxEthernetPort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.maskedTextBoxEthernetPort.Location = New System.Drawing.Point(378, 35)
        Me.maskedTextBoxEthernetPort.Mask = "0000"
        Me.maskedTextBoxEthernetPort.Name = "maskedTextBoxEthernetPort"
        Me.maskedTextBoxEthernetPort.Size = New System.Drawing.Size(50, 20)
        Me.maskedTextBoxEthernetPort.TabIndex = 4
        Me.maskedTextBoxEthernetPort.Text = "9100"
        '
        'comboBoxUSBPrinter
        '
        Me.comboBoxUSBPrinter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.tableLayoutPanel1.SetColumnSpan(Me.comboBoxUSBPrinter, 2)
        Me.comboBoxUSBPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboBoxUSBPrinter.Enabled = False
        Me.comboBoxUSBPrinter.FormattingEnabled = True
        Me.comboBoxUSBPrinter.Location = New System.Drawing.Point(153, 64)
        Me.comboBoxUSBPrinter.Name = "comboBoxUSBPrinter"
        Me.comboBoxUSBPrinter.Size = New System.Drawing.Size(225, 21)
        Me.comboBoxUSBPrinter.TabIndex = 6
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 366)
        Me.Controls.Add(Me.tableLayoutPanel1)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "Form2"
        Me.Text = "Form2"
        Me.tableLayoutPanel1.ResumeLayout(False)
        Me.tableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents textBoxLog As System.Windows.Forms.TextBox
    Private WithEvents tableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents radioButtonSerialPort As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonEthernetPort As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonUSBPort As System.Windows.Forms.RadioButton
    Private WithEvents textBoxCommand As System.Windows.Forms.TextBox
    Private WithEvents buttonSendCommand As System.Windows.Forms.Button
    Private WithEvents buttonClosePort As System.Windows.Forms.Button
    Private WithEvents buttonOpenPort As System.Windows.Forms.Button
    Private WithEvents comboBoxSerialPort As System.Windows.Forms.ComboBox
    Private WithEvents textBoxEthernetPortIP As System.Windows.Forms.TextBox
    Private WithEvents maskedTextBoxEthernetPort As System.Windows.Forms.MaskedTextBox
    Private WithEvents comboBoxUSBPrinter As System.Windows.Forms.ComboBox
End Class
