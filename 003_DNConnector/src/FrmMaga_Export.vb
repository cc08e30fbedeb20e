''' <summary>
''' Runs as soon as the form loads: it checks that the Access database path from GetPathFileDream
''' points to an existing file, asks for confirmation, then exports two pipe-separated files and
''' uploads them by FTP. EsportaArticoliCSV writes article rows and EsportaArtfornCSV writes
''' supplier-code rows, and each file ends with a "[FINE!]" trailer. The two exporters pass their
''' results to expARt only through labels: record counts in lblartnum and lblartfnum, file paths in
''' lblfilecsvart and lblfilecsvartf. The download button fetches both files and hands the articles
''' file to RiceviArticoli only when its status label starts with "OK".
''' </summary>
Public Class FrmMaga_Export
    Private Sub FrmMaga_Export_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty path means no company file is configured. Both failure branches call End, which
        ' ends the whole process, not just this form.
        lbldatabaseDream.Text = GetPathFileDream("")
        If lbldatabaseDream.Text.Length > 0 Then
            If Not IO.File.Exists(lbldatabaseDream.Text) Then
                MsgBox("Il file " & lbldatabaseDream.Text & " non esiste o non è raggiungibile!", vbCritical, "Attenzione!")
                End
            End If
        Else
            MsgBox("Il file azienda non è indicato!", vbCritical, "Attenzione!")
            End
        End If

        ' The export runs inside Load, before the form is first shown. Any answer other than Yes
        ' ends the application.
        If MsgBox("Confermi il trasferimento dei file sul server csv? ", MsgBoxStyle.YesNo, "Confermi?") = vbYes Then
            expARt()
        Else
            End
        End If

    End Sub
    ''' <summary>
    ''' Each line carries thirteen fields: code, description, EAN, unit, VAT rate, category, price 1
    ''' and the six offer fields.
    ''' </summary>
    Private Sub EsportaArticoliCSV(ByVal FILECSV As String, ByVal tuttigliArticoli As Boolean)
        Dim DTS As DataTable
        Dim codiceArt, DesArt, UM, aliva, catMerce, CodEan, Marca, ragsta, note As String
        Dim Prezzo1, Prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9, ultimoCosto As Single
        Dim Id_articoli As Long
        Dim recordLetti As Long
        Dim riga As String
        Dim offertaTipo As String
        Dim offertaPrezzo As Single
        Dim offertaSconto As Integer
        Dim OffertaInizio As String
        Dim OffertaFine As String
        Dim offertaBloccata As Boolean
        Dim UltimoOrdine, UltimoCarico, UltimoSottoScorta As String
        Dim disattivato As Boolean = True
        Dim paramselect As String = ""
        Dim ScriviRecord As Boolean = False
        Dim PeriodoArt As String = ""
        recordLetti = 0
        ' Only when False does the query keep rows with DataInsVar on or after DataLimite, which
        ' is placed inside an Access Datevalue literal. expARt always passes True.
        If tuttigliArticoli = False Then
            PeriodoArt = " And  DataInsVar>=Datevalue('" & DataLimite & "')"
        End If

        ' codart > '0' is a text comparison, so empty codes and codes sorting at or below "0" are
        ' left out.
        DTS = LeggiTabellaAccess(lbldatabaseDream.Text, "Select * from articoli where codart > " & "'0'" & PeriodoArt & "   order by codart")
        Dim numArticoli As Long = DTS.Rows.Count
        ' Append is False, so the previous file is overwritten. The Finally block closes the
        ' writer however the loop ends.
        Dim FileCSVTXT = My.Computer.FileSystem.OpenTextFileWriter(FILECSV, False)
        pbarArticoli.Minimum = 0
        pbarArticoli.Maximum = numArticoli
        Try
            For Each dr As DataRow In DTS.Rows
                recordLetti = recordLetti + 1
                codiceArt = dr("codart").ToString
                DesArt = dr("desart").ToString
                UM = dr("unmis").ToString
                aliva = dr("aliva").ToString
                catMerce = dr("catmerce").ToString
                CodEan = dr("codean").ToString
                ragsta = dr("ragsta").ToString
                note = dr("note").ToString
                If Not IsDBNull(dr("marca")) Then Marca = dr("marca").ToString Else Marca = ""
                If Not IsDBNull(dr("ragsta")) Then ragsta = dr("ragsta").ToString Else ragsta = ""
                ' Null numbers become 0, null flags become False and null dates become "", so no
                ' DBNull reaches CSng, CLng or CBool.
                If dr("Id_Codart") Is DBNull.Value Then Id_articoli = 0 Else Id_articoli = CLng(dr("Id_Codart"))
                If dr("prezzo1") Is DBNull.Value Then Prezzo1 = 0 Else Prezzo1 = CSng(dr("prezzo1"))
                If dr("prezzo2") Is DBNull.Value Then Prezzo2 = 0 Else Prezzo2 = CSng(dr("prezzo2"))
                If dr("prezzo3") Is DBNull.Value Then prezzo3 = 0 Else prezzo3 = CSng(dr("prezzo3"))
                If dr("prezzo4") Is DBNull.Value Then prezzo4 = 0 Else prezzo4 = CSng(dr("prezzo4"))
                If dr("prezzo5") Is DBNull.Value Then prezzo5 = 0 Else prezzo5 = CSng(dr("prezzo5"))
                If dr("prezzo6") Is DBNull.Value Then prezzo6 = 0 Else prezzo6 = CSng(dr("prezzo6"))
                If dr("prezzo7") Is DBNull.Value Then prezzo7 = 0 Else prezzo7 = CSng(dr("prezzo7"))
                If dr("prezzo8") Is DBNull.Value Then prezzo8 = 0 Else prezzo8 = CSng(dr("prezzo8"))
                If dr("prezzo9") Is DBNull.Value Then prezzo9 = 0 Else prezzo9 = CSng(dr("prezzo9"))
                If dr("ultimocosto") Is DBNull.Value Then ultimoCosto = 0 Else ultimoCosto = CSng(dr("UltimoCosto"))
                If dr("Flg_Disattivato") Is DBNull.Value Then disattivato = False Else disattivato = CBool(dr("Flg_Disattivato"))
                If dr("DATAINSVAR") Is DBNull.Value Then UltimoCarico = "" Else UltimoCarico = CStr(dr("DATAINSVAR"))
                If Not IsDBNull(dr("offertaTipo")) Then offertaTipo = dr("offertaTipo").ToString Else offertaTipo = ""
                If dr("offertaPrezzo") Is DBNull.Value Then offertaPrezzo = 0 Else offertaPrezzo = CSng(dr("offertaPrezzo"))
                ' offertaSconto is an Integer, so the Single from CSng is rounded on assignment;
                ' for example 12.5 is stored as 12.
                If dr("OffertaSconto") Is DBNull.Value Then offertaSconto = 0 Else offertaSconto = CSng(dr("OffertaSconto"))
                If dr("OffertaInizio") Is DBNull.Value Then OffertaInizio = "" Else OffertaInizio = CStr(dr("OffertaInizio"))
                If dr("OffertaFine") Is DBNull.Value Then OffertaFine = "" Else OffertaFine = CStr(dr("OffertaFine"))
                If dr("OffertaBloccata") Is DBNull.Value Then offertaBloccata = False Else offertaBloccata = CBool(dr("OffertaBloccata"))
                UltimoOrdine = ""
                UltimoSottoScorta = ""

                lblcodart.Text = recordLetti.ToString & " / " & numArticoli.ToString
                ' Numbers and booleans use ToString with the current culture. On an Italian locale
                ' a price of 12.5 is written as "12,5" and a flag as "True" or "False".
                riga = codiceArt & "|" & DesArt & "|" & CodEan & "|" & UM & "|" & aliva & "|" & catMerce & "|" & Prezzo1.ToString & "|" & offertaTipo & "|" & offertaPrezzo.ToString & "|" & offertaSconto.ToString & "|" & OffertaInizio & "|" & OffertaFine & "|" & offertaBloccata.ToString
                FileCSVTXT.WriteLine(riga)

                lblcodart.Refresh()
                pbarArticoli.Value = recordLetti
                pbarArticoli.ResetText()
            Next
            ' The trailer lets the receiver check completeness. After 250 rows it reads
            ' "[FINE!]|250|" followed by a dd/MM/yyyy HH:mm timestamp.
            riga = "[FINE!]" & "|" & recordLetti.ToString & "|" & Format(Now, "dd/MM/yyyy HH:mm")
            FileCSVTXT.WriteLine(riga)

        Catch ex As Exception
            MsgBox("Errore " & ex.Message & " in " & ex.StackTrace)
            ' A count of -1 marks failure. expARt reads it back through lblartnum, and the > 0
            ' test then blocks both uploads.
            recordLetti = -1
        Finally
            FileCSVTXT.Close()
        End Try
        lblcodart.Text = "Fatto ! Record: " + numArticoli.ToString
        lblcodart.Refresh()
        ' The bar is filled and the label still shows numArticoli even when an error set
        ' recordLetti to -1.
        pbarArticoli.Value = pbarArticoli.Maximum
        lblartnum.Text = recordLetti.ToString
        lblfilecsvart.Text = FILECSV

    End Sub
    Private Sub CmdArticoli_Click(sender As Object, e As EventArgs) Handles CmdArticoli.Click
        expARt()
    End Sub
    Private Sub expARt()
        ' Fixed export paths. Both exporters are called with True, so every matching row is
        ' written.
        Dim fileArTXT As String = "c:\dream2000\export\articoli.csv"
        Dim fileBarTXT As String = "c:\dream2000\export\barcodes.csv"
        EsportaArticoliCSV(fileArTXT, True)
        EsportaArtfornCSV(fileBarTXT, True)
        ' Uploads run only if both counts are positive. An empty table (count 0) or an error
        ' (count -1) in either export stops both uploads. Each upload reports to its own label and
        ' progress bar.
        If Val(lblartnum.Text) > 0 And Val(lblartfnum.Text) > 0 Then
            UploadFtpFile(lblfilecsvart.Text, lblftp, progressftp)
            UploadFtpFile(lblfilecsvartf.Text, lblftpartforn, pbarArtf)
        Else
            MsgBox("Valore non  valido di record esportati. Export non eseguito")
        End If
    End Sub

    Private Sub EsportaArtfornCSV(filecsv As String, tuttigliArticoli As Boolean)
        Dim DTS As DataTable
        Dim CodArtf, codFornitore, codiceForn As String
        Dim righeFinale As String
        Dim paramselect As String = ""
        Dim selectArtFornitore As String = ""
        Dim recordLetti As Long = 0

        ' The LIKE filter drops rows whose [Codice Forn] matches '0104%'.
        selectArtFornitore = " AND [Codice Forn] not like  '0104%'"
        DTS = LeggiTabellaAccess(lbldatabaseDream.Text, "Select codartf,[Codice per fornitore], [Codice Forn] from artforn where codartf > " & "'0'" & selectArtFornitore & "   order by codartf")
        Dim numArticoliFornitori As Long = DTS.Rows.Count
        Dim FileCSVTXT = My.Computer.FileSystem.OpenTextFileWriter(filecsv, False)
        PbarArtforn.Minimum = 0
        PbarArtforn.Maximum = numArticoliFornitori
        Try
            For Each dr As DataRow In DTS.Rows
                recordLetti = recordLetti + 1
                CodArtf = dr("codartf").ToString
                ' Positional indexes follow the SELECT order: index 1 is [Codice per fornitore]
                ' and index 2 is [Codice Forn].
                codFornitore = dr(1).ToString
                codiceForn = dr(2).ToString
                LBLARTFORN.Text = recordLetti.ToString & " / " & numArticoliFornitori.ToString
                LBLARTFORN.Refresh()
                PbarArtforn.Value = recordLetti
                ' Rows missing either code are skipped but were already counted. With 100 rows, 3
                ' of them lacking a supplier code, the file holds 97 lines but the trailer says
                ' 100.
                If CodArtf.Length > 0 And codFornitore.Length > 0 Then
                    ' Every data line ends with a trailing pipe, unlike the articles file.
                    righeFinale = CodArtf & "|" & codFornitore & "|" & codiceForn & "|"
                    FileCSVTXT.WriteLine(righeFinale)
                End If
            Next
            righeFinale = "[FINE!]" & "|" & recordLetti.ToString & "|" & Format(Now, "dd/MM/yyyy HH:mm")
            FileCSVTXT.WriteLine(righeFinale)
        Catch ex As Exception
            MsgBox("Errore " & ex.Message & " in " & ex.StackTrace)
            recordLetti = -1
        Finally
            FileCSVTXT.Close()
        End Try
        LBLARTFORN.Text = "Fatto ! Record: " + numArticoliFornitori.ToString
        LBLARTFORN.Refresh()
        ' expARt reads this label with Val, so the value -1 from the Catch block prevents the
        ' uploads.
        lblartfnum.Text = recordLetti.ToString
        lblartfnum.Refresh()
        PbarArtforn.Value = PbarArtforn.Maximum
        lblfilecsvartf.Text = filecsv
    End Sub

    ''' <summary>
    ''' End here ends the application when the form is closed.
    ''' </summary>
    Private Sub FrmMaga_Export_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        End
    End Sub

    Private Sub cmdDownload_Click(sender As Object, e As EventArgs) Handles cmdDownload.Click
        FtpDownload("articoli.csv", lbldownart)
        FtpDownload("barcodes.csv", lbldownartf)
        ' Only the articles download status is checked; the barcodes result does not affect what
        ' runs next.
        If lbldownart.Text.Substring(0, 2) = "OK" Then
            RiceviArticoli("c:\dream2000\DRWEB_articoli.csv", PbarRiceviART)
        End If
    End Sub

    ''' <summary>
    ''' The parameters are untyped, so both are received as Object.
    ''' </summary>
    Private Sub RiceviArticoli(filecsv, pbar)
    End Sub
End Class
