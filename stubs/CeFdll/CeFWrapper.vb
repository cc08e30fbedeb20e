' Stand-in for the Custom fiscal printer driver (CeFdll) that 001 CustomDll calls. It drives no
' printer: it keeps the state of the port, appends every command it is sent, one a line, to the
' journal file CeFdll_journal.txt beside the program, and answers with a printer error while no
' port is open.
Imports System.IO

Namespace CeFdllWrap

    Public Class CeFWrapper
        ' The PrinterError answered while no port is open.
        Public Const PortNotOpen As Integer = 1

        Private Shared ReadOnly _instance As New CeFWrapper()
        Private openPortName As String = Nothing

        Public Shared ReadOnly Property Instance() As CeFWrapper
            Get
                Return _instance
            End Get
        End Property

        Private ReadOnly Property JournalPath() As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CeFdll_journal.txt")
            End Get
        End Property

        Private Function Open(ByVal portName As String) As DataReturn.BaseResponse
            openPortName = portName
            Return New DataReturn.BaseResponse(0, 0)
        End Function

        Public Function OpenEthernetPort(ByVal ip As String, ByVal port As Integer) As DataReturn.BaseResponse
            Return Open(ip & ":" & port)
        End Function

        Public Function OpenUSBPort(ByVal printerName As String) As DataReturn.BaseResponse
            Return Open(printerName)
        End Function

        Public Function OpenPort(ByVal com As Integer, ByVal baud As UInteger, ByVal stopBits As Byte, ByVal dataBits As Byte, ByVal protocol As Byte, ByVal parity As Byte) As DataReturn.BaseResponse
            Return Open("COM" & com)
        End Function

        Public Function SendCommand(ByVal command As String) As DataReturn.BaseResponse
            If openPortName Is Nothing Then
                Return New DataReturn.BaseResponse(0, PortNotOpen)
            End If
            File.AppendAllText(JournalPath, command & Environment.NewLine)
            Return New DataReturn.BaseResponse(0, 0)
        End Function

        ' No printer stands behind the port, so an open port has no bytes to give back.
        Public Function ReadPort() As DataReturn.ReadPortResponse
            If openPortName Is Nothing Then
                Return New DataReturn.ReadPortResponse(0, PortNotOpen, 0, "")
            End If
            Return New DataReturn.ReadPortResponse(0, 0, 0, "")
        End Function

        Public Function ClosePort() As DataReturn.BaseResponse
            If openPortName Is Nothing Then
                Return New DataReturn.BaseResponse(0, PortNotOpen)
            End If
            openPortName = Nothing
            Return New DataReturn.BaseResponse(0, 0)
        End Function
    End Class

End Namespace
