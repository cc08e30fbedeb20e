' Copies data from the source database file, whose path GetPathFileDream returns, into a SQL
' Server database picked from that path: customers, articles with image links, code/description
' lookup tables, supplier codes, agents and open items (partite). On load the form sets the
' connection string, selnoto_paraaz and mastrocli in shared modules from substrings of the path.
' It then runs every step unattended (parametro AUTO), only the open items (PARTITE), or waits for
' buttons that each empty one target table and refill it. Each import reads rows with
' LeggiTabellaAccess and writes them one at a time through an FWScrivi* call, showing progress in
' labels. Errors gather in the shared dichiarazioni.Verificatierrori flag, and log lines go to the
' file named in Nomefilelog.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions
Imports DNConnector.dichiarazioni

''' <summary>
''' Holds no fields of its own. The state it uses lives in dichiarazioni, common and Module1 or in
''' its labels, whose Text values are read back as inputs (lbldatabasedream for the path,
''' lblparametro for the mode).
''' </summary>
Public Class frmSelnoto

    ''' <summary>
    ''' Closing the window ends the whole process with End, so no import goes on after the user
    ''' closes it.
    ''' </summary>
    Private Sub frmSelnoto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        End
    End Sub

    ''' <summary>
    ''' Every import depends on values set here, so the order matters: lbldatabasedream must be
    ''' filled before the name checks, and Fwstrconn and mastrocli must be set before any delete or
    ''' write.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every import reads the source path back from this label, so the label is the only place
        ' the path is kept.
        lbldatabasedream.Text = GetPathFileDream("")
        lblparametro.Text = dichiarazioni.parametro

        ' The timestamp is 14 digits: day, month, four-digit year, hour, minute and second. Runs
        ' in different seconds therefore write separate logs. aVVIAPARTITE later replaces this
        ' name with its own.
        Nomefilelog = "c:\dream2000\DrConn_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".log"


        lblerrori.Text = ""


        Dim r As Integer
        ' The checks are separate Ifs, not ElseIf. If the path contains more than one of the
        ' names, the last match sets the catalog, selnoto_paraaz and mastrocli. Every match uses
        ' the same SqlServer host and sets mastrocli to 0104.
        r = InStr(lbldatabasedream.Text.ToUpper, "GARLERIX.AZ")
        If r > 0 Then
            MsgBox("GARLERIX")
            dichiarazioni.Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=GARLERIX_SelnoTo; User Id=sa; Password=<password>;"
            dichiarazioni.selnoto_paraaz = "GARLERIX"
            common.mastrocli = "0104"
        End If
        r = InStr(lbldatabasedream.Text.ToUpper, "CYBENIA")
        If r > 0 Then

            dichiarazioni.selnoto_paraaz = "CYBENIA"
            dichiarazioni.Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=CYBENIA_SelnoTo; User Id=sa; Password=<password>;"
            mastrocli = "0104"
            ' The supplier codes button is enabled only for CYBENIA. This matches the AUTO run,
            ' which sends artforn only for that database.
            cmdArtforn.Enabled = True
        End If
        r = InStr(lbldatabasedream.Text.ToUpper, "AMARETTI")
        If r > 0 Then
            dichiarazioni.selnoto_paraaz = "AMARETTI"
            dichiarazioni.Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=AMARETTI_SelnoTo; User Id=sa; Password=<password>;"

            common.mastrocli = "0104"

        End If
        r = InStr(lbldatabasedream.Text.ToUpper, "QUADAVEX.AZ")
        If r > 0 Then
            dichiarazioni.selnoto_paraaz = "QUADAVEX"
            dichiarazioni.Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=QUADAVEX_SelnoTo; User Id=sa; Password=<password>;"
            common.mastrocli = "0104"
        End If
        ' If selnoto_paraaz is still empty here, no target is known, and End stops the process
        ' before anything is deleted.
        If dichiarazioni.selnoto_paraaz.Length = 0 Then
            MsgBox(lbldatabasedream.Text & "Non è un azienda configurata per scrivere in selnoto !")
            End
        End If


        ' Checks the server behind Fwstrconn before the first delete or write.
        Module1.VerificaConnessioneServer(dichiarazioni.Fwstrconn)
        lblparametro.Refresh()
        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " - Inizio esecuzione - parametro= " & lblparametro.Text)
        ' AUTO sends everything in this order: customers, articles and photos, lookup tables,
        ' supplier codes for CYBENIA, then open items. Each table is emptied just before it is
        ' refilled, so a failure midway leaves it partly filled.
        If lblparametro.Text = "AUTO" Then

            Console.WriteLine("Invio dati a SelnoTo - Clienti")
            ' Show and Refresh make the form visible and repainted while Load is still running the
            ' whole AUTO sequence.
            Me.Refresh()
            Me.Show()
            Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Pulizia tabella clienti")
            ' Only customers under the account group in mastrocli are removed. This matches the
            ' filter ImportaClienti uses when it reads them back, so other groups in piacon
            ' survive.
            FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from piacon where mastro='" & common.mastrocli & "'")
            Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Inizio scrittura clienti")

            ImportaClienti(Fwstrconn)

            Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " fine scrittura clienti")
            Me.Refresh()
            Console.WriteLine("Invio dati a SelnoTo - Articoli")


            ImportArteImmagini()

            ' Each lookup table is emptied right before ImportaTabellaCodDes refills it. Bracketed
            ' source names with spaces map to plain target names.
            FWEseguiQuerySql(Fwstrconn, "Delete from tipiclifo")
            ImportaTabellaCodDes("tipiclifo", "", lbltipclienti)

            FWEseguiQuerySql(Fwstrconn, "Delete from Catmerce")
            ImportaTabellaCodDes("[Categorie Merceologiche]", "Catmerce", lblcatmerce)

            FWEseguiQuerySql(Fwstrconn, "Delete from Pagamenti")
            ImportaTabellaCodDes("[Pagamenti]", "Pagamenti", lblpagamenti)


            FWEseguiQuerySql(Fwstrconn, "Delete from Aspbeni")
            ImportaTabellaCodDes("Aspbeni", "", lblAspBeni)

            If InStr(lbldatabasedream.Text.ToUpper, "CYBENIA") <> 0 Then
                FWEseguiQuerySql(Fwstrconn, "Delete from artforn")
                ImportaArtforn(Fwstrconn)
            End If


            aVVIAPARTITE()
            Me.Refresh()

            ' Verificatierrori is set by failed article, open-item and marker writes. When it is
            ' set, the form stays open with the message. Otherwise End closes the process, so an
            ' unattended run finishes by itself.
            If dichiarazioni.Verificatierrori = True Then
                lblerrori.Text = "Trovati errori. consulta file log in c:\dream2000"

            Else
                End
            End If

        ElseIf dichiarazioni.parametro = "PARTITE" Then
            ' Refreshes only the open items; customers, articles and tables stay as they are.
            aVVIAPARTITE()
            Me.Refresh()

            If dichiarazioni.Verificatierrori = True Then
                lblerrori.Text = "Trovati errori. consulta file log in c:\dream2000"
            Else
                End
            End If

        End If


    End Sub

    ''' <summary>
    ''' Manual version of the AUTO customer step: empty the mastrocli customers, then reload them.
    ''' </summary>
    Private Sub cmdClienti_Click(sender As Object, e As EventArgs) Handles cmdClienti.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from piacon where mastro='" & common.mastrocli & "'")
        Call ImportaClienti(dichiarazioni.Fwstrconn)

    End Sub

    ''' <summary>
    ''' Reads the customers of mastrocli from the source in Ragsoc order and writes each active one
    ''' with FWScriviCliente. That call receives the connection string, not the connection opened
    ''' below.
    ''' </summary>
    Private Sub ImportaClienti(StringaConnessione)
        Dim cmd As SqlCommand
        Dim DataReader As SqlDataReader

        'Prepaziome Picolo Query imp. Clienti

        'DATI AZIENDALI CLIENTE FORNITORE
        Dim mastro As String
        Dim codice As String
        Dim ragsoc As String
        Dim denominazione As String
        Dim indirizzo As String
        Dim cap As String
        Dim citta As String
        Dim provincia As String
        Dim PartitaIva As String
        Dim codfisc As String
        Dim area As String
        Dim banca As String
        'DATI COMMERCIALI
        Dim Pagamento As String
        Dim Iva As String
        Dim Listino As Integer
        Dim Sconto As Integer
        Dim Sconto1 As Integer
        Dim Sconto2 As Integer
        'DATI CONTATTI VARI

        Dim Telefono1 As String
        Dim Telefono2 As String
        Dim Fax As String
        Dim Email As String

        Dim fido As Long

        Dim TipoSogg As String
        Dim Codage As String
        Dim Rifconto As String
        Dim userName As String
        Dim Password As String

        Dim email1 As String
        Dim appliId As String = ""
        ' Every customer is written with codiceInPantawin '0'. AggiornaCodicePantawin later sets
        ' CODICEINPANTAWIN to '1' where rifconto matches an open item's codconto.
        Dim codiceInPantawin As String = "0"

        userName = ""
        Password = ""

        Dim disattivato As Boolean


        Dim dtCliFor As DataTable
        ' ragsoc > '0' is a text comparison: only names sorting after '0' are kept, so empty and
        ' null names are skipped.
        Dim sqlcliente = "Select * from piacon where ragsoc > '0' and  mastro='" & common.mastrocli & "' order by Ragsoc"
        ' CYBENIA and GARLERIX both send Cybenia_ApplicationID. Every other company sends an
        ' empty ApplicationID.
        If InStr(lbldatabasedream.Text.ToUpper, "CYBENIA") <> 0 Then

            appliId = dichiarazioni.Cybenia_ApplicationID

        ElseIf InStr(lbldatabasedream.Text.ToUpper, "GARLERIX") <> 0 Then

            appliId = dichiarazioni.Cybenia_ApplicationID

        End If


        dtCliFor = LeggiTabellaAccess(lbldatabasedream.Text, sqlcliente)
        lblragsoc.Text = "Inizio import clienti..."
        Using conn As New SqlConnection
            conn.ConnectionString = StringaConnessione
            conn.Open()


            For Each dr As DataRow In dtCliFor.Rows
                mastro = dr.Item("mastro").ToString
                codice = dr.Item("codice").ToString
                ragsoc = dr("ragsoc").ToString
                denominazione = dr("denominazione").ToString
                indirizzo = dr("indirizzo").ToString
                cap = dr("cap").ToString
                citta = dr("citta").ToString
                provincia = dr("provincia").ToString
                PartitaIva = dr("PartitaIva").ToString
                codfisc = dr("codfisc").ToString
                area = dr("area").ToString
                banca = dr("banca").ToString
                Pagamento = dr("Pagamento").ToString
                Iva = dr("Iva").ToString
                ' A null listino defaults to price list 1, and null discounts and fido default to
                ' 0. The Integer and Long variables take the other values through implicit
                ' conversion, including from the ToString text.
                If IsDBNull(dr("listino")) = False Then
                    Listino = dr("Listino")
                Else
                    Listino = 1
                End If
                If IsDBNull(dr("sconto1")) = False Then
                    Sconto1 = dr("Sconto1").ToString
                Else
                    Sconto1 = 0
                End If
                If IsDBNull(dr("sconto2")) = False Then
                    Sconto2 = dr("Sconto2").ToString
                Else
                    Sconto2 = 0
                End If
                Telefono1 = dr("telefono1").ToString
                Telefono2 = dr("telefono2").ToString
                Fax = dr("fax").ToString
                Email = dr("Email").ToString
                TipoSogg = dr("TipoSogg").ToString
                Codage = dr("Codage").ToString
                If (IsDBNull(dr("fido"))) = False Then
                    fido = dr("fido").ToString
                Else
                    fido = 0
                End If
                Rifconto = dr("Rifconto").ToString
                disattivato = dr("Disattivato")
                lblragsoc.Text = ragsoc

                userName = dr("UserName").ToString
                Password = dr("password").ToString
                lblragsoc.Text = ragsoc
                ' In AUTO mode the form is shown and repainted for each row, because the Load
                ' handler has not returned yet.
                If lblparametro.Text = "AUTO" Then
                    Me.Show()
                    Me.Refresh()
                End If

                ' Deactivated customers are skipped, so after the delete that comes before this
                ' import they are gone from the target. A False result from FWScriviCliente
                ' changes nothing here, unlike the article import, which sets Verificatierrori.
                If disattivato = False Then
                    If FWScriviCliente(StringaConnessione, mastro, codice, ragsoc, denominazione, indirizzo, cap, citta, provincia,
                                   PartitaIva, codfisc, area, banca, Pagamento, Iva, Listino, Sconto1, Sconto2, fido, Telefono1,
                                       Telefono2, Fax, Email, TipoSogg, Codage, Rifconto, disattivato, userName, Password, codiceInPantawin, appliId) Then
                    Else
                    End If
                ElseIf disattivato = True Then
                End If


            Next
        End Using
    End Sub


    ''' <summary>
    ''' Manual reload of the tipiclifo lookup. The source and target tables have the same name.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from tipiclifo")
        Call ImportaTabellaCodDes("tipiclifo", "", lbltipclienti)


    End Sub

    ''' <summary>
    ''' Images are deleted before articles, and articles are written before their image rows. Both
    ''' imports run only when each delete call returns False; any other result ends the step without
    ''' writing articles.
    ''' </summary>
    Private Sub ImportArteImmagini()

        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Pulizia tabella articoli")
        If FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Articoli_immagini") = False Then
            If FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Articoli") = False Then
                ImportaArticoli(Fwstrconn)

                ImportaArticoli_Immagini(Fwstrconn, dichiarazioni.selnoto_paraaz)

            Else
            End If
        Else
        End If

    End Sub
    Private Sub CmdArticoli_Click(sender As Object, e As EventArgs) Handles CmdArticoli.Click

        ImportArteImmagini()

    End Sub

    ''' <summary>
    ''' Reads active articles from the source, ordered by code, and writes each with operation "I".
    ''' A False from FWScriviArticolo sets Verificatierrori, which keeps the AUTO form open at the
    ''' end.
    ''' </summary>
    Private Sub ImportaArticoli(StringaConnessione As String)

        'Prepaziome Picolo Query imp. Articoli

        Dim codart As String
        Dim desart As String
        Dim unmis As String
        Dim aliva As String
        Dim catmerce As String
        Dim codean As String
        Dim ragsta As String
        Dim note1 As String
        Dim marca As String
        Dim aspetto As String
        Dim Id_codart As Long

        Dim prezzo1 As Single
        Dim prezzo2 As Single
        Dim prezzo3 As Single
        Dim prezzo4 As Single
        Dim prezzo5 As Single
        Dim prezzo6 As Single
        Dim prezzo7 As Single
        Dim prezzo8 As Single
        Dim prezzo9 As Single

        Dim ultimocosto As Single
        Dim cartella_img As String
        Dim note_vari As String
        Dim Flg_Disattivato As Boolean
        Dim pezzi_conf As Integer
        Dim pezzi_ban As Integer
        Dim data_vari As String
        Flg_Disattivato = True
        Dim sqlarticoli As String

        ' codart > '0' skips empty and null codes; Flg_Disattivato=False keeps only active
        ' articles.
        sqlarticoli = "Select  codart,desart,unmis,aliva,catmerce,codean,ragsta,note,marca,id_codart," &
                     "prezzo1,prezzo2,prezzo3,prezzo4,prezzo5,prezzo6,prezzo7,prezzo8,prezzo9," &
                     "ultimocosto,pezcon,pezban,DataInsVar" &
                     " from articoli where codart > '0' And Flg_Disattivato=False  order by codart"
        Dim dtart As DataTable
        dtart = LeggiTabellaAccess(lbldatabasedream.Text, sqlarticoli)
        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Lettura tabella articoli Rec. = " & dtart.Rows.Count)

        For Each dr As DataRow In dtart.Rows
            codart = dr("codart").ToString
            desart = dr("desart").ToString
            unmis = dr("unmis").ToString
            aliva = dr("aliva").ToString
            catmerce = dr("catmerce").ToString
            codean = dr("codean").ToString
            ragsta = dr("ragsta").ToString
            note1 = dr("note").ToString
            marca = dr("marca").ToString
            ' Null numeric columns become 0, so FWScriviArticolo always receives a number. Prices
            ' and last cost are held as Single.
            If dr("Id_Codart") Is DBNull.Value Then
                Id_codart = 0
            Else
                Id_codart = dr("Id_Codart")
            End If
            If dr("prezzo1") Is DBNull.Value Then
                prezzo1 = 0
            Else
                prezzo1 = dr("prezzo1")
            End If
            If dr("prezzo2") Is DBNull.Value Then
                prezzo2 = 0
            Else
                prezzo2 = dr("prezzo2")
            End If
            If dr("prezzo3") Is DBNull.Value Then
                prezzo3 = 0
            Else
                prezzo3 = dr("prezzo3")
            End If
            If dr("prezzo4") Is DBNull.Value Then
                prezzo4 = 0
            Else
                prezzo4 = dr("prezzo4")
            End If
            If dr("prezzo5") Is DBNull.Value Then
                prezzo5 = 0
            Else
                prezzo5 = dr("prezzo5")
            End If
            If dr("prezzo6") Is DBNull.Value Then
                prezzo6 = 0
            Else
                prezzo6 = dr("prezzo6")
            End If
            If dr("prezzo7") Is DBNull.Value Then
                prezzo7 = 0
            Else
                prezzo7 = dr("prezzo7")
            End If
            If dr("prezzo8") Is DBNull.Value Then
                prezzo8 = 0
            Else
                prezzo8 = dr("prezzo8")
            End If
            If dr("prezzo9") Is DBNull.Value Then
                prezzo9 = 0
            Else
                prezzo9 = dr("prezzo9")
            End If

            If dr("ultimocosto") Is DBNull.Value Then
                ultimocosto = 0
            Else
                ultimocosto = dr("UltimoCosto")
            End If

            ' pezcon is turned into a Single and then rounded by CInt, which rounds halves to the
            ' even number: 2.5 pieces give 2, 3.5 give 4, 2.4 give 2.
            If dr("pezcon") Is DBNull.Value Then
                pezzi_conf = 0
            Else
                pezzi_conf = CInt(CSng(dr("pezcon")))
            End If

            If dr("pezban") Is DBNull.Value Then
                pezzi_ban = 0
            Else
                pezzi_ban = CInt(CSng(dr("pezban")))
            End If
            ' DataInsVar is passed on as text; a null value becomes an empty string.
            If dr("DataInsVar") Is DBNull.Value Then
                data_vari = ""
            Else
                data_vari = dr("DataInsVar")
            End If

            cartella_img = ""

            note_vari = ""

            If lblparametro.Text = "AUTO" Then
                Me.Show()
                Me.Refresh()
            End If

            ' Descriptions longer than 40 characters keep only their first 40: a 55-character
            ' desart is sent as characters 1 to 40.
            If desart.Length > 40 Then
                desart = desart.Substring(0, 40)
            End If
            ' Each article is written with empty cartella_img and note_vari, and with the
            ' Flg_Disattivato value set before the loop.
            If FWScriviArticolo(StringaConnessione, "I", codart, desart, unmis, aliva, catmerce, codean, ragsta, note1, marca,
                    prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9,
                    ultimocosto, cartella_img, data_vari, note_vari, Flg_Disattivato, Id_codart, pezzi_conf, pezzi_ban) Then

            Else
                dichiarazioni.Verificatierrori = True
            End If

            lblcodart.Text = codart

        Next
    End Sub
    ''' <summary>
    ''' Called only from Button2, not from the AUTO run. Reads agents that have a UserName above '0'
    ''' and a non-empty Password, and writes each one with FWScriviAGENTE.
    ''' </summary>
    Private Sub ImportaAgenti(StringaConnessione As String)

        Dim cmd As SqlCommand
        Dim DataReader As SqlDataReader

        'Prepaziome Picolo Query imp. Agenti
        Dim CodAge As String
        Dim desage As String
        Dim NomeUt As String
        Dim PAss As String
        Dim Matr As String
        Dim Email As String
        Dim amm As Boolean

        Dim dtage As DataTable
        dtage = LeggiTabellaAccess(lbldatabasedream.Text, "Select * from Agenti where UserName> '0' And Password>''")

        For Each dr As DataRow In dtage.Rows
            CodAge = dr("codage").ToString
            desage = dr("NomeAge").ToString

            NomeUt = dr("UserName").ToString
            Matr = dr("Targa").ToString
            PAss = dr("Password").ToString
            Email = dr("Email").ToString
            ' An agent is flagged as administrator only when Targa equals "ADMIN".
            If Matr = "ADMIN" Then
                amm = True
            Else
                amm = False
            End If

            lblAgenti.Text = CodAge
            lblAgenti.Refresh()
            ' A failed write shows a message box and the loop continues. Verificatierrori is not
            ' set.
            If FWScriviAGENTE(StringaConnessione, "I", CodAge, desage, NomeUt, PAss, Email, amm) = False Then
                MsgBox("Errore Scrivendo = " & CodAge)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes one image row per active article, with a link built as base address, normalized code
    ''' and ".jpg". The link comes from the code alone; no file is looked up.
    ''' </summary>
    Private Sub ImportaArticoli_Immagini(StringaConnessione As String, azdream As String)
        Dim cmd As SqlCommand
        Dim DataReader As SqlDataReader

        Dim codart As String = ""
        Dim descrizione As String = ""
        Dim path As String = ""
        Dim codartNormalizzato As String = ""
        Dim wr_directory As String = "https://images-a.example/fotoselnoto/"

        ' The base address depends on the company name in azdream. Companies not listed keep the
        ' default address.
        Select Case azdream
            Case "GARLERIX"
                wr_directory = "https://images-b.example/images/catalog/immagini/"
            Case "AMARETTI"
                wr_directory = "https://images-c.example/public/immagini/"
            Case Else

        End Select

        Using conn As New SqlConnection
            conn.ConnectionString = StringaConnessione
            conn.Open()

            Dim dtimmagine As DataTable
            dtimmagine = LeggiTabellaAccess(lbldatabasedream.Text, "Select codart, desart from articoli where codart > '0' And Flg_Disattivato=False order by codart")
            For Each dr As DataRow In dtimmagine.Rows
                codart = dr("codart").ToString
                descrizione = "Foto Articolo : " & codart
                ' Example: codart "ab 12/c" is upper-cased to "AB 12/C" and normalized to
                ' "AB_12_C", so path ends in "AB_12_C.jpg". The description stays "Foto Articolo :
                ' ab 12/c".
                codartNormalizzato = Normalizzacaratteri(codart.ToUpper)

                path = wr_directory & codartNormalizzato & ".jpg"

                lblartimmagini.Text = codart
                lblartimmagini.Refresh()

                ' A failure shows a message box, which halts an AUTO run until someone dismisses
                ' it, and does not set Verificatierrori.
                If FWScriviArticolo_Immagini(StringaConnessione, "I", codart, descrizione, path) = False Then
                    MsgBox("Errore Scrivendo Immagine = " & codart)

                End If
            Next


        End Using
    End Sub

    ''' <summary>
    ''' Keeps digits, A to Z and underscore, and puts one underscore in place of any other
    ''' character, so the result has the same length as the input. For example, "AB-12/X" gives
    ''' "AB_12_X", and an empty code gives an empty string.
    ''' </summary>
    Private Function Normalizzacaratteri(codart As String) As String
        Dim numeroCaratteri As Integer
        Dim carattere As String
        Dim newCodArt As String = ""
        Dim i As Integer

        numeroCaratteri = codart.Length
        For i = 1 To numeroCaratteri

            carattere = Mid(codart, i, 1)
            Select Case carattere
                Case "0" To "9"
                    newCodArt = newCodArt & carattere


                Case "A" To "Z"
                    newCodArt = newCodArt & carattere
                Case "_"
                    newCodArt = newCodArt & carattere


                Case Else

                    newCodArt = newCodArt & "_"

            End Select
        Next

        Return newCodArt

    End Function
    ''' <summary>
    ''' Copies codice/descrizione pairs from the source table nometabella into the target table
    ''' nometabellasql. When nometabellasql is empty, the target uses the same name as the source.
    ''' </summary>
    Private Sub ImportaTabellaCodDes(ByVal nometabella As String, ByVal nometabellasql As String, lbldescrizione As Label)
        Dim cmd As SqlCommand
        Dim DataReader As SqlDataReader

        If nometabellasql = "" Then
            nometabellasql = nometabella
        End If

        Dim dtPagamenti As DataTable
        ' For Aspbeni, when the path also contains the second name tested here, rows are filtered
        ' on codice above 'A' instead of descrizione above '0'. Both queries order by descrizione.
        If nometabella.ToUpper = "ASPBENI" And InStr(lbldatabasedream.Text.ToUpper, "GLASSCO") > 0 Then
            dtPagamenti = LeggiTabellaAccess(lbldatabasedream.Text, "Select codice,descrizione  from " & nometabella & " where codice > 'A'  order by descrizione")
        Else

            dtPagamenti = LeggiTabellaAccess(lbldatabasedream.Text, "Select codice,descrizione  from " & nometabella & " where descrizione > '0'  order by descrizione")
        End If


        Dim codice As String = ""
        Dim descrizione As String = ""

        Dim descrizione1 As String

        For Each dr As DataRow In dtPagamenti.Rows
            codice = dr("codice").ToString
            descrizione = dr("descrizione").ToString
            descrizione1 = descrizione


            ' Descriptions are cut to 18 characters: a 25-character text keeps its first 18, and
            ' shorter ones pass unchanged.
            If descrizione1.Length > 18 Then
                descrizione = descrizione1.Substring(0, 18)
            Else
                descrizione = descrizione1
            End If
            lbldescrizione.Text = descrizione
            lbldescrizione.Refresh()

            If lblparametro.Text = "AUTO" Then
                Me.Show()
                Me.Refresh()
            End If


            ' Unlike the other writers, FWScriviTabellaCodDes takes no connection string. A
            ' failure only shows a message box.
            If FWScriviTabellaCodDes(nometabellasql, codice, descrizione, "", "", "") = False Then
                MsgBox("Errore Scrivendo = " & descrizione)
            End If


        Next

    End Sub
    ''' <summary>
    ''' Always reads ASPBENI, whatever nometabella holds; nometabella only names the target when
    ''' nometabellasql is empty. Descriptions are written uncut, unlike in ImportaTabellaCodDes.
    ''' </summary>
    Private Sub ImportaFinitureArticoli(ByVal nometabella As String, ByVal nometabellasql As String, lbldescrizione As Label)
        Dim cmd As SqlCommand
        Dim DataReader As SqlDataReader

        If nometabellasql = "" Then
            nometabellasql = nometabella
        End If

        Dim dtPagamenti As DataTable
        dtPagamenti = LeggiTabellaAccess(lbldatabasedream.Text, "Select codice,descrizione  from ASPBENI where descrizione > '0' and codice=>'A'  order by descrizione")


        Dim codice As String
        Dim descrizione As String

        For Each dr As DataRow In dtPagamenti.Rows
            codice = dr("codice").ToString
            descrizione = dr("descrizione").ToString
            lbldescrizione.Text = descrizione
            If FWScriviTabellaCodDes(nometabellasql, codice, descrizione, "", "", "") = False Then
                MsgBox("Errore Scrivendo = " & descrizione)
            End If


        Next

    End Sub

    ''' <summary>
    ''' Maps the bracketed source category table to the target Catmerce, emptying the target first.
    ''' </summary>
    Private Sub CmdCatmerce_Click(sender As Object, e As EventArgs) Handles CmdCatmerce.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Catmerce")
        Call ImportaTabellaCodDes("[Categorie Merceologiche]", "Catmerce", lblcatmerce)
    End Sub

    ''' <summary>
    ''' Same reload as in AUTO; any source-specific filter is applied inside ImportaTabellaCodDes.
    ''' </summary>
    Private Sub cmdAspbeni_Click(sender As Object, e As EventArgs) Handles cmdAspbeni.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Aspbeni")
        Call ImportaTabellaCodDes("Aspbeni", "", lblAspBeni)
    End Sub

    ''' <summary>
    ''' Agents are reloaded only from this button. For one company, the ApplicationID column is then
    ''' set on every agent row at once, because the update has no Where.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Agenti")
        Call ImportaAgenti(dichiarazioni.Fwstrconn)
        If dichiarazioni.selnoto_paraaz = "AMARETTI" Then
            Dim appId As String = dichiarazioni.Amaretti_ApplicationID
            Dim strsql As String = String.Format("Update Agenti set ApplicationID='{0}'", appId)

            Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, strsql)
        End If


    End Sub

    ''' <summary>
    ''' Load enables this button only for one database. It empties artforn and reloads it.
    ''' </summary>
    Private Sub cmdArtforn_Click(sender As Object, e As EventArgs) Handles cmdArtforn.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from artforn")
        Call ImportaArtforn(dichiarazioni.Fwstrconn)
    End Sub

    ''' <summary>
    ''' Copies supplier prices and discounts for articles. It reads only rows whose supplier code
    ''' starts with 0104.
    ''' </summary>
    Private Sub ImportaArtforn(StringaConnessione As String)
        Dim dtAForniture As DataTable
        Dim codArticolo As String
        Dim newcodice As String
        Dim prezzo As Single = 0
        Dim sconto1 As Single
        Dim sconto2 As Single
        Dim sconto3 As Single
        Dim prefab As String
        Dim codicefor As String

        dtAForniture = LeggiTabellaAccess(lbldatabasedream.Text, "Select codartf, [Codice forn] , [Sconto 1], [Sconto 2],[Sconto3], [Ultimo prezzo],[Ultimo prezzolis], [Codice per fornitore] from artforn where codartf > '0'  And [Codice Forn] Like '0104%'  order by codartf")


        For Each dr As DataRow In dtAForniture.Rows
            codArticolo = dr("codartf").ToString
            ' dr(1) and dr("Codice forn") are the same column of the query, so the later named
            ' assignment decides newcodice.
            If IsDBNull(dr(1)) = False Then
                newcodice = dr(1)
            Else
                newcodice = ""
            End If
            If IsDBNull(dr("Codice per fornitore")) = False Then
                prefab = dr("Codice per fornitore")
            Else
                prefab = ""
            End If

            If IsDBNull(dr("Codice forn")) = False Then
                newcodice = dr("Codice forn")
            Else
                newcodice = ""
            End If

            ' A null last price becomes 0, and so do the null discounts below.
            If IsDBNull(dr("Ultimo prezzo")) = False Then
                prezzo = dr("Ultimo prezzo")
            Else
                prezzo = 0
            End If

            ' Positions 2 and 3 are [Sconto 1] and [Sconto 2] in the select list, so reordering
            ' the query would change which values land here.
            If IsDBNull(dr(2)) = False Then
                sconto1 = dr(2)
            Else
                sconto1 = 0
            End If

            If IsDBNull(dr(3)) = False Then
                sconto2 = dr(3)
            Else
                sconto2 = 0
            End If
            If IsDBNull(dr("sconto3")) = False Then
                sconto3 = dr("sconto3")
            Else
                sconto3 = 0
            End If
            lblARTFORN.Text = codArticolo
            lblARTFORN.Refresh()
            If lblparametro.Text = "AUTO" Then
                Me.Show()
                Me.Refresh()
            End If

            ' Only rows with an article code and a supplier code of exactly 8 characters are
            ' written: "01040025" passes, while "0104002" or an empty code is skipped without a
            ' message.
            If codArticolo.Length > 0 And newcodice.Length = 8 Then
                If FWScriviArtforn(StringaConnessione, "I", codArticolo, newcodice, prezzo, sconto1,
                               sconto2, sconto3, prefab) = False Then
                    MsgBox("Errore Scrivendo = " & codArticolo)
                End If
            End If
        Next

    End Sub
    Private Sub cmdPagamenti_Click(sender As Object, e As EventArgs) Handles cmdPagamenti.Click
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Pagamenti")
        Call ImportaTabellaCodDes("[Pagamenti]", "Pagamenti", lblpagamenti)

    End Sub
    ''' <summary>
    ''' Manual run of the open-item refresh, with the same steps as the PARTITE mode.
    ''' </summary>
    Private Sub cmdPartite_Click(sender As Object, e As EventArgs) Handles cmdPartite.Click
        Call aVVIAPARTITE()
    End Sub
    ''' <summary>
    ''' Rebuilds the open items. It sets a new log name with a partite prefix, which the rest of the
    ''' run also uses, resets CODICEINPANTAWIN to '0' for mastro 0201, empties Partite and writes
    ''' them again. Only when LeggiPartite returns True does AggiornaCodicePantawin set the flags
    ''' back to '1'; otherwise they stay '0' and the log records the warning.
    ''' </summary>
    Private Sub aVVIAPARTITE()

        Nomefilelog = "c:\dream2000\DrConn_partite" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".log"
        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Setto Piacon.CodiceinPwin=0")
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Update PIACON SET CODICEINPANTAWIN='0' where mastro='0201'")
        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Elimino partite")
        Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete from Partite")

        lblpartite.Text = "Inizio " & Format(Now, "HH:mm:ss")

        If LeggiPartite(dichiarazioni.Fwstrconn) = True Then
            Call AggiornaCodicePantawin()
        Else
            Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " ATTENZIONE !!!!  partite non aggiornate")
        End If

        Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & "Finito!")
        lblpartiteFine.Text = "Fine" & Format(Now, "HH:mm:ss")

    End Sub

    ''' <summary>
    ''' Writes every open item to the target and then a closing marker row. It returns False if any
    ''' write fails or the marker is not reached.
    ''' </summary>
    Private Function LeggiPartite(StringaConnessione As String) As Boolean
        Dim sqlstring As String
        Dim sqlanag_Piacon As String = ""
        Dim codart As String
        Dim Conta_partite As Integer = 0
        Dim CodiceinPwin As Integer
        Dim CodiceinPw As Integer
        Dim dtPnew As DataTable
        Dim listAna As New List(Of partite)
        Dim numeropartite As Integer
        LeggiPartite = True
        ' The shared flag may already hold the errors of the articles sent before: they are set
        ' aside, so that only this function's errors make it return False.
        Dim erroriPrima As Boolean = dichiarazioni.Verificatierrori
        dichiarazioni.Verificatierrori = False


        ' Groups customer movements (CLFR='C') due on or before DataSys by year, number and
        ' account, with Saldo as Dare minus Avere. Example: IMPTOT 100 and 50 with IMPRES 30 in
        ' one group give Dare 150, Avere 30 and Saldo 120. Rows are ordered by latest due date.
        sqlstring = String.Format("SELECT [ANNPAR],[PRGPAR],MAX([DATDOC]) as DataDoc,MAX([NUMDOCEXT]) As Numerodoc ,MAX([NUMDOC1]),MAX([DATSCA]) as DataSca,SUM([IMPTOT]) as Dare,SUM([IMPRES]) as Avere," &
                          "SUM([IMPTOT]) -SUM([IMPRES]) as Saldo ,last(BANAPP),MAX(Codpag) as cpag,last(tipdoc),LAST(CODCONTO) as codconto , max(NUMDOC0) FROM [Movpar] Where [CLFR]='C' " &
                          "And DatSca <=DateValue('{0}') GROUP BY [Annpar],[Prgpar], codconto order by   MAX([DATSCA]),LAST(NUMDOCEXT)", DataSys)

        Dim codcli As String = ""
        Dim datasca As String = ""
        Dim Numerodoc As String = ""
        Dim prgpar As Integer
        Dim annpar As Integer
        Dim datreg As Object
        Dim numdoc1 As Object
        Dim desriga As Object

        ' GetPartiteList runs the grouping query on the source file and returns the groups as
        ' partite objects.
        listAna = SelnoTo.GetPartiteList(lbldatabasedream.Text, sqlstring)
        Dim i As Integer = 0
        numeropartite = listAna.Count
        Using conn As New SqlConnection
            conn.ConnectionString = StringaConnessione
            conn.Open()

            ' i counts successful writes and is passed, plus one, as the position along with the
            ' total. A failed write leaves i unchanged, so the next item gets the same position.
            For Each partita As partite In listAna

                If FWScriviPartite(StringaConnessione, "I", partita, i + 1, numeropartite) = False Then
                    dichiarazioni.Verificatierrori = True
                Else
                    i = i + 1
                End If
            Next

            ' The marker row with codconto XXXXXXXX is written only when every item succeeded.
            ' With 3 items and one failure, i is 2: no marker is written and the function returns
            ' False. An empty list gives 0 = 0, so the marker is still written. Its numdoc holds
            ' the current hour and minute.
            If i = numeropartite Then
                Dim parti As New partite
                parti.codconto = "XXXXXXXX"
                parti.datdoc = DataSys
                parti.datasca = DataSys
                parti.numdoc = Format(Now, "HH:mm")
                parti.descrizione = "Scittura " & DataSys & " ore: " & parti.numdoc
                If FWScriviPartite(StringaConnessione, "I", parti, i, numeropartite) = False Then
                    Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Errore ! Scrivo partita XXXXXXX ")
                    dichiarazioni.Verificatierrori = True

                Else
                    Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Scrivo partita XXXXXXX ")
                End If
            Else
                LeggiPartite = False
            End If

            ' The earlier errors are put back after this test. The caller's flag then covers both
            ' the articles and the open items, while the return value covers only these.
            If dichiarazioni.Verificatierrori = True Then
                LeggiPartite = False
            End If
            dichiarazioni.Verificatierrori = dichiarazioni.Verificatierrori Or erroriPrima


        End Using

    End Function

    ''' <summary>
    ''' Reruns the same grouping query, without ordering, and sets CODICEINPANTAWIN to '1' on each
    ''' customer whose rifconto equals an item's codconto. A customer with several items is updated
    ''' once per item, always to the same value. The return value stays True whatever the updates
    ''' do.
    ''' </summary>
    Private Function AggiornaCodicePantawin() As Boolean
        Dim sqlstring As String
        Dim sqlanag_Piacon As String = ""
        Dim codart As String
        Dim Conta_partite As Integer = 0
        Dim CodiceinPwin As Integer
        Dim CodiceinPw As Integer
        Dim dtPnew As DataTable
        Dim listAna As New List(Of partite)
        Dim numeropartite As Integer
        Dim sqlupdatePiacon As String
        AggiornaCodicePantawin = True


        sqlstring = String.Format("SELECT [ANNPAR],[PRGPAR],MAX([DATDOC]) as DataDoc,MAX([NUMDOCEXT]) As Numerodoc ,MAX([NUMDOC1]),MAX([DATSCA]) as DataSca,SUM([IMPTOT]) as Dare,SUM([IMPRES]) as Avere," &
                          "SUM([IMPTOT]) -SUM([IMPRES]) as Saldo ,last(BANAPP),MAX(Codpag) as cpag,last(tipdoc),LAST(CODCONTO) as codconto , max(NUMDOC0) FROM [Movpar] Where [CLFR]='C' " &
                          "And DatSca <=DateValue('{0}') GROUP BY [Annpar],[Prgpar], codconto ", DataSys)

        Dim codcli As String = ""
        Dim datasca As String = ""
        Dim Numerodoc As String = ""
        Dim prgpar As Integer
        Dim annpar As Integer
        Dim datreg As Object
        Dim numdoc1 As Object
        Dim desriga As Object

        listAna = SelnoTo.GetPartiteList(lbldatabasedream.Text, sqlstring)
        Dim i As Integer = 0
        numeropartite = listAna.Count

        For Each partita As partite In listAna

            ' Doubling single quotes keeps a codconto that contains an apostrophe inside the SQL
            ' string literal.
            sqlupdatePiacon = String.Format("UPDATE PIACON SET CODICEINPANTAWIN='1' where rifconto='{0}' ", Replace(partita.codconto, "'", "''"))
            Call FWEseguiQuerySql(dichiarazioni.Fwstrconn, sqlupdatePiacon)
            Call LogWrite(dichiarazioni.Nomefilelog, Format(Now, "HH:mm:ss") & " Eseguo Query " & sqlupdatePiacon)
        Next


    End Function
End Class
