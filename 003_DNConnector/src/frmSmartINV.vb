''' <summary>
''' Lists inventory readings from the Letture table, one row per distinct key starting with INV and
''' its date, and shows the lines of the selected reading in a second grid. Loading the form or
''' deleting a reading refills the key grid and loads the detail of its first row. Selecting a key
''' row updates the key and date labels and reloads the detail. Export writes the rows currently
''' shown in DbGrid2 to a text file and then ends the application, as closing the form also does.
''' </summary>
Public Class frmSmartINV
    Private Sub frmSmartINV_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Private Sub frmSmartINV_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SMdoc_VistaLetture()
    End Sub
    Private Sub GeneraFile(Nomefile, chiave, dataril)
        Dim Codean As String, desart As String, qta As String, riga As String, gg As String
        ' Only the first ten characters of the date text go into each line; a shorter text makes
        ' Substring throw.
        gg = dataril.ToString.Substring(0, 10)
        Dim streamWriter As IO.StreamWriter
        ' This is the last row index, because the loop bound is inclusive.
        Dim numrighe As Integer = DbGrid2.Rows.Count - 1
        ' Any earlier export is deleted so the file holds only this reading.
        If My.Computer.FileSystem.FileExists(Nomefile) Then
            My.Computer.FileSystem.DeleteFile(Nomefile)
        End If
        streamWriter = IO.File.CreateText(Nomefile)
        For i = 0 To numrighe
            Codean = DbGrid2.Item(0, i).Value.ToString
            desart = DbGrid2.Item(1, i).Value.ToString
            qta = DbGrid2.Item(2, i).Value.ToString
            ' Each output line is code|quantity|date| with a trailing separator.
            riga = Codean + "|" + qta + "|" + gg + "|"
            streamWriter.WriteLine(riga)
        Next
        streamWriter.Close()
        End
    End Sub
    Private Sub SMdoc_VistaLetture()
        Dim sql As String
        Dim tabellaSdoc As DataTable
        sql = ""
        If Module1.VerificaConnessioneServer(SDoc_Conn) Then
            ' Descending key order puts the highest key in row 0, which is selected below.
            sql = "Select distinct(CHIAVE) , DATA  from Letture where chiave like 'INV%' order by chiave desc"
            tabellaSdoc = Module1.EstraiDatiTabella(SDoc_Conn, sql)
            dbgrid1.DataSource = tabellaSdoc
        End If
        If dbgrid1.Rows.Count > 0 Then
            lblchiave.Text = dbgrid1.Item(0, 0).Value.ToString
            SMdoc_VistaDettaglioLettura(lblchiave.Text)
        Else
            lblchiave.Text = ""
            DbGrid2.DataSource = Nothing
        End If
    End Sub
    Private Sub SMdoc_VistaDettaglioLettura(ByVal chiave)
        Dim sql As String
        Dim tabellaSdoc As DataTable
        sql = ""
        If Module1.VerificaConnessioneServer(SDoc_Conn) Then
            ' Doubling single quotes keeps a quote inside the key from ending the SQL literal.
            sql = "Select codean,desart,Qta,codart from Letture where chiave ='" & Replace(CStr(chiave), "'", "''") & "' order by rigo"
            tabellaSdoc = Module1.EstraiDatiTabella(SDoc_Conn, sql)
            DbGrid2.DataSource = tabellaSdoc
        End If
    End Sub
    Private Sub dbgrid1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dbgrid1.CellContentClick
        lblchiave.Text = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString
        SMdoc_VistaDettaglioLettura(lblchiave.Text)
    End Sub
    Private Sub CmdImporta_Click(sender As Object, e As EventArgs) Handles CmdImporta.Click
        ' The export runs only for keys longer than ten characters, so the empty label left when
        ' there are no readings blocks it.
        If Len(lblchiave.Text) > 10 Then
            GeneraFile("c:\dream2000\smartdoc.txt", lblchiave.Text, lbldata.Text)
        End If
    End Sub
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        If MsgBox("Confermi eliminazione della lettura selzionata?", MsgBoxStyle.YesNo, "Attenzione!") = vbYes AndAlso dbgrid1.CurrentCell IsNot Nothing Then
            Dim chiave As String = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString
            FWEseguiQuerySql(SDoc_Conn, "Delete from letture where chiave='" + Replace(chiave, "'", "''") + "'")
            SMdoc_VistaLetture()
        End If
    End Sub
    Private Sub dbgrid1_SelectionChanged(sender As Object, e As EventArgs) Handles dbgrid1.SelectionChanged
        ' The handler can fire while the grid is rebinding and has no current cell.
        If dbgrid1.CurrentCell Is Nothing Then Exit Sub
        lblchiave.Text = dbgrid1.Item(0, dbgrid1.CurrentCell.RowIndex).Value.ToString
        lbldata.Text = dbgrid1.Item(1, dbgrid1.CurrentCell.RowIndex).Value.ToString
        SMdoc_VistaDettaglioLettura(lblchiave.Text)
    End Sub
End Class
