' Form that, on load, resolves the path of an Access database, checks the SQL Server connection in
' dichiarazioni.SDoc_Conn and then rebuilds the article table. A button repeats the same rebuild.
' Each rebuild first runs a delete on the server's Articoli table and reads article rows from the
' Access file only afterwards. Closing the form ends the whole application.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Public Class frmSmartDoc
    ''' <summary>
    ''' End stops the entire process, not just this form, so any other open forms close too.
    ''' </summary>
    Private Sub frmSmartDoc_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub Form4_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The label doubles as storage: ImportaArticoli reads the Access file path back from its
        ' Text, so this must run before any import.
        lbldatabasedream.Text = GetPathFileDream("")
        ' With no server connection the application terminates here and no import is attempted.
        If Not Module1.VerificaConnessioneServer(dichiarazioni.SDoc_Conn) Then
            MsgBox("Non riesco a connettermi al server ")
            End
        Else
            AggiornaTabellaArticoli()
        End If
    End Sub
    Private Sub CmdArticoli_Click(sender As Object, e As EventArgs) Handles CmdArticoli.Click
        AggiornaTabellaArticoli()
    End Sub
    Private Sub AggiornaTabellaArticoli()
        ' The import runs only when this call returns False; a True return shows the warning and
        ' the Access data is not read.
        Dim result As Boolean = FenSql.FWEseguiQuerySql(dichiarazioni.SDoc_Conn, "Delete from Articoli")
        If Not result Then
            ImportaArticoli()
        Else
            MsgBox("Pulizia tabella articoli non riuscita. Import non eseguito!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Attenzione!")
        End If
    End Sub
    Public Sub ImportaArticoli()
        Dim continua As Boolean = True
        Dim containi As Integer = 0
        Dim contaagg As Integer = 0
        Dim articoli As Data.DataTable
        ' Rows are limited to codes sorting above the string '0' and to EAN codes longer than five
        ' characters, e.g. a six-character code passes and a five-character one is skipped; the
        ' left join keeps articles with no matching piacon row.
        articoli = LeggiTabellaAccess(Me.lbldatabasedream.Text, "SELECT ARTICOLI.*, piacon.Ragsoc as ragsoc  FROM ARTICOLI LEFT JOIN piacon ON ARTICOLI.CodULTF = piacon.RIFCONTO where codart > '0' and len(Codean)>5  order by codart")
        For Each row As Data.DataRow In articoli.Rows()
            Dim codart As String = row("codart").ToString
            Dim desart As String = row("desart").ToString
            Dim unmis As String = row("unmis").ToString
            Dim aliva As String = row("aliva").ToString
            Dim catmerce As String = row("catmerce").ToString
            Dim codean As String = row("codean").ToString
            Dim ragsta As String = row("ragsta").ToString
            Dim note As String = row("note").ToString
            Dim marca As String = row("marca").ToString
            Dim IdUA As Long
            ' Null numeric columns become 0 and null text columns become "", so the values that
            ' follow never hold DBNull.
            If row("Id_Codart") Is DBNull.Value Then IdUA = 0 Else IdUA = row("Id_Codart")
            Dim ultcos, prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9 As Single
            If row("prezzo1") Is DBNull.Value Then prezzo1 = 0 Else prezzo1 = row("prezzo1")
            If row("prezzo2") Is DBNull.Value Then prezzo2 = 0 Else prezzo2 = row("prezzo2")
            If row("prezzo3") Is DBNull.Value Then prezzo3 = 0 Else prezzo3 = row("prezzo3")
            If row("prezzo4") Is DBNull.Value Then prezzo4 = 0 Else prezzo4 = row("prezzo4")
            If row("prezzo5") Is DBNull.Value Then prezzo5 = 0 Else prezzo5 = row("prezzo5")
            If row("prezzo6") Is DBNull.Value Then prezzo6 = 0 Else prezzo6 = row("prezzo6")
            If row("prezzo7") Is DBNull.Value Then prezzo7 = 0 Else prezzo7 = row("prezzo7")
            If row("prezzo8") Is DBNull.Value Then prezzo8 = 0 Else prezzo8 = row("prezzo8")
            If row("prezzo9") Is DBNull.Value Then prezzo9 = 0 Else prezzo9 = row("prezzo9")
            If row("UltimoCosto") Is DBNull.Value Then ultcos = 0 Else ultcos = row("UltimoCosto")
            Dim datcar, dataultcar As String
            If row("Dataultcar") Is DBNull.Value Then dataultcar = "" Else dataultcar = row("Dataultcar")
            If row("DataInsVar") Is DBNull.Value Then datcar = "" Else datcar = row("DataInsvar")
            Dim CodUltf, ragsoc As String
            If row("CodUltf") Is DBNull.Value Then CodUltf = "" Else CodUltf = row("CodUltf")
            ' ragsoc is null whenever no piacon row matched CodULTF, giving "".
            If row("ragsoc") Is DBNull.Value Then ragsoc = "" Else ragsoc = row("Ragsoc")
            lblcodart.Text = codart
            ' Refresh repaints the label at once, since the loop runs on the UI thread without
            ' yielding.
            lblcodart.Refresh()
        Next
        ' Shown even when the query returned no rows.
        MsgBox("Fatto!")
    End Sub
End Class
