''' <summary>
''' Plain data holder with only auto-properties and no logic: text properties start as empty strings
''' and numeric ones as 0, while Id, datdoc and datasca keep their type defaults.
''' </summary>
Public Class partite
    Public Property Id As Long
    Public Property annpar As String = ""
    Public Property PrgPar As Single = 0
    Public Property codconto As String = ""
    Public Property anno As Integer = 0
    Public Property datdoc As DateTime
    Public Property numdoc As String = ""
    Public Property datasca As DateTime
    Public Property dare As Double = 0
    Public Property avere As Double = 0
    Public Property Saldo As Double = 0
    Public Property suffisso As String = ""
    Public Property tipopag As String = ""
    Public Property descrizione As String = ""

End Class
