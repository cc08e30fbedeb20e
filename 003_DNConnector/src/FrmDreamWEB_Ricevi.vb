' Copies master data from a SQL Server database into a local password-protected Access database
' through Jet OLE DB, and writes a semicolon-separated CSV copy of each extracted table along the
' way. The Load handler checks the Access file, credentials and depot, then builds
' dichiarazioni.Fwstrconn, which every loader uses to read SQL Server. One button then runs the
' loaders in a fixed order: lookup tables, articles and supplier codes, then stock movements and,
' for a depot other than "01", the movement export. Each loader fetches a DataTable and overwrites
' its CSV. It opens one OleDbConnection for the whole loop, chooses insert or update for each
' code, and reports a failed row by message box before going on. The process is ended with End
' when load validation fails, when the form closes and when a run finishes.
Imports System.Data.OleDb
Imports System.IO

Public Class FrmDreamWEB_Ricevi
    ''' <summary>
    ''' The first ten characters of DataLimite, set by the click handler and passed on to
    ''' ExportaMOMA.
    ''' </summary>
    Dim dataL As String
    Private Sub CmdCatmerce_Click(sender As Object, e As EventArgs) Handles CmdCatmerce.Click
        ' Lookup tables load first, then articles and their supplier codes, then movements. Each
        ' RiceviCoddes call overwrites its own CSV and updates the matching Access table.
        Cursor.Current = Cursors.WaitCursor
        RiceviCoddes("Catmerce", "c:\dream2000\DRWEB_catmerce.csv", pbarCatmerce)
        RiceviCoddes("Raggstatistici", "c:\dream2000\DRWEB_raggstat.csv", pbarRAGSTA)
        RiceviCoddes("Marche", "c:\dream2000\DRWEB_marche.csv", pBARMARCHE)
        RiceviCoddes("Umisura", "c:\dream2000\DRWEB_unmis.csv", pBARunmis)
        ' Depots reuse the unit-of-measure progress bar, so pBARunmis is refilled by this second
        ' call.
        RiceviCoddes("Depositi", "c:\dream2000\DRWEB_depos.csv", pBARunmis)
        ' Only the VAT-code CSV goes to the imports subfolder. The other CSVs are written directly
        ' under c:\dream2000.
        RiceviCoddes("Codiva", "c:\dream2000\imports\DRWEB_codiva.csv", pBARCODIVA)

        RiceviArticoli("c:\dream2000\DRWEB_articoli.csv", PbarARticoli)
        ' RiceviArtforn below always inserts and never checks for an existing row, so local
        ' Artforn rows are cleared first, all but the customers' ([Codice Forn] 0104...).
        SelnoTo.ACCESSEseguiQuery(lbldatabaseDream.Text, "Delete * from Artforn where [Codice Forn] not like '0104%'")
        RiceviArtforn("c:\dream2000\DRWEB_artforn.csv", PbarArtforn)
        lbldep.Text = drdeposito
        ' Substring throws if DataLimite is shorter than ten characters, so movements are then
        ' neither received nor exported.
        dataL = DataLimite.Substring(0, 10)

        ' Movement receipt needs a two-character source depot. Otherwise it is skipped with a
        ' message, and the export check below still runs.
        If drdeposito.Length = 2 Then
            RiceviMovMag(lbldatabaseDream.Text, drdeposito, "01", "CAMAG", lblDataSys.Text, "c:\dream2000\DRWEB_movmag.csv", PBarMovmag)
        Else
            MsgBox("Deposito sorgente non definito o non valido!")
        End If
        ' The export runs only for a secondary depot. Depot "01" only receives.
        If lbldep.Text <> "01" Then ExportaMOMA(False, dataL)
        ' End then stops the whole process, so each run of the form handles one import.
        Cursor.Current = Cursors.Default
        End
    End Sub

    ''' <summary>
    ''' Refreshes the SQL Server Movmag rows created by the current depot and hands them to
    ''' DreamWEB_ImportaMovmag. The datal argument goes only to that import, not to the delete
    ''' filter.
    ''' </summary>
    Private Sub ExportaMOMA(TuttiiMovimenti As Boolean, datal As String)
        Dim compdata As String = ""
        ' With TuttiiMovimenti False, the delete is limited to rows with Datreg on or after
        ' DataUs. With True, every row of the depot is deleted.
        If Not TuttiiMovimenti Then compdata = " And  Datreg>='" & DataUs & "'"
        ' Without a two-character creation depot nothing is deleted and only a message is shown.
        If Len(lbldep.Text) = 2 Then
            Dim isDepositoSecondario As Boolean = False
            ' The only caller already requires a depot other than "01", so this flag is True on
            ' that path.
            If lbldep.Text <> "01" Then isDepositoSecondario = True
            ' The depot code and DataUs are concatenated straight into the SQL text.
            If Not FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Movmag where depcreazione='" & lbldep.Text & "'" & compdata) Then
                DreamWEB_ImportaMovmag(dichiarazioni.Fwstrconn, False, lbldatabaseDream.Text, datal, lbldep.Text, isDepositoSecondario)
                End
            End If
        Else
            MsgBox("Il codice deoposito di creazione movimento non è indicato")
        End If
    End Sub
    ''' <summary>
    ''' Closing the form by any means terminates the application.
    ''' </summary>
    Private Sub FrmDreamWEB_Ricevi_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    ''' <summary>
    ''' Any failed check below ends the process before the button can be used, so the click handler
    ''' can rely on a reachable Access file, credentials and a two-character depot.
    ''' </summary>
    Private Sub FrmDreamWEB_Ricevi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This path is the Access database that every loader opens with Jet OLE DB.
        lbldatabaseDream.Text = GetPathFileDream("")
        lbldataUS.Text = DataUs
        lblDataSys.Text = DataSys
        ' An empty path and a path to a missing file both end the process, each with its own
        ' message.
        If lbldatabaseDream.Text.Length > 0 Then
            If Not File.Exists(lbldatabaseDream.Text) Then
                MsgBox("Il file " & lbldatabaseDream.Text & " non esiste o non è raggiungibile!", MsgBoxStyle.Critical, "Attenzione!")
                End
            End If
        Else
            MsgBox("Il file azienda non è indicato!", MsgBoxStyle.Critical, "Attenzione!")
            End
        End If
        ' Fills druser, drpwd and drdeposito for this Access file, and they are validated below.
        LeggiCredenzialiDRWEB(lbldatabaseDream.Text)
        ' The path check ignores case. For a matching path the credentials read by
        ' LeggiCredenzialiDRWEB are replaced by those of the settings.
        If InStr(lbldatabaseDream.Text.ToUpper, "ZENREREL") <> 0 Then
            druser = ZenreRelUser
            drpwd = ZenreRelPassword
        End If
        ' All three conditions are evaluated, because this is Or and not OrElse.
        If druser.Length = 0 Or drpwd.Length = 0 Or drdeposito.Length <> 2 Then
            MsgBox("Nome utente ,  password o deposito indentificativo non indicati per l'accesso a DRWEB di " & lbldatabaseDream.Text, MsgBoxStyle.Information, "Attenzione!")
            End
        End If
        If drdeposito.Length <> 2 Then
            MsgBox("Deposito non indicati per l'accesso a DRWEB di " & lbldatabaseDream.Text, MsgBoxStyle.Information, "Attenzione!")
            End
        End If
        ' lbldep holds the depot that ExportaMOMA later reads.
        lbldep.Text = drdeposito

        ' SQL authentication with the DRWEB user and password against the fixed ZenreRel catalog.
        ' Every EstraiDatiTabella and FWEseguiQuerySql call in this form goes through this string.
        dichiarazioni.Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=ZenreRel; User Id=" & druser & "; Password=" & drpwd & ";"
        Module1.VerificaConnessioneServer(dichiarazioni.Fwstrconn)
    End Sub

    ''' <summary>
    ''' Copies a code/description table from SQL Server into the Access table of the same role and
    ''' writes "codice;descrizione" lines to filecsv. Access_EsisteCodice decides the action for
    ''' each row: "U" when the code exists in Access, otherwise "I". A table name matched by no Case
    ''' still gets its CSV, but nothing is written to Access.
    ''' </summary>
    Private Sub RiceviCoddes(tabella As String, filecsv As String, pbar As ProgressBar)
        Dim tabSQL As DataTable
        Dim codice, descrizione As String
        ' These CAUMOV fields are never assigned, so a CAUMOV row is written to Access with all of
        ' them as empty strings.
        Dim azzerada As String = ""
        Dim aziende = ""
        Dim anno As String = ""
        Dim codcausale As String = ""
        Dim des As String = ""
        Dim dtRg As String = ""
        Dim gg_reg As String = ""
        Dim vend As String = ""
        Dim acq As String = ""
        Dim acq_var As String = ""
        Dim org As String = ""
        Dim Stat1 As String = ""
        Dim Stat2 As String = ""
        Dim stat3 As String = ""
        Dim stat4 = ""
        Dim stat5 As String = ""
        Dim indirizzo1 As String = ""
        Dim indirizzo2 As String = ""
        Dim indirizzo3 As String = ""
        ' NULL and empty descriptions fail the > '0' comparison, so such rows are neither exported
        ' nor written.
        Dim wSQL As String = "Select codice,descrizione  from " + tabella + " where descrizione > '0'  order by descrizione"
        ' Depots also need their three address columns, and movement reasons need every column.
        If tabella.ToUpper = "DEPOSITI" Then wSQL = "Select codice,descrizione, indirizzo1, indirizzo2,indirizzo3  from " + tabella + " where descrizione > '0'  order by descrizione"
        If tabella.ToUpper = "CAUMOV" Then wSQL = "Select *  from " + tabella + " where descrizione > '0'  order by descrizione"
        Dim Index As Long = 0
        Dim Totale As Long = 0
        Dim WAzione As String = ""
        Dim fileWriter As StreamWriter = Nothing
        Try
            ' Append is False, so any earlier CSV is replaced. A failure here, in the extract or
            ' in opening Access lands in the outer Catch.
            fileWriter = My.Computer.FileSystem.OpenTextFileWriter(filecsv, False)
            tabSQL = Module1.EstraiDatiTabella(dichiarazioni.Fwstrconn, wSQL)
            Totale = tabSQL.Rows.Count
            pbar.Minimum = 0
            pbar.Maximum = Totale
            Dim stringaConnessioneAccess As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + lbldatabaseDream.Text + "; Jet OLEDB:Database Password=" + AccessPassword + ";"
            Dim connAcc As OleDbConnection = New OleDbConnection(stringaConnessioneAccess)
            ' One connection serves every existence check and write in the loop and is disposed in
            ' the Finally below.
            connAcc.Open()
            Try
                For Each row As DataRow In tabSQL.Rows
                    Index = Index + 1
                    codice = row.Item("codice").ToString
                    descrizione = row.Item("descrizione").ToString
                    ' The CSV line is written before the Access write, so a row whose Access write
                    ' fails still appears in the file.
                    fileWriter.WriteLine(codice + ";" + descrizione)
                    WAzione = "I"
                    Select Case UCase(tabella)
                        Case "CATMERCE"
                            If Access_EsisteCodice(connAcc, "Select codice from [CATEGORIE MERCEOLOGICHE] where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviCoddes(connAcc, WAzione, "[CATEGORIE MERCEOLOGICHE]", codice, descrizione) Then
                                MsgBox("errore scrivendo " + codice)
                            End If

                        Case "RAGGSTATISTICI"
                            If Access_EsisteCodice(connAcc, "Select codice from [RAGGSTATISTICI] where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviCoddes(connAcc, WAzione, "[RAGGSTATISTICI]", codice, descrizione) Then
                                MsgBox("errore scrivendo " + codice)
                            End If

                        Case "UMISURA"
                            If Access_EsisteCodice(connAcc, "Select codice from [UMISURA] where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviCoddes(connAcc, WAzione, "[UMISURA]", codice, descrizione) Then
                                MsgBox("errore scrivendo " + codice)
                            End If

                        Case "CODIVA"
                            If Access_EsisteCodice(connAcc, "Select codice from [CODIVA] where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviCoddes(connAcc, WAzione, "[CODIVA]", codice, descrizione) Then
                                MsgBox("errore scrivendo " + codice)
                            End If

                        Case "MARCHE"
                            ' Brands have no table of their own. They live in MULTICODICI under
                            ' group 'MAR', and both the existence check and the write are limited
                            ' to that group.
                            If Access_EsisteCodice(connAcc, "Select codice from [MULTICODICI] where gruppo='MAR' and codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviMulticodici(connAcc, WAzione, "[MULTICODICI]", codice, descrizione, "MAR") Then
                                MsgBox("errore scrivendo " + codice)
                            End If

                        Case "DEPOSITI"
                            If Access_EsisteCodice(connAcc, "Select codice from DEPOSITI where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            ' NULL addresses become empty strings before the depot is written.
                            If Not IsDBNull(row.Item("Indirizzo1")) Then
                                indirizzo1 = row.Item("Indirizzo1").ToString
                            Else
                                indirizzo1 = ""
                            End If
                            If Not IsDBNull(row.Item("Indirizzo2")) Then
                                indirizzo2 = row.Item("Indirizzo2").ToString
                            Else
                                indirizzo2 = ""
                            End If
                            If Not IsDBNull(row.Item("Indirizzo3")) Then
                                indirizzo3 = row.Item("Indirizzo3").ToString
                            Else
                                indirizzo3 = ""
                            End If

                            If Not AccessScriviDepositi(connAcc, WAzione, "[DEPOSITI]", codice, descrizione, indirizzo1, indirizzo2, indirizzo3) Then
                                MsgBox("errore scrivendo " + codice)
                            End If
                        Case "CAUMOV"
                            If Access_EsisteCodice(connAcc, "Select codice from CAUMOV where codice=@codice", codice) Then
                                WAzione = "U"
                            End If
                            If Not AccessScriviCaumov(connAcc, WAzione, "[CAUMOV]", codice, descrizione, azzerada, aziende, anno,
                                            codcausale, des, dtRg, gg_reg, vend, acq, acq_var, org, Stat1, Stat2, stat3,
                                            stat4, stat5) Then
                                MsgBox("errore scrivendo " + codice)
                            End If
                    End Select
                    ' Index counts processed rows, so the bar reaches Totale when every row has
                    ' passed.
                    pbar.Value = Index
                    pbar.ResetText()
                Next
            Catch ex As Exception
                MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            Finally
                connAcc.Dispose()
                pbar.Value = pbar.Maximum
                pbar.ResetText()
                fileWriter.Close()
            End Try
        Catch ex As Exception
            MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            If fileWriter IsNot Nothing Then fileWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies articles from SQL Server into the Access articoli table, inserting or updating by
    ''' codart. It writes the CSV columns in the order codart, desart, codean, unmis, aliva,
    ''' catmerce, ragsta, RifADR, prezzo1. That is not the order of the Access call, and note and
    ''' marca go only to Access.
    ''' </summary>
    Private Sub RiceviArticoli(filecsv, pbar)
        Dim riga As String
        Dim tabSQL As DataTable
        Dim Index As Long = 0
        Dim codart As String, desart As String, codean As String, unmis As String, aliva As String, ragsta As String, catmerce As String
        ' Prices are Single, so values from the source are held at single precision before they
        ' reach Access.
        Dim prezzo1 As Single, prezzo2 As Single = 0, prezzo3 As Single = 0, prezzo4 As Single = 0, prezzo5 As Single = 0, prezzo6 As Single = 0, prezzo7 As Single = 0, prezzo8 As Single = 0, prezzo9 As Single = 0
        Dim note, marca As String
        Dim FlgTipoProm As Single
        Dim AnnotaProdotto As String
        Dim DatiProdotto As String
        Dim RifADR As String
        Dim Id_Codart As Long
        Dim DataInsVar As String
        Dim flgAttivoWeb As Boolean
        Dim Disattivato As Boolean = False
        ' Only articles with a description above '0' are taken, in codart order, so progress
        ' follows the article code.
        Dim wSQL As String = "Select  codart,desart, codean, unmis, aliva, catmerce, ragsta, note, marca, prezzo1,  prezzo2,  prezzo3,  prezzo4,  prezzo5,  prezzo6,  prezzo7,  prezzo8,  prezzo9 ,  RifADR, Id_CODART, Flg_AttivoWEB , Flg_Disattivato, DATAINSVAR, ultimocosto, dataultcar, fornitore from ARTICOLI where desart > '0'  order by codart"
        Dim totEstratto As Long = 0
        Dim WAzione As String = ""
        Dim fileWriter As StreamWriter = Nothing
        Try
            fileWriter = My.Computer.FileSystem.OpenTextFileWriter(filecsv, False)

            tabSQL = Module1.EstraiDatiTabella(dichiarazioni.Fwstrconn, wSQL)
            totEstratto = tabSQL.Rows.Count
            pbar.Minimum = 0
            pbar.Maximum = totEstratto

            Dim stringaConnessioneAccess As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + lbldatabaseDream.Text + "; Jet OLEDB:Database Password=" + AccessPassword + ";"
            Dim connAcc As OleDbConnection = New OleDbConnection(stringaConnessioneAccess)
            connAcc.Open()
            Try
                For Each row As DataRow In tabSQL.Rows
                    Index = Index + 1
                    codart = row.Item("codart").ToString
                    desart = row.Item("desart").ToString
                    codean = row.Item("codean").ToString
                    unmis = row.Item("unmis").ToString
                    aliva = row.Item("aliva").ToString

                    ragsta = row.Item("ragsta").ToString
                    catmerce = row.Item("catmerce").ToString
                    RifADR = row.Item("RIFADR").ToString
                    ' A NULL price is written as 0, a NULL note or MARCA as empty text.
                    prezzo1 = If(IsDBNull(row.Item("prezzo1")), 0, row.Item("prezzo1"))
                    prezzo2 = If(IsDBNull(row.Item("prezzo2")), 0, row.Item("prezzo2"))
                    prezzo3 = If(IsDBNull(row.Item("prezzo3")), 0, row.Item("prezzo3"))
                    prezzo4 = If(IsDBNull(row.Item("prezzo4")), 0, row.Item("prezzo4"))
                    prezzo5 = If(IsDBNull(row.Item("prezzo5")), 0, row.Item("prezzo5"))
                    prezzo6 = If(IsDBNull(row.Item("prezzo6")), 0, row.Item("prezzo6"))
                    prezzo7 = If(IsDBNull(row.Item("prezzo7")), 0, row.Item("prezzo7"))
                    prezzo8 = If(IsDBNull(row.Item("prezzo8")), 0, row.Item("prezzo8"))
                    prezzo9 = If(IsDBNull(row.Item("prezzo9")), 0, row.Item("prezzo9"))
                    note = row.Item("note").ToString
                    marca = row.Item("MARCA").ToString

                    FlgTipoProm = 0
                    AnnotaProdotto = ""
                    ' A non-NULL DATAINSVAR is converted to text by the implicit String
                    ' conversion, and a NULL one becomes empty text.
                    If Not IsDBNull(row.Item("DATAINSVAR")) Then
                        DataInsVar = row.Item("DATAINSVAR")
                    Else
                        DataInsVar = ""
                    End If
                    DatiProdotto = ""
                    Id_Codart = row.Item("Id_Codart")
                    ' A NULL web-active or disabled flag is treated as False.
                    If Not IsDBNull(row.Item("Flg_AttivoWEB")) Then
                        flgAttivoWeb = row.Item("Flg_AttivoWEB")
                    Else
                        flgAttivoWeb = False
                    End If

                    If Not IsDBNull(row.Item("Flg_Disattivato")) Then
                        Disattivato = row.Item("Flg_Disattivato")
                    Else
                        Disattivato = False
                    End If
                    ' An empty note is sent to Access as a single space.
                    If note.Length = 0 Then note = " "
                    ' prezzo1.ToString follows the current culture, so under Italian settings 12.5
                    ' is written as "12,5" in the CSV.
                    riga = codart & ";" & desart & ";" & codean & ";" & unmis & ";" & aliva & ";" & catmerce & ";" & ragsta & ";" & RifADR & ";" & prezzo1.ToString
                    fileWriter.WriteLine(riga)
                    WAzione = "I"
                    If Access_EsisteCodice(connAcc, "Select codart from articoli where codart=@codice", codart) Then
                        WAzione = "U"
                    End If
                    ' A failed article write is reported, as the tables' writes are, and the
                    ' next article follows.
                    If Not Access_ScriviArticolo(connAcc, WAzione, codart, desart, unmis, aliva, catmerce, codean, ragsta, note, marca, prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9, If(IsDBNull(row.Item("ultimocosto")), 0, row.Item("ultimocosto")), row.Item("dataultcar").ToString, DataInsVar, row.Item("fornitore").ToString, flgAttivoWeb, Disattivato) Then
                        MsgBox("errore scrivendo " + codart)
                    End If

                    pbar.Value = Index
                    pbar.ResetText()
                Next
            Catch ex As Exception
                MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            Finally
                connAcc.Dispose()
                ' Unlike RiceviCoddes, the bar is not filled here, so after an exception it stays
                ' where the loop stopped.
                pbar.Maximum = totEstratto
                fileWriter.Close()
            End Try
        Catch ex As Exception
            MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            If fileWriter IsNot Nothing Then fileWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies every ARTFORN row from SQL Server into Access as a new row and writes
    ''' "codart;barcode;codconto;" lines, each ending with a semicolon. Rows are always inserted, so
    ''' the caller's earlier delete of the local rows keeps them from piling up across runs.
    ''' </summary>
    Private Sub RiceviArtforn(filecsv, pbar)
        Dim riga As String = ""
        Dim tabSQL As DataTable
        Dim Index As Long = 0
        Dim barcode As String, codart As String, codconto As String
        ' Unlike the other loaders there is no description filter, so every row of ARTFORN is
        ' taken.
        Dim wSQL As String = "Select  * from ARTFORN  order by codart"
        Dim totEstratto As Long = 0
        Dim WAzione As String = ""
        Dim fileWriter As StreamWriter = Nothing
        Try
            fileWriter = My.Computer.FileSystem.OpenTextFileWriter(filecsv, False)
            tabSQL = Module1.EstraiDatiTabella(dichiarazioni.Fwstrconn, wSQL)
            totEstratto = tabSQL.Rows.Count
            pbar.Minimum = 0
            pbar.Maximum = totEstratto

            Dim stringaConnessioneAccess As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + lbldatabaseDream.Text + "; Jet OLEDB:Database Password=" + AccessPassword + ";"
            Dim connAcc As OleDbConnection = New OleDbConnection(stringaConnessioneAccess)
            connAcc.Open()
            Try
                For Each row As DataRow In tabSQL.Rows
                    Index = Index + 1
                    codart = row.Item("codart").ToString
                    barcode = row.Item("barcode").ToString
                    codconto = row.Item("codconto").ToString
                    riga = codart & ";" & barcode & ";" & codconto & ";"
                    fileWriter.WriteLine(riga)
                    WAzione = "I"
                    ' The action is always "I". A row that fails is reported, and the next one
                    ' follows.
                    If Not Access_ScriviArtforn(connAcc, WAzione, codart, barcode, codconto) Then
                        MsgBox("errore scrivendo " + codart)
                    End If
                    pbar.Value = Index
                    pbar.ResetText()
                Next
            Catch ex As Exception
                MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            Finally
                connAcc.Dispose()
                pbar.Maximum = totEstratto
                fileWriter.Close()
            End Try
        Catch ex As Exception
            MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
            If fileWriter IsNot Nothing Then fileWriter.Close()
        End Try
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs) Handles GroupBox1.Enter


    End Sub
End Class
