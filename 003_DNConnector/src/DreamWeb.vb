''' <summary>
''' Copies lookup tables and the article catalogue from an Access database into a SQL Server
''' database, one table per button. On load, the form stores the Access path in lbldatabaseDream and
''' names a timestamped log file. It also builds the SQL connection string Fwstrconn from SqlServer
''' and checks the server once, so load must finish before any button is used. Each handler first
''' empties its SQL target table. It then reads rows through LeggiTabellaAccess and writes them one
''' at a time through FWScriviTabellaCodDes or SelnoTo, updating a progress label and showing a
''' message box for each row that fails.
''' </summary>
Public Class DreamWeb

    Private Sub DreamWeb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Ending here stops the whole application, so closing this form also closes any other open
    ''' form.
    ''' </summary>
    Private Sub frmSelnoto_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Later imports read the database path from this label's text, so the label doubles as
        ' shared state for the Access location.
        lbldatabaseDream.Text = GetPathFileDream("")
        ' FWScriviArticolo logs every article it writes into this file.
        Nomefilelog = "c:\dream2000\DrConn_" & DateTime.Now.ToString("ddMMyyyyHHmmss") & ".log"
        ' Every click handler passes this connection string, for database ZenreRel on SqlServer,
        ' to its delete and write calls.
        Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=ZenreRel; User Id=sa; Password=YOUR_PASSWORD;"
        Module1.VerificaConnessioneServer(Fwstrconn)

    End Sub

    ''' <summary>
    ''' Reads every active article and sends each one to FWScriviArticolo in mode "I", one row at a
    ''' time. Null marca and ragsta become empty strings, and null numeric fields become 0.
    ''' </summary>
    Private Sub ImportaArticoli(ByVal StringaConnessione As String)
        Dim Codart As String
        Dim ALiva As String
        Dim cat_merce As String
        Dim codean As String
        Dim desart As String
        Dim ageart As String
        Dim ragsta As String
        Dim note As String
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
        Dim flagesportato As Boolean
        Dim UnMis As String
        Dim Marca As String
        Dim Id_Codart As Long
        Dim flgAttivoWeb As Boolean = True
        'LEGGE CODICE ARTICOLI DA DREAM

        Dim MioDataTable As DataTable
        Dim nomedb As String = lbldatabaseDream.Text

        ' The filter compares codart as text: "0" and the empty string are excluded, but "00A"
        ' sorts after "0" and is included.
        MioDataTable = LeggiTabellaAccess(nomedb, "Select * from articoli where codart > '0' And Flg_Disattivato=False  order by codart")
        For Each MioDataRow As DataRow In MioDataTable.Rows
            Codart = MioDataRow("codart").ToString
            desart = MioDataRow("desart").ToString
            UnMis = MioDataRow("unmis").ToString
            ALiva = MioDataRow("aliva").ToString
            cat_merce = MioDataRow("catmerce").ToString
            codean = MioDataRow("codean").ToString
            ragsta = MioDataRow("ragsta").ToString
            note = MioDataRow("note").ToString
            If IsDBNull(MioDataRow("marca")) = False Then
                Marca = MioDataRow("marca").ToString
            Else
                Marca = ""
            End If
            If IsDBNull(MioDataRow("ragsta")) = False Then
                ragsta = MioDataRow("ragsta").ToString
            Else
                ragsta = ""
            End If
            ' A non-null value is converted implicitly to Long, so a value that is not
            ' whole-numeric would throw here and stop the loop.
            If MioDataRow("Id_Codart") Is DBNull.Value Then
                Id_Codart = 0
            Else
                Id_Codart = MioDataRow("Id_Codart")
            End If
            ' Prices are held as Single, so source values with more significant digits are rounded
            ' on the way through.
            If MioDataRow("prezzo1") Is DBNull.Value Then
                prezzo1 = 0
            Else
                prezzo1 = MioDataRow("prezzo1")
            End If
            If MioDataRow("prezzo2") Is DBNull.Value Then
                prezzo2 = 0
            Else
                prezzo2 = MioDataRow("prezzo2")
            End If
            If MioDataRow("prezzo3") Is DBNull.Value Then
                prezzo3 = 0
            Else
                prezzo3 = MioDataRow("prezzo3")
            End If
            If MioDataRow("prezzo4") Is DBNull.Value Then
                prezzo4 = 0
            Else
                prezzo4 = MioDataRow("prezzo4")
            End If
            If MioDataRow("prezzo5") Is DBNull.Value Then
                prezzo5 = 0
            Else
                prezzo5 = MioDataRow("prezzo5")
            End If
            If MioDataRow("prezzo6") Is DBNull.Value Then
                prezzo6 = 0
            Else
                prezzo6 = MioDataRow("prezzo6")
            End If
            If MioDataRow("prezzo7") Is DBNull.Value Then
                prezzo7 = 0
            Else
                prezzo7 = MioDataRow("prezzo7")
            End If
            If MioDataRow("prezzo8") Is DBNull.Value Then
                prezzo8 = 0
            Else
                prezzo8 = MioDataRow("prezzo8")
            End If
            If MioDataRow("prezzo9") Is DBNull.Value Then
                prezzo9 = 0
            Else
                prezzo9 = MioDataRow("prezzo9")
            End If

            ' The null check and the read use different letter case; DataRow column lookup ignores
            ' case, so both refer to the same column.
            If MioDataRow("ultimocosto") Is DBNull.Value Then
                ultimocosto = 0
            Else
                ultimocosto = MioDataRow("UltimoCosto")
            End If
            'caricamento articoli
            ageart = ""
            ageart = ""
            ageart = ""

            ' Refresh forces a repaint because the loop runs on the UI thread and would otherwise
            ' leave the label stale until it ends.
            lblcodart.Text = Codart
            lblcodart.Refresh()


            ' The empty ageart is passed for three separate arguments, and null pezcon or pezban
            ' become 0. A failed write shows a modal message and the loop goes on to the next
            ' article.
            If SelnoTo.FWScriviArticolo(StringaConnessione, "I", Codart, desart, UnMis, ALiva, cat_merce, codean, ragsta, note, Marca, prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9, ultimocosto, ageart, ageart, ageart, flgAttivoWeb, Id_Codart, If(IsDBNull(MioDataRow("pezcon")), 0, MioDataRow("pezcon")), If(IsDBNull(MioDataRow("pezban")), 0, MioDataRow("pezban"))) = False Then

                MsgBox("Errore Scrivendo = " & Codart)

            End If

        Next


    End Sub

    ''' <summary>
    ''' For each active article, builds an image path from the normalized code plus ".jpg" under
    ''' wr_directory and records it through FWScriviArticolo_Immagini in mode "I".
    ''' </summary>
    Private Sub ImportaArticoli_Immagini(ByVal StringaConnessione As String)
        Dim Codart As String = ""
        Dim desart As String = ""
        Dim desimmagine As String


        'LEGGE CODICE ARTICOLI DA DREAM

        Dim MioDataTable As DataTable
        Dim nomedb As String = lbldatabaseDream.Text
        Dim Immagine1 As String = ""
        Dim codartNormalizzato As String = ""
        Dim path As String
        Dim wr_directory As String = "https://foto.example/fotoselnoto/"

        MioDataTable = LeggiTabellaAccess(nomedb, "Select codart, desart from articoli where codart > '0' And Flg_Disattivato=False order by codart")
        For Each MioDataRow As DataRow In MioDataTable.Rows
            Codart = MioDataRow("codart").ToString
            desimmagine = "Foto Articolo : " & Codart
            ' Upper-casing comes first so letters survive normalization: "ab-1" becomes "AB-1" and
            ' then "AB_1".
            codartNormalizzato = Normalizzacaratteri(Codart.ToUpper)
            path = wr_directory & codartNormalizzato & ".jpg"
            lblcodart.Text = Codart
            lblcodart.Refresh()


            If SelnoTo.FWScriviArticolo_Immagini(StringaConnessione, "I", Codart, desimmagine, path) = False Then

                MsgBox("Errore Scrivendo Immagine = " & Codart)

            End If

        Next


    End Sub

    ''' <summary>
    ''' Returns a string of the same length in which digits, A to Z and underscore are kept. Every
    ''' other character, such as spaces, punctuation or accented letters, becomes "_". An empty
    ''' input returns an empty string.
    ''' </summary>
    Private Function Normalizzacaratteri(ByVal codart As String) As String
        Normalizzacaratteri = ""
        Dim mychar As String
        Dim lunghezza As Integer = codart.Length
        Dim riporto As String = ""

        ' Mid is 1-based, hence the loop runs from 1 to the length.
        For i = 1 To lunghezza
            mychar = Mid(codart, i, 1)
            Select Case mychar
                Case "0" To "9"
                    riporto = riporto & mychar

                Case "A" To "Z"
                    riporto = riporto & mychar
                Case "_"
                    riporto = riporto & mychar
                Case Else
                    riporto = riporto & "_"

            End Select

        Next
        Return riporto
    End Function

    ''' <summary>
    ''' Copies the codice and descrizione columns from Access table nometabella into SQL table
    ''' nometabellasql. When nometabellasql is empty, the Access name is used for both. The filter
    ''' descrizione &gt; '0' drops rows with empty descriptions, and rows arrive sorted by
    ''' description.
    ''' </summary>
    Private Sub ImportaTabellaCodDes(ByVal nometabella As String, ByVal nometabellasql As String, ByVal lbldescrizione As Label)
        Dim Codice As String
        Dim Descrizione As String
        If nometabellasql = "" Then
            nometabellasql = nometabella
        End If
        Dim MioDataTable As DataTable = LeggiTabellaAccess(lbldatabaseDream.Text, "Select codice,descrizione  from " & nometabella & " where descrizione > '0'  order by descrizione")
        For Each MioDataRow As DataRow In MioDataTable.Rows
            Codice = MioDataRow("codice").ToString
            Descrizione = MioDataRow("descrizione").ToString
            lbldescrizione.Text = Descrizione

            lbldescrizione.Refresh()
            If FWScriviTabellaCodDes(nometabellasql, Codice, Descrizione, "", "", "") = False Then

                MsgBox("Errore Scrivendo = " & Descrizione)

            End If


        Next
    End Sub

    ''' <summary>
    ''' Always reads from ASPBENI, keeping only codes that sort at or after 'A' as text. It writes
    ''' to nometabellasql, or to nometabella when nometabellasql is empty.
    ''' </summary>
    Private Sub ImportaFinitureArticoli(ByVal nometabella As String, ByVal nometabellasql As String, ByVal lbldescrizione As Label)
        Dim Codice As String
        Dim Descrizione As String
        If nometabellasql = "" Then
            nometabellasql = nometabella
        End If
        Dim MioDataTable As DataTable = LeggiTabellaAccess(lbldatabaseDream.Text, "Select codice,descrizione  from ASPBENI where descrizione > '0' and codice=>'A'  order by descrizione")
        For Each MioDataRow As DataRow In MioDataTable.Rows
            Codice = MioDataRow("codice").ToString
            Descrizione = MioDataRow("descrizione").ToString
            lbldescrizione.Text = Descrizione

            If FWScriviTabellaCodDes(nometabellasql, Codice, Descrizione, "", "", "") = False Then

                MsgBox("Errore Scrivendo = " & Descrizione)

            End If


        Next
    End Sub


    ''' <summary>
    ''' Each button clears its SQL table before importing, so repeated runs replace the contents
    ''' rather than appending duplicates.
    ''' </summary>
    Private Sub CmdCatmerce_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCatmerce.Click
        ' cancella se esiste Svuotare Tabella catmerce
        ' da dream loop and Scrittura
        FWEseguiQuerySql(Fwstrconn, "Delete from Catmerce")
        ' The Access name is bracketed because it contains a space.
        ImportaTabellaCodDes("[Categorie Merceologiche]", "Catmerce", lblcatmerce)

    End Sub

    Private Sub cmdAspbeni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAspbeni.Click
        ' cancella se esiste Svuotare Tabella aspbeni
        ' da dream loop and Scrittura
        FWEseguiQuerySql(Fwstrconn, "Delete from Aspbeni")
        ' The empty SQL name makes ImportaTabellaCodDes write to a table with the same name,
        ' Aspbeni.
        ImportaTabellaCodDes("Aspbeni", "", lblAspBeni)

    End Sub

    Private Sub cmdRagStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRagStat.Click
        ' cancella se esiste Svuotare Tabella raggstatistici
        ' da dream loop and Scrittura
        FWEseguiQuerySql(Fwstrconn, "Delete from Raggstatistici")
        ImportaTabellaCodDes("[Raggstatistici]", "RaggStatistici", lblragsta)

    End Sub


    Private Sub cmdUnMis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnMis.Click
        ' cancella se esiste Svuotare Tabella umisura
        ' da dream loop and Scrittura
        FWEseguiQuerySql(Fwstrconn, "Delete from UMISURA")
        ImportaTabellaCodDes("[UMISURA]", "UMISURA", lblUnmis)

    End Sub


    Private Sub cmdCodiva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCodiva.Click
        ' cancella se esiste Svuotare Tabella codiva
        ' da dream loop and Scrittura
        FWEseguiQuerySql(Fwstrconn, "Delete from CODIVA")
        ImportaTabellaCodDes("[CODIVA]", "CODIVA", lblCodiva)

    End Sub

    Private Sub CmdArticoli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdArticoli.Click
        ' cancella se esiste Svuotare Tabella articoli
        ' da dream loop and Scrittura

        If FWEseguiQuerySql(Fwstrconn, "Delete from Articoli") = False Then
            ' Articles are written with the same connection string used to clear the table.
            ImportaArticoli(Fwstrconn)
        End If

    End Sub

End Class
