' Copies two tables from an Access database into SQL Server tables reached through ZalridexConn,
' with one button per table and one that runs both. Load checks the server and puts the Access
' file path in lbldreamdatabase; each import later reads its source from that label. Each import
' clears its target table first, then writes the rows one by one, updating a label and
' ProgressBar1 as it goes.
Imports System.IO      'OPERAZIONI CHE RIGUARDANO FILE E CARTELLE
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports System.Data.OleDb


Public Class FrmZalridex

    Private Sub cmdArticoli_marche_Click(sender As Object, e As EventArgs) Handles cmdArticoli_marche.Click
        FWEseguiQuerySql(ZalridexConn, "Delete from [ARTICOLI_MARCHE]")
        MsgBox("Articoli _marche pulito")
        ImportaTabellaArticoliMarche()
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole application, not just the form.
    ''' </summary>
    Private Sub FrmZalridex_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub FrmZalridex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' If the server cannot be reached, the application stops here, so no button ever runs
        ' without a connection.
        If Module1.VerificaConnessioneServer(ZalridexConn) = True Then
            Me.lbldreamdatabase.Text = GetPathFileDream("")
            ' The same connection string is stored in Fwstrconn and shown on screen.
            Fwstrconn = ZalridexConn
            Me.lblbravostrconn.Text = Fwstrconn
        Else
            MsgBox("Impossibile stabilire la connessione con il server remoto")
            End
        End If
    End Sub
    Sub ImportaTabellaArticoliMarche()
        ' The Access path comes from the label filled on Load. The filter marca>'0' compares text,
        ' not numbers.
        Dim DtTemp As DataTable = LeggiTabellaAccess(lbldreamdatabase.Text, "Select *  from  Articoli_marche where marca>'0'  order by codart,marca")
        Dim Codart As String
        Dim Marca As String
        Dim conta As Long
        conta = 0
        Dim TotRec As Long
        TotRec = DtTemp.Rows.Count
        Me.lblarticoli_marche.Text = "Working..." & Str(TotRec) & " Start " & Format(Now(), "hh:mm:ss")
        Me.ProgressBar1.ResetText()
        ' Every row moves the bar by one, so it ends exactly at Maximum. With zero rows the loop
        ' never runs.
        Me.ProgressBar1.Maximum = CInt(TotRec)

        For Each dr As DataRow In DtTemp.Rows
            Codart = dr("codart").ToString()
            Marca = dr("marca").ToString
            conta = conta + 1
            ' The running count goes in with each row, so rows get numbers 1, 2, 3 and so on in
            ' codart, marca order.
            If FWScriviTabellaArticoliMarche("[ARTICOLI_MARCHE]", conta, Codart, Marca) = False Then
            End If
            Me.ProgressBar1.Value = CInt(conta)
        Next dr
        Me.lblarticoli_marche.Text = "  Record scritti " & Str(conta) & "  End " & Format(Now(), "hh:mm:ss")
    End Sub
    Sub ImportaTabellaArticoliCodici()
        Dim contaletto As Long = 0
        Dim totrec As Long = 0
        Dim codartf As String
        Dim codvalf As String
        Dim sqlstring As String
        ' Both filters compare text, so '0301' is matched as a string.
        sqlstring = "SELECT * from artForn where codartf>'0' and [codice forn] > '0301' order by codartf"
        Dim DtTemp As DataTable = LeggiTabellaAccess(lbldreamdatabase.Text, sqlstring)
        totrec = DtTemp.Rows.Count
        contaletto = 0
        Me.LblArticoli_codici.Text = "Working..." & Str(totrec) & " Start " & Format(Now(), "hh:mm:ss")
        Me.ProgressBar1.Maximum = CInt(totrec)

        For Each dr As DataRow In DtTemp.Rows
            codartf = dr("codartf").ToString
            If Not IsDBNull(dr("codice per fornitore")) Then
                codvalf = CStr(dr("codice per fornitore"))
            Else
                codvalf = ""
            End If

            ' Rows with an empty article code or supplier code are skipped and not counted. For
            ' example, with 10 rows and 3 null codes, the counter stops at 7 and the bar stops at
            ' 7 of 10.
            If Len(codartf) > 0 And Len(codvalf) > 0 Then
                contaletto = contaletto + 1
                ' The same writer is used as for marche, with a different target table.
                If FWScriviTabellaArticoliMarche("[ARTICOLI_CODICI]", contaletto, codartf, codvalf) = False Then
                End If
                Me.ProgressBar1.Value = CInt(contaletto)
            End If
        Next dr
        Me.LblArticoli_codici.Text = "  Record scritti " & Str(contaletto) & "  End " & Format(Now(), "hh:mm:ss")

    End Sub

    Private Sub cmdArticoli_codici_Click(sender As Object, e As EventArgs) Handles cmdArticoli_codici.Click
        FWEseguiQuerySql(ZalridexConn, "Delete from [ARTICOLI_CODICI]")
        MsgBox("Articoli _codici pulito")
        ImportaTabellaArticoliCodici()
    End Sub

    Private Sub cmdAggiornatutte_Click(sender As Object, e As EventArgs) Handles cmdAggiornatutte.Click
        If MsgBox("Confermi esecuzione aggiornamento delle tabelle ? Impiegherà diverso tempo", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        ' The clear runs before the import, so each table ends up holding only the rows just
        ' imported.
        FWEseguiQuerySql(ZalridexConn, "Delete from [ARTICOLI_MARCHE]")
        MsgBox("Articoli _marche pulito")
        ImportaTabellaArticoliMarche()

        FWEseguiQuerySql(ZalridexConn, "Delete from [ARTICOLI_CODICI]")
        ImportaTabellaArticoliCodici()

    End Sub
End Class
