' Browses stored readings in the Letture table as a master grid of readings and a detail grid of
' their lines, and lets the user delete a reading or export its lines to a text file. The master
' grid lists only rows with rigo=0, newest key first, and any selection change or click there
' reloads the detail grid for that key. The current key is kept in lblchiave, which both detail
' loading and the export button read. Exporting, like closing the form, ends the whole
' application.
Imports System.IO

Public Class frmSmartdoc_lettura
    Private Sub frmSmartdoc_lettura_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub frmSmartdoc_lettura_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SMdoc_VistaLetture()
    End Sub
    ''' <summary>
    ''' Writes one line per detail row as key|code|description|qty; for example key K, code A1,
    ''' description Bolt and qty 3 give "K|A1|Bolt|3". Any existing file is replaced, and End then
    ''' terminates the program.
    ''' </summary>
    Private Sub GeneraFile(Nomefile, chiave)
        Dim codice, desart, qta As String
        Dim righe_x As Integer
        Dim streamWriter As StreamWriter
        Dim riga_file As String

        ' With no detail rows this is -1, so the loop body never runs and the file is created
        ' empty.
        righe_x = DbGrid2.Rows.Count - 1

        If My.Computer.FileSystem.FileExists(Nomefile) Then My.Computer.FileSystem.DeleteFile(Nomefile)

        streamWriter = File.CreateText(Nomefile)

        For k = 0 To righe_x
            codice = DbGrid2.Item(0, k).Value.ToString
            desart = DbGrid2.Item(1, k).Value.ToString
            qta = DbGrid2.Item(2, k).Value.ToString
            riga_file = chiave + "|" + codice + "|" + desart + "|" + qta
            streamWriter.WriteLine(riga_file)
        Next
        streamWriter.Close()

        End
    End Sub

    Private Sub SMdoc_VistaLetture()
        Dim strSql As String = ""
        Dim ds As DataTable

        If Module1.VerificaConnessioneServer(SDoc_Conn) Then


            strSql = "Select CHIAVE, Data , time from Letture where rigo=0 order by chiave desc"
            ds = Module1.EstraiDatiTabella(SDoc_Conn, strSql)
            dbgrid1.DataSource = ds

        End If
        ' This runs even when the connection check fails, so it then works on whatever the grid
        ' already held.
        If dbgrid1.Rows.Count > 0 Then
            ' Row 0 is the highest key because of the descending order.
            lblchiave.Text = dbgrid1.Item(0, 0).Value.ToString
            SMdoc_VistaDettaglioLettura(lblchiave.Text)
        Else
            lblchiave.Text = ""
            DbGrid2.DataSource = Nothing
        End If
    End Sub
    Private Sub SMdoc_VistaDettaglioLettura(chiave)
        Dim strSql As String = ""
        Dim ds As DataTable

        If Module1.VerificaConnessioneServer(SDoc_Conn) Then

            ' Doubling single quotes keeps the key inside one SQL string literal.
            strSql = "Select codart,desart,Qta from Letture where chiave ='" & Replace(CStr(chiave), "'", "''") & "' order by rigo"
            ds = Module1.EstraiDatiTabella(SDoc_Conn, strSql)
            DbGrid2.DataSource = ds

        End If
    End Sub

    Private Sub dbgrid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dbgrid1.CellContentClick
        lblchiave.Text = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString
        SMdoc_VistaDettaglioLettura(lblchiave.Text)
    End Sub

    Private Sub CmdImporta_Click(sender As Object, e As EventArgs) Handles CmdImporta.Click
        ' Only keys longer than 10 characters are exported, so the empty label left when there are
        ' no readings skips the export.
        If Len(lblchiave.Text) > 10 Then

            GeneraFile("c:\dream2000\smartdoc.txt", lblchiave.Text)
        End If
    End Sub

    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim ESITO As MsgBoxResult = MsgBox("Confermi eliminazione della lettura selzionata?", vbYesNo, "Attenzione!")
        Dim chiave As String

        If ESITO = MsgBoxResult.Yes AndAlso dbgrid1.CurrentCell IsNot Nothing Then
            chiave = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString

            ' Removes the header row and every line sharing the key, and the reload then selects
            ' the newest remaining reading.
            FWEseguiQuerySql(SDoc_Conn, "Delete from letture where chiave='" + Replace(chiave, "'", "''") + "'")
            SMdoc_VistaLetture()
        End If
    End Sub

    Private Sub dbgrid1_SelectionChanged(sender As Object, e As EventArgs) Handles dbgrid1.SelectionChanged
        ' The grid can raise this event while it has no current cell, for example when it is
        ' rebound.
        If dbgrid1.CurrentCell Is Nothing Then Exit Sub
        lblchiave.Text = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString
        SMdoc_VistaDettaglioLettura(lblchiave.Text)
    End Sub

End Class
