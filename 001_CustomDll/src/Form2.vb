' Prints receipt commands from a file to a printer, with no user interaction, as soon as the form
' loads, and then ends the program. CheckFolderForRecepit reads the file named in the configured
' folder and opens the printer through OpenPort. It sends each line with SendCommand, deletes the
' file only when every line succeeded, and calls ClosePort. The enabled state of the open, close
' and send buttons is the only record of whether the port is open: OpenPort returns it, and the
' error path reads it to decide whether to close.
Imports System.IO
Imports System.Configuration
Imports System.Text.RegularExpressions
Imports Custom.CeFdll


Public Partial Class Form2
    Public Sub New()
        InitializeComponent()

        ' This runs alongside the empty Form2_Load, which is bound by Handles, so loading the form
        ' starts the printing pass.
        AddHandler Load, AddressOf MainForm_Load
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CheckFolderForRecepit()
        ' Once the pass ends the form is disposed and closed, and End stops the whole program, so
        ' the window is never used interactively.
        MyBase.Dispose()
        Close()
        End
    End Sub

    ''' <summary>
    ''' check if a file is present in folder RecepitPath
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckFolderForRecepit()
        Dim PathToFolder As String = ""
        Dim MyFileStream As System.IO.FileStream = Nothing
        Dim MyFileReader As System.IO.StreamReader = Nothing
        Try
            ' A missing key or an empty value ends the pass silently, with no message and no
            ' printing.
            PathToFolder = ConfigurationSettings.AppSettings("RecepitPath")
            If PathToFolder Is Nothing OrElse PathToFolder = "" Then
                Return
            End If

            ' The pattern has no wildcard, so it matches only that exact name in the folder's top
            ' level and not in subfolders; a folder that does not exist throws and lands in the
            ' Catch below.
            Dim MyFileRecepit() As String = Directory.GetFiles(PathToFolder, "scontrino.txt")
            Dim nFiles As Integer = MyFileRecepit.Count()
            If nFiles = 0 Then
                MessageBox.Show("NESSUN FILE NELLA CARTELLA")
                Return
            End If

            For index As Integer = 0 To nFiles - 1
                'open file 

                MyFileStream = New FileStream(MyFileRecepit(index), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                'start reader
                MyFileReader = New StreamReader(MyFileStream)
                Dim listComandi As List(Of String) = New List(Of String)

                While MyFileReader.EndOfStream = False
                    listComandi.Add(MyFileReader.ReadLine())
                End While

                ' An empty file stops the whole pass at once: it is not deleted and the port is
                ' never opened.
                If listComandi.Count = 0 Then
                    MyFileReader.Close()
                    MyFileStream.Close()
                    Return
                End If

                ' The port is opened and closed once for each file, so a failed file does not
                ' leave the port open for the next.
                Dim stampato As Boolean = OpenPort()

                'PRINT
                For indexComandi As Integer = 0 To listComandi.Count - 1
                    ' Nothing is sent when the port did not open, and sending stops at the first
                    ' failing line. The number shown is 1-based, so a failure on the third line
                    ' reports 3. The file is then kept for a later run; the port is closed.
                    If Not stampato Then Exit For
                    If SendCommand(listComandi(indexComandi)) = False Then
                        MsgBox(String.Format("Errore durante l'invio del comando alla riga: {0}", indexComandi + 1), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "CustomDDL")
                        stampato = False
                    End If
                Next
                MyFileReader.Close()
                MyFileStream.Close()
                'delete file
                If stampato Then File.Delete(MyFileRecepit(index))

                ClosePort()
            Next
        Catch ex As Exception
            ' Any exception ends the loop here, without deleting the file; an open port is closed.
            MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
            If MyFileReader IsNot Nothing Then
                MyFileReader.Close()
            End If
            If MyFileStream IsNot Nothing Then
                MyFileStream.Close()
            End If
            ' The close button is enabled only after a successful OpenPort, so this closes only a
            ' port that is actually open.
            If buttonClosePort.Enabled Then ClosePort()
            MyBase.Dispose()
            Close()
        End Try
    End Sub


#Region "PAX CONNECTION"

    ''' <summary>
    ''' Serial is the fallback whenever neither the Ethernet nor the USB radio button is checked.
    ''' </summary>
    Private ReadOnly Property CurrentCom() As ComunicationType
        Get
            If radioButtonEthernetPort.Checked Then
                Return ComunicationType.Ethernet
            ElseIf radioButtonUSBPort.Checked Then
                Return ComunicationType.Usb
            Else
                Return ComunicationType.Serial
            End If
        End Get
    End Property

    Private Sub LogText(ByVal message As String)
        ' Each entry is a timestamp with five fractional-second digits, a dash, the message and CR
        ' LF, for example "... 12:00:01.12345 - OpenPort - PrinterError: 0".
        Dim textToAppend As String = String.Format("{0} - {1}" & vbCr & vbLf, DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss.fffff"), message)
        textBoxLog.AppendText(textToAppend)
        textBoxLog.ScrollToCaret()
    End Sub


    Private Function OpenPort() As Boolean
        ' Stays Nothing, a port not opened, when no open call is made.
        Dim response As CeFdllWrap.DataReturn.BaseResponse = Nothing
        Try
            If CurrentCom = ComunicationType.Ethernet Then
                Dim ipcheck As New Regex("^([1-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])(\.([0-9]|[1-9][0-9]|1[0-9][0-9]|2[0-4][0-9]|25[0-5])){3}$")
                ' A missing "IpAdress" key passes Nothing to Match, which throws; the outer Catch
                ' handles it, and the port is then treated as not opened.
                Dim ipMatch As Match = ipcheck.Match(ConfigurationSettings.AppSettings("IpAdress"))
                If ipMatch.Success Then
                    Try
                        response = CeFdllWrap.CeFWrapper.Instance.OpenEthernetPort(ConfigurationSettings.AppSettings("IpAdress"), Convert.ToInt32(ConfigurationSettings.AppSettings("Port")))
                        LogText(String.Format("OpenEthernetPort - PrinterError: {0}", response.PrinterError))
                    Catch ex As Exception
                        LogText(String.Format("OpenEthernetPort - Exception Message: {0}", ex.Message))
                        MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
                    End Try
                Else
                    MessageBox.Show("Ip Address format not valid", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            ElseIf CurrentCom = ComunicationType.Usb Then
                ' With no USB printer selected, no open call is made, so the result is failure.
                If comboBoxUSBPrinter.SelectedIndex >= 0 Then
                    Try
                        response = CeFdllWrap.CeFWrapper.Instance.OpenUSBPort(comboBoxUSBPrinter.Text)
                        LogText(String.Format("OpenPort - PrinterError: {0}", response.PrinterError))
                    Catch ex As Exception
                        LogText(String.Format("OpenPort - Exception Message: {0}", ex.Message))
                        MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
                    End Try
                End If
            ElseIf CurrentCom = ComunicationType.Serial Then
                ' These values are used for every serial open; only the port number can come from
                ' the combo box.
                Dim com As Integer = 1
                Dim data As Byte = 7
                Dim stop_ As Byte = 1
                Dim parity As Byte = 1
                Dim protocol As Byte = 0

                Dim baud As UInteger = 19200

                If comboBoxSerialPort.SelectedIndex >= 0 Then
                    ' The first three characters are dropped before parsing, so text such as
                    ' "COM3" gives 3. Text that is not a number after those characters throws, and
                    ' the outer Catch handles it.
                    com = Integer.Parse(comboBoxSerialPort.Text.Remove(0, 3))
                End If
                Try
                    response = CeFdllWrap.CeFWrapper.Instance.OpenPort(com, baud, stop_, data, protocol, parity)
                    LogText(String.Format("OpenPort - PrinterError: {0}", response.PrinterError))
                Catch ex As Exception
                    LogText(String.Format("OpenPort - Exception Message: {0}", ex.Message))
                    MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
                End Try
            End If
        Catch ex As Exception
            LogText(String.Format("OpenPort - Exception Message: {0}", ex.Message))
            MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
        Finally
            ' Success requires both a response and a PrinterError of exactly 0. The buttons are
            ' set here, in Finally, so the state stays consistent even after an exception.
            If response IsNot Nothing AndAlso response.PrinterError = 0 Then
                buttonOpenPort.Enabled = False
                buttonClosePort.Enabled = True
                buttonSendCommand.Enabled = True
            Else
                buttonOpenPort.Enabled = True
                buttonClosePort.Enabled = False
                buttonSendCommand.Enabled = False
            End If
        End Try
        ' The send button's state doubles as the return value, so true means the open succeeded.
        Return buttonSendCommand.Enabled
    End Function

    ''' <summary>
    ''' Returns false on an error code or an exception. The caller then stops sending lines and
    ''' keeps the file.
    ''' </summary>
    Private Function SendCommand(ByVal command As String) As Boolean
        Dim ret As Boolean = True

        Try
            LogText(String.Format("SendCommand - Text: {0}", command))

            Dim responseText As CeFdllWrap.DataReturn.BaseResponse = CeFdllWrap.CeFWrapper.Instance.SendCommand(command)

            ' Every command is followed by a read. A PrinterError above zero in the send or the read
            ' counts as failure, and the returned data is only logged.
            Dim response As CeFdllWrap.DataReturn.ReadPortResponse = CeFdllWrap.CeFWrapper.Instance.ReadPort()
            LogText(String.Format("ReadPort - BytesRead: {0}, Data: {1}, PrinterError: {2}", response.ByteRead, response.Data, response.PrinterError))

            If responseText.PrinterError > 0 OrElse response.PrinterError > 0 Then
                ret = False
                Return ret
            End If

        Catch ex As Exception
            LogText(String.Format("SendCommand/ReadPort - Exception Message: {0}", ex.Message))
            ' The exception is reported here as well as logged, so the caller's own message about
            ' the failing line follows this one.
            MsgBox(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Attenzione!")
            ret = False
            Return ret
        End Try

        Return ret
    End Function

    Private Sub ClosePort()
        ' If the close call throws, response keeps this pre-built object rather than Nothing, so
        ' the Finally judges the button state by its PrinterError.
        Dim response As New CeFdllWrap.DataReturn.BaseResponse(0, 0)
        Try
            response = CeFdllWrap.CeFWrapper.Instance.ClosePort()
            LogText(String.Format("ClosePort - PrinterError: {0}", response.PrinterError))
        Catch ex As Exception
            LogText(String.Format("ClosePort - Exception Message: {0}", ex.Message))
            MessageBox.Show(String.Format("Errore durante la stampa dello scontrino: {0}", ex.ToString()))
        Finally
            ' A failed close keeps the buttons in the open state, so the error path in
            ' CheckFolderForRecepit will try to close again.
            If response IsNot Nothing AndAlso response.PrinterError = 0 Then
                buttonOpenPort.Enabled = True
                buttonClosePort.Enabled = False
                buttonSendCommand.Enabled = False
            Else
                buttonOpenPort.Enabled = False
                buttonClosePort.Enabled = True
                buttonSendCommand.Enabled = True
            End If
        End Try
    End Sub


#End Region

    Private Sub textBoxLog_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles textBoxLog.TextChanged

    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

#Region "Enums PAX"

    ''' <summary>
    ''' The explicit values fix each member's number, independent of the order in which the members
    ''' are declared.
    ''' </summary>
    Friend Enum ComunicationType
        Serial = 0
        Ethernet = 1
        Usb = 2
    End Enum

#End Region

End Class
