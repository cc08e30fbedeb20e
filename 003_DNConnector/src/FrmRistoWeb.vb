' Copies master data from an Access database file into a SQL Server database. On load, the form
' finds the Access file and reads the SQL login and deposit code from it. It builds the shared
' connection string Fwstrconn and checks the server, ending the program if any of these is
' missing. The send button runs inviaDati, which upserts articles over one open SqlConnection,
' then empties and refills the category, room and table tables from Access queries. Every import
' reads Access at the path shown in lbldatabaseDream, so Load must have completed first.
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Public Class FrmRistoWeb
    ''' <summary>
    ''' Set once in Load to the first 10 characters of DataLimite.
    ''' </summary>
    Dim dataL As String
    ''' <summary>
    ''' End stops the whole process at once, so closing this form always ends the application.
    ''' </summary>
    Private Sub frmSelnoto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub
    Private Sub FrmRistoWeb_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The label doubles as the store for the Access path: every later LeggiTabellaAccess call
        ' reads lbldatabaseDream.Text.
        lbldatabaseDream.Text = GetPathFileDream("")
        'validazione file dream
        If lbldatabaseDream.Text.Length > 0 Then
            If Not File.Exists(lbldatabaseDream.Text) Then

                MsgBox("Il file " & lbldatabaseDream.Text & " non esiste o non è raggiungibile!", MsgBoxStyle.Critical, "Attenzione!")
                End

            End If

        Else

            MsgBox("Il file azienda non è indicato!", MsgBoxStyle.Critical, "Attenzione!")
            End

        End If

        ' Fills druser, drpwd, drdeposito and drsqldbname from the Access file; the check below
        ' relies on them.
        LeggiCredenzialiDRWEB(lbldatabaseDream.Text)
        ' Or evaluates all four tests, so each of druser, drpwd, drdeposito and drsqldbname must
        ' already hold a string here, even an empty one. The rule is: user and password not empty,
        ' deposit code exactly 2 characters, SQL database name at least 3 characters; anything
        ' else ends the program.
        If druser.Length = 0 Or drpwd.Length = 0 Or drdeposito.Length <> 2 Or drsqldbname.Length < 3 Then

            MsgBox("Nome utente o password o nomedbsql o  deposito origine non indicati per l'accesso a DRWEB di " & lbldatabaseDream.Text, MsgBoxStyle.Information, "Attenzione!")
            End

        End If

        ' Repaints the form before the slow server check so the labels are visible while the user
        ' waits.
        Me.Refresh()
        ' Uses SQL Server authentication. The catalog, user and password come from the Access
        ' file; SqlServer is not set in this class. Each value is pasted in as it is.
        Fwstrconn = "Data Source=" & SqlServer & "; Initial Catalog=" & drsqldbname & "; User Id=" & druser & "; Password=" & drpwd & ";"
        lbldep.Text = drdeposito
        Label3.Text = drsqldbname
        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor set just above covers this server check and the parameter read that
        ' follows.
        Module1.VerificaConnessioneServer(Fwstrconn)
        LeggiParametriDream(lbldatabaseDream.Text)
        Me.Refresh()
        ' Throws if DataLimite is shorter than 10 characters; for example "31/12/2024 00:00:00"
        ' keeps "31/12/2024".
        dataL = DataLimite.Substring(0, 10)
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Runs the four transfers in a fixed order and then reports the elapsed TimeSpan, shown in the
    ''' form "00:01:23.4567890".
    ''' </summary>
    Private Sub inviaDati()

        Dim ora_start = My.Computer.Clock.LocalTime
        Cursor.Current = Cursors.WaitCursor
        ' Articles are upserted without a prior delete. Categories, rooms and tables are deleted
        ' and fully rebuilt.
        AggiornaArticoli()
        AggiornaCatmerce()
        AggiornaSale()
        AggiornaTavoli()
        Dim ora_end = My.Computer.Clock.LocalTime
        Cursor.Current = Cursors.Default
        ' Both are full date and time, so a run that crosses midnight gives its true span.
        Dim ora_diff = ora_end - ora_start

        Me.Cursor = Cursors.Default
        ' Shown even if a transfer reported errors, because each import handles its own failures
        ' with message boxes.
        MsgBox("fatto! in " & ora_diff.ToString)
    End Sub

    ''' <summary>
    ''' Reads every article row from Access and, for each code, checks whether the SQL Articoli
    ''' table already has it. It then writes the row as an update ("U") or an insert ("I") through
    ''' DreamWeb_ScriviArticolo, using a single connection opened for the whole loop.
    ''' </summary>
    Private Sub ImportaArticoli(StringaConnessione As String, tuttigliArticoli As Boolean)

        'Apertura tabella articoli
        Dim nRecord As Long, TotRecord As Long
        Dim codart As String, desart As String, unmis As String, aliva As String, catmerce As String, codean As String, ragsta As String
        Dim marca As String, note As String
        Dim prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9, ultimoCosto As Single
        Dim IdArticolo As Long
        Dim ubicaz1, ubicaz2 As String
        Dim ArticoloAttivo As Boolean = True
        Dim articoloDisattivato As Boolean = False
        Dim DATAINSVAR As String
        Dim opzione As String = ""
        Dim Stringawhere As String = ""
        nRecord = 0


        Dim rsartic As DataTable
        ' The text comparison codart > '0' drops Null and empty codes. Ordering by code makes the
        ' progress counter follow code order.
        rsartic = LeggiTabellaAccess(lbldatabaseDream.Text, "Select * from articoli where codart > '0'" & Stringawhere & "   order by codart")

        TotRecord = rsartic.Rows.Count


        ' The progress bar maximum is the row count, so Value = nRecord stays in range: with 250
        ' rows it runs 1..250.
        Dim sqlConnection As SqlConnection = New SqlConnection(Fwstrconn)
        pbarArticoli.Minimum = 0
        pbarArticoli.Maximum = TotRecord
        Try

            ' Apertura connessione
            sqlConnection.Open()

            ' Any exception inside the loop jumps to Catch and stops the remaining rows. A False
            ' result from DreamWeb_ScriviArticolo only shows a message and moves on to the next
            ' row.
            For Each rwart As DataRow In rsartic.Rows
                nRecord += 1
                codart = rwart("codart").ToString

                desart = rwart("desart").ToString

                unmis = rwart("unmis").ToString
                aliva = rwart("aliva").ToString
                catmerce = rwart("catmerce").ToString
                codean = rwart("codean").ToString
                ragsta = rwart("ragsta").ToString
                note = rwart("note").ToString
                ' DBNull.ToString already gives an empty string; these explicit checks make the
                ' same result visible.
                If IsDBNull(rwart("marca")) = True Then
                    marca = ""
                Else
                    marca = rwart("marca").ToString
                End If
                If IsDBNull(rwart("ragsta")) = True Then
                    ragsta = ""
                Else
                    ragsta = rwart("ragsta").ToString
                End If
                ' Numeric columns map Null to 0. Non-null values are converted implicitly to Long
                ' or Single, so a value that cannot convert raises an exception and ends the loop.
                If rwart("Id_Codart") Is System.DBNull.Value Then
                    IdArticolo = 0
                Else
                    IdArticolo = rwart("Id_Codart")
                End If

                If rwart("prezzo1") Is System.DBNull.Value Then
                    prezzo1 = 0
                Else
                    prezzo1 = rwart("prezzo1")
                End If

                If rwart("prezzo2") Is System.DBNull.Value Then
                    prezzo2 = 0
                Else
                    prezzo2 = rwart("prezzo2")
                End If

                If rwart("prezzo3") Is System.DBNull.Value Then
                    prezzo3 = 0
                Else
                    prezzo3 = rwart("prezzo3")
                End If
                If rwart("prezzo4") Is System.DBNull.Value Then
                    prezzo4 = 0
                Else
                    prezzo4 = rwart("prezzo4")
                End If
                If rwart("prezzo5") Is System.DBNull.Value Then
                    prezzo5 = 0
                Else
                    prezzo5 = rwart("prezzo5")
                End If
                If rwart("prezzo6") Is System.DBNull.Value Then
                    prezzo6 = 0
                Else
                    prezzo6 = rwart("prezzo6")
                End If
                If rwart("prezzo7") Is System.DBNull.Value Then
                    prezzo7 = 0
                Else
                    prezzo7 = rwart("prezzo7")
                End If
                If rwart("prezzo8") Is System.DBNull.Value Then
                    prezzo8 = 0
                Else
                    prezzo8 = rwart("prezzo8")
                End If
                If rwart("prezzo9") Is System.DBNull.Value Then
                    prezzo9 = 0
                Else
                    prezzo9 = rwart("prezzo9")
                End If
                If rwart("ultimocosto") Is System.DBNull.Value Then
                    ultimoCosto = 0
                Else
                    ultimoCosto = rwart("UltimoCosto")
                End If

                ' A Null disabled flag counts as not disabled.
                If rwart("Flg_Disattivato") Is System.DBNull.Value Then
                    articoloDisattivato = False
                Else
                    articoloDisattivato = rwart("Flg_Disattivato")
                End If
                ' A non-null value is converted implicitly to String, so a date becomes text in
                ' the current culture's format.
                If rwart("DATAINSVAR") Is System.DBNull.Value Then
                    DATAINSVAR = ""
                Else
                    DATAINSVAR = rwart("DATAINSVAR")
                End If
                ' A Null web flag counts as not active on the web, the opposite default to the
                ' initial True.
                If rwart("Flg_Attivoweb") Is System.DBNull.Value Then
                    ArticoloAttivo = False
                Else
                    ArticoloAttivo = rwart("Flg_Attivoweb")
                End If

                ubicaz1 = ""
                ubicaz2 = ""
                lblcodart.Text = nRecord.ToString & " / " & TotRecord.ToString
                ' Called from the button's UI thread, Invoke runs this delegate synchronously.
                lblcodart.Invoke(Sub()
                                     lblcodart.Text = nRecord.ToString & " / " & TotRecord.ToString
                                     pbarArticoli.Value = nRecord
                                     pbarArticoli.ResetText()
                                 End Sub)
                lblcodart.Refresh()
                pbarArticoli.Value = nRecord
                pbarArticoli.ResetText()

                ' The insert-or-update choice is made per row by a separate existence query on the
                ' same open connection.
                If DreamWEB_EsisteArticolo(sqlConnection, "Articoli", codart) Then
                    opzione = "U"
                Else
                    opzione = "I"
                End If
                ' dataultcar and codultf go through ToString, so Null arrives as an empty string.
                If Not DreamWeb_ScriviArticolo(sqlConnection, opzione, codart, desart, unmis, aliva, catmerce, codean, ragsta, note, marca, prezzo1, prezzo2, prezzo3, prezzo4, prezzo5, prezzo6, prezzo7, prezzo8, prezzo9, ultimoCosto, rwart("dataultcar").ToString, DATAINSVAR, rwart("codultf").ToString, ArticoloAttivo, articoloDisattivato, IdArticolo) Then
                    MsgBox("Errore Scrivendo = " & codart)
                End If
            Next
            sqlConnection.Dispose()
        Catch ex As Exception
            ' The message includes the stack trace. The connection is disposed on this path as
            ' well as after the loop.
            MsgBox("Errore " & ex.Message & " in " & ex.StackTrace)

            sqlConnection.Dispose()
        End Try
        ' Reports the number of rows read from Access, not a count of successful writes.
        lblcodart.Text = "Fatto ! Record: " & TotRecord.ToString
        lblcodart.Refresh()
        pbarArticoli.Value = pbarArticoli.Maximum

    End Sub

    ''' <summary>
    ''' Builds a string of the same length, keeping digits, capitals A to Z and underscores and
    ''' turning every other character into "_": "AB-1.2" gives "AB_1_2", and an empty input returns
    ''' "".
    ''' </summary>
    Private Function Normalizzacaratteri(codart As String) As String
        Dim lun, Ind As Integer
        Normalizzacaratteri = ""
        Dim carattere As String
        lun = codart.Length
        ' Mid is 1-based, so the index runs from 1 to the length.
        For Ind = 1 To lun
            carattere = Mid(codart, Ind, 1)
            Select Case carattere
                Case "0" To "9"
                    Normalizzacaratteri = Normalizzacaratteri & carattere
                Case "A" To "Z"
                    Normalizzacaratteri = Normalizzacaratteri & carattere
                Case "_"
                    Normalizzacaratteri = Normalizzacaratteri & carattere
                Case Else
                    Normalizzacaratteri = Normalizzacaratteri & "_"
            End Select

        Next
    End Function
    ''' <summary>
    ''' Copies code/description pairs from an Access table into the SQL table nometabellasql via
    ''' FWScriviTabellaCodDes. The default query reads nometabella directly; known names switch to a
    ''' specific query.
    ''' </summary>
    Private Sub ImportaTabellaCodDes(nometabella As String, nometabellasql As String, lbldescrizione As Label)
        Dim rstabusi As DataTable

        Dim nRecord As Long
        Dim Codice, desart As String
        Dim ind1, ind2, ind3 As String
        ind1 = ""
        ind2 = ""
        ind3 = ""
        Dim strsql As String = "Select codice,descrizione  from " & nometabella & " where descrizione > '0'  order by descrizione"
        ' An empty target name means the SQL table has the same name as the Access one.
        If nometabellasql = "" Then nometabellasql = nometabella
        ' Marks, rooms and tables are rows of MULTICODICI told apart by Gruppo. These name tests
        ' are exact and case-sensitive, unlike the RISTO_CATEG test below.
        If nometabella = "[MARCHE]" Then
            strsql = "Select codice,descrizione  from MULTICODICI where Gruppo='MAR' and descrizione > '0'  order by descrizione"

        End If
        If nometabella = "[SALE]" Then
            strsql = "Select codice,descrizione  from MULTICODICI where Gruppo='SAL' and descrizione > '0'  order by descrizione"

        End If
        If nometabella = "TAVOLI" Then
            strsql = "Select codice,descrizione,sala  from MULTICODICI where Gruppo='TAV' and descrizione > '0'  order by descrizione"

        End If
        If nometabella = "[DEPOSITI]" Then
            strsql = "Select *  from DEPOSITI Where descrizione > '0'  order by descrizione"

        End If
        ' The category query selects every column with Settore1=1, so it still needs columns named
        ' codice and descrizione for the loop to read.
        If nometabella.ToUpper = "[RISTO_CATEG]" Then
            strsql = "Select *  from RISTO_CATEG Where Settore1=1  "

        End If
        rstabusi = LeggiTabellaAccess(lbldatabaseDream.Text, strsql)
        'lettura tabusi start
        Dim TotRecord As Long

        TotRecord = rstabusi.Rows.Count
        pbarCatmerce.Minimum = 0
        pbarCatmerce.Maximum = TotRecord
        ' ind1 to ind3 keep their values across rows. They are filled only for DEPOSITI (three
        ' address lines) and TAVOLI (ind1 = room), and stay "" for every other table.
        For Each rwtab As DataRow In rstabusi.Rows
            nRecord += 1
            Codice = rwtab("codice").ToString
            desart = rwtab("descrizione").ToString
            If nometabella = "[DEPOSITI]" Then
                ind1 = rwtab("indirizzo1").ToString
                ind2 = rwtab("Indirizzo2").ToString
                ind3 = rwtab("Indirizzo3").ToString
            End If
            If nometabella = "TAVOLI" Then
                ind1 = rwtab("Sala").ToString
            End If

            lbldescrizione.Text = desart
            lbldescrizione.Refresh()
            ' A failed write shows the description and the loop continues with the next row.
            If Not FWScriviTabellaCodDes(nometabellasql, Codice, desart, ind1, ind2, ind3) Then
                MsgBox("Errore Scrivendo = " & desart)
            End If
            ' pbarCatmerce is shared by every lookup import, so it restarts from 0 for each table.
            pbarCatmerce.Value = nRecord
            pbarCatmerce.ResetText()

        Next
        pbarCatmerce.Maximum = TotRecord

    End Sub
    ''' <summary>
    ''' Copies movement-reason rows column by column as strings into the SQL table through
    ''' FWScriviTabellaCAUMOV. Null columns arrive as empty strings, and any missing column name
    ''' throws.
    ''' </summary>
    Private Sub ImportaTabellaCaumov(nometabella As String, nometabellasql As String, lbldescrizione As Label)
        Dim rstabusi As DataTable

        Dim nRecord As Long
        Dim Codice, desart, OpQtaentrata, OpQtauscite, Opqtaordinate, Opqtaimpegnate As String
        Dim Opvalentrate, Opvaluscito, Opultprezzo, Opultcosto, Opdeposito1, Opdeposito2, Opdeposito3, TipoSoggetto, OpQtainiz, OpValInizi, CAUMOV2 As String
        Dim DESCREXT As String

        Dim strsql As String = "Select *  from " & nometabella & " where descrizione > '0'  order by descrizione"
        If nometabellasql = "" Then nometabellasql = nometabella
        rstabusi = LeggiTabellaAccess(lbldatabaseDream.Text, strsql)
        'lettura tabusi start
        Dim TotRecord As Long

        TotRecord = rstabusi.Rows.Count
        pbarCatmerce.Minimum = 0
        pbarCatmerce.Maximum = TotRecord
        For Each rwtab As DataRow In rstabusi.Rows
            nRecord += 1
            Codice = rwtab("codice").ToString
            desart = rwtab("descrizione").ToString
            OpQtaentrata = rwtab("OpQtaentrata").ToString
            OpQtauscite = rwtab("OpQtauscite").ToString
            Opqtaordinate = rwtab("Opqtaordinate").ToString
            Opqtaimpegnate = rwtab("Opqtaimpegnate").ToString
            Opvalentrate = rwtab("Opvalentrate").ToString
            Opvaluscito = rwtab("Opvaluscito").ToString
            Opultprezzo = rwtab("Opultprezzo").ToString
            Opultcosto = rwtab("Opultcosto").ToString
            TipoSoggetto = rwtab("Tiposoggetto").ToString
            Opdeposito1 = rwtab("Opdeposito1").ToString
            Opdeposito2 = rwtab("Opdeposito2").ToString
            Opdeposito3 = rwtab("Opdeposito3").ToString
            OpQtainiz = rwtab("OpQtainiz").ToString
            OpValInizi = rwtab("OpValInizi").ToString
            CAUMOV2 = rwtab("CAUMOV2").ToString
            DESCREXT = rwtab("DESCREXT").ToString

            lbldescrizione.Text = desart
            lbldescrizione.Refresh()
            If Not FWScriviTabellaCAUMOV(nometabellasql, Codice, desart, OpQtaentrata, OpQtauscite, Opqtaordinate, Opqtaimpegnate, Opvalentrate, Opvaluscito, Opultprezzo, Opultcosto, TipoSoggetto, Opdeposito1, Opdeposito2, Opdeposito3, OpQtainiz, OpValInizi, CAUMOV2, DESCREXT) Then
                MsgBox("Errore Scrivendo = " & desart)
            End If
            pbarCatmerce.Value = nRecord
            pbarCatmerce.ResetText()

        Next
        pbarCatmerce.Maximum = TotRecord


    End Sub
    ''' <summary>
    ''' Reads ASPBENI rows into nometabellasql whatever nometabella says. It updates the description
    ''' label without Refresh, so the label may not repaint until the loop ends.
    ''' </summary>
    Private Sub ImportaFinitureArticoli(nometabella As String, nometabellasql As String, lbldescrizione As Label)

        Dim Codice, descrizione As String

        If nometabellasql = "" Then nometabellasql = nometabella
        Dim rstabfinart As DataTable
        rstabfinart = LeggiTabellaAccess(lbldatabaseDream.Text, "Select codice,descrizione  from ASPBENI where descrizione > '0' and codice=>'A'  order by descrizione")

        For Each rwtabfinit As DataRow In rstabfinart.Rows
            Codice = rwtabfinit("codice").ToString
            descrizione = rwtabfinit("descrizione").ToString

            lbldescrizione.Text = descrizione

            If Not FWScriviTabellaCodDes(nometabellasql, Codice, descrizione, "", "", "") Then
                MsgBox("Errore Scrivendo = " & descrizione)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Deletes every SQL category before reimporting. If the import stops partway, the table holds
    ''' only the rows written so far.
    ''' </summary>
    Private Sub AggiornaCatmerce()
        'aggiornacatmerce
        FWEseguiQuerySql(Fwstrconn, "Delete from Catmerce")
        ' The bracketed name is matched case-insensitively to select the RISTO_CATEG query with
        ' Settore1=1.
        ImportaTabellaCodDes("[Risto_Categ]", "Catmerce", lblcatmerce)

    End Sub
    Private Sub AggiornaSale()
        'aggiornaSale
        FWEseguiQuerySql(Fwstrconn, "Delete from Sale")
        ImportaTabellaCodDes("[SALE]", "Sale", lblSale)

    End Sub
    Private Sub AggiornaTavoli()
        ' Same delete-then-refill pattern; the table name without brackets selects the MULTICODICI
        ' 'TAV' query, which also carries the room.
        FWEseguiQuerySql(Fwstrconn, "Delete from Tavoli")
        ImportaTabellaCodDes("TAVOLI", "TAVOLI", lblTavoli)

    End Sub

    ''' <summary>
    ''' The connection string and flag passed here do not change the Access query or the target
    ''' table, so the import always covers all articles.
    ''' </summary>
    Private Sub AggiornaArticoli()

        'aggiornaarticoli
        ImportaArticoli(Fwstrconn, False)
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is attached or called elsewhere.
    ''' </summary>
    Private Sub CmdArticoli_Click(sender As Object, e As EventArgs)
        'aggiornaarticoli
        AggiornaArticoli()

    End Sub
    Private Sub CmdCatmerce_Click(sender As Object, e As EventArgs)
        'aggiornacatmerce
        AggiornaCatmerce()
    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Starts the full transfer on the UI thread, so the form stays busy until inviaDati finishes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        inviaDati()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub
End Class
