' Stand-in for the answers of the Custom fiscal printer driver (CeFdll) that 001 CustomDll reads:
' the result of a call and the printer error (0 when none); a read also gives its bytes.
Namespace CeFdllWrap.DataReturn

    Public Class BaseResponse
        Public ReadOnly Result As Integer
        Public ReadOnly PrinterError As Integer

        Public Sub New(ByVal result As Integer, ByVal printerError As Integer)
            Me.Result = result
            Me.PrinterError = printerError
        End Sub
    End Class

    Public Class ReadPortResponse
        Inherits BaseResponse

        Public ReadOnly ByteRead As Integer
        Public ReadOnly Data As String

        Public Sub New(ByVal result As Integer, ByVal printerError As Integer, ByVal byteRead As Integer, ByVal data As String)
            MyBase.New(result, printerError)
            Me.ByteRead = byteRead
            Me.Data = data
        End Sub
    End Class

End Namespace
