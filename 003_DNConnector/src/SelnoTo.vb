' Copies master data, stock movements and open entries between Access (Jet) database files and a
' SQL Server database, writing per-record outcomes to message boxes or a log file. The FW writers
' open their own SqlConnection from a connection string or from dichiarazioni.Fwstrconn. The
' DreamWeb_Scrivi and Access writers work on a connection the caller has already opened and leave
' it open. Two loaders drive row-by-row transfers: DreamWEB_ImportaMovmag reads Access movements
' and inserts each through DreamWeb_ScriviMovmag, and RiceviMovMag clears target rows with
' ACCESSEseguiQuery and then writes SQL Server movements through Access_ScriviMovMAg.
' GetPartiteList builds the list that FWScriviPartite writes one entry at a time, and the log
' path, error flag and connection string shared across calls live in dichiarazioni.
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Every member is a module member, so callers invoke it without an instance; the state shared
''' between calls (log file name, error flag, default connection string) is kept in dichiarazioni,
''' not here.
''' </summary>
Module SelnoTo

    ''' <summary>
    ''' Inserts one row into Piacon on a connection of its own and returns True only when
    ''' ExecuteNonQuery completes. An error inside the inner Try becomes False, raises
    ''' dichiarazioni.Verificatierrori and is logged. A failure of Open is outside that Try, so it
    ''' reaches the caller after the Finally has disposed the connection, and no log line is
    ''' written.
    ''' </summary>
    Public Function FWScriviCliente(StringaConnessione As String, mastro As String, codice As String, ragsoc As String, denominazione As String, indirizzo As String, cap As String, citta As String, provincia As String, partitaiva As String, codfisc As String, area As String, banca As String, pagamento As String, iva As String, listino As Integer, sconto1 As Integer, sconto2 As Integer, fido As Long, telefono As String, telefono2 As String, fax As String, email As String, tiposogg As String, codage As String, Rifconto As String, disattivato As Boolean, Username As String, passw As String, CodiceinPantawin As String, MyAppID As String) As Boolean

        Dim myres As Boolean = False

        Dim myStringa As String
        ' saved is the outcome text for the log line: it stays "OK" on success and becomes
        ' "Errore! " followed by the exception message on failure.
        Dim saved As String = "OK"

        ' Declared before the Try so the Finally can dispose it whichever step fails.
        Dim con As New SqlClient.SqlConnection
        Try

            con.ConnectionString = StringaConnessione
            con.Open()

            Dim scmd As New SqlClient.SqlCommand()
            scmd.Connection = con
            ' A CommandTimeout of 0 lets the insert wait without a time limit instead of the
            ' default timeout.
            scmd.CommandTimeout = 0

            ' The VALUES list must keep the order of the column list; SqlClient matches parameters
            ' by name, so the order of the Parameters.Add calls below is free, but each
            ' placeholder here needs one parameter.
            scmd.CommandText = "INSERT INTO Piacon   (mastro,  codice,  ragsoc,  denominazione,  indirizzo,  cap,  citta,  provincia,  partitaiva,  codfisc,  area,  banca,  pagamento,  iva,  listino,  sconto1,  sconto2,  fido,  telefono1,  telefono2,  fax,  email,  tiposogg,  codage, rifconto, disattivato,
                                   username, password, CodiceinPantawin, ApplicationId) " &
               " VALUES  (@mastro,  @codice,  @ragsoc,  @denominazione,  @indirizzo,  @cap,  @citta,  @provincia, @partitaiva,  @codfisc,  @area, @banca, @pagamento,  @iva,  @listino,  @sconto1,  @sconto2,  @fido,  @telefono,  @telefono2,  @fax,  @email,  @tiposogg,  @codage,@rifconto, @disattivato, 
                                   @username, @passw, @CodiceinPantawin, @ApplicationId) "


            Try
                If codice = "1316" Then
                    Dim uu As Integer = 999
                End If

                ' ragsoc is cut to at most 30 characters before binding, e.g. a 45-character name
                ' keeps its first 30 and a 20-character one passes unchanged. The log line later
                ' shows this truncated value. A Nothing ragsoc raises on Length and is handled by
                ' the catch below.
                myStringa = ragsoc
                If myStringa.Length > 30 Then
                    ragsoc = myStringa.Substring(0, 30)
                Else
                    ragsoc = myStringa
                End If

                ' indirizzo is capped at 40 characters the same way; a 40-character address is
                ' kept whole because the test is strictly greater than.
                myStringa = indirizzo
                If myStringa.Length > 40 Then
                    indirizzo = myStringa.Substring(0, 40)
                Else
                    indirizzo = myStringa
                End If

                scmd.Parameters.Add("@mastro", SqlDbType.NVarChar).Value = mastro
                scmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = codice               'CODICE NON VA BENE, DEVE ESSERE IDCONTO LEGATO AL CODICE ENTE IN QUESTIONE
                scmd.Parameters.Add("@ragsoc", SqlDbType.NVarChar).Value = ragsoc
                scmd.Parameters.Add("@denominazione", SqlDbType.NVarChar).Value = denominazione
                scmd.Parameters.Add("@indirizzo", SqlDbType.NVarChar).Value = indirizzo
                scmd.Parameters.Add("@cap", SqlDbType.NVarChar).Value = cap
                scmd.Parameters.Add("@citta", SqlDbType.NVarChar).Value = citta
                scmd.Parameters.Add("@provincia", SqlDbType.NVarChar).Value = provincia
                scmd.Parameters.Add("@partitaiva", SqlDbType.NVarChar).Value = partitaiva
                scmd.Parameters.Add("@codfisc", SqlDbType.NVarChar).Value = codfisc
                scmd.Parameters.Add("@area", SqlDbType.NVarChar).Value = area
                scmd.Parameters.Add("@banca", SqlDbType.NVarChar).Value = banca
                scmd.Parameters.Add("@pagamento", SqlDbType.NVarChar).Value = pagamento
                scmd.Parameters.Add("@iva", SqlDbType.NVarChar).Value = iva
                ' The price list number and both discounts are whole numbers bound as Int.
                scmd.Parameters.Add("@listino", SqlDbType.Int).Value = listino
                scmd.Parameters.Add("@sconto1", SqlDbType.Int).Value = sconto1
                scmd.Parameters.Add("@sconto2", SqlDbType.Int).Value = sconto2
                ' fido is a Long but bound as Int, so only values inside the 32-bit integer range
                ' can be sent; a larger amount makes the execution fail, and the catch turns that
                ' into False.
                scmd.Parameters.Add("@fido", SqlDbType.Int).Value = fido
                scmd.Parameters.Add("@telefono", SqlDbType.NVarChar).Value = telefono
                scmd.Parameters.Add("@telefono2", SqlDbType.NVarChar).Value = telefono2
                scmd.Parameters.Add("@fax", SqlDbType.NVarChar).Value = fax
                scmd.Parameters.Add("@email", SqlDbType.NVarChar).Value = email
                scmd.Parameters.Add("@tiposogg", SqlDbType.NVarChar).Value = tiposogg
                scmd.Parameters.Add("@codage", SqlDbType.NVarChar).Value = codage
                scmd.Parameters.Add("@Rifconto", SqlDbType.NVarChar).Value = Rifconto

                ' disattivato is stored as a bit: True as 1, False as 0.
                scmd.Parameters.Add("@disattivato", SqlDbType.Bit).Value = disattivato

                scmd.Parameters.Add("@username", SqlDbType.NVarChar).Value = Username
                scmd.Parameters.Add("@passw", SqlDbType.NVarChar).Value = passw
                scmd.Parameters.Add("@Codiceinpantawin", SqlDbType.NVarChar).Value = CodiceinPantawin
                scmd.Parameters.Add("@ApplicationID", SqlDbType.NVarChar).Value = MyAppID

                ' Reached only after every parameter has been bound; if it throws, myres stays
                ' False.
                scmd.ExecuteNonQuery()

                myres = True
            Catch ex As Exception
                myres = False
                ' The shared flag lets the caller see, at the end of a batch, that at least one
                ' record failed even though each call only returns a Boolean.
                dichiarazioni.Verificatierrori = True
                saved = "Errore! " & ex.Message
            End Try
        Finally
            ' Dispose also closes the connection when Open succeeded, and it runs before the log
            ' write so the log step never holds the connection.
            If (Not con Is Nothing) Then
                con.Dispose()
            End If
        End Try
        ' Logging is skipped while no log file name is set, so this writer can run before
        ' dichiarazioni.Nomefilelog is configured.
        If dichiarazioni.Nomefilelog Is Nothing Then

        Else
            ' Produces lines such as "14:05:09 Scrittura cliente Rec. = <name> -> OK", with the
            ' 24-hour time of the write.
            LogWrite(dichiarazioni.Nomefilelog, Format(Now(), "HH:mm:ss") & " Scrittura cliente Rec. = " & ragsoc & " -> " & saved)

        End If

        Return myres


    End Function

    ''' <summary>
    ''' Same Piacon insert without the CodiceinPantawin column and without the length caps on ragsoc
    ''' and indirizzo. The connection is opened only after all parameters are bound, errors are
    ''' shown in a message box instead of logged, and only SqlException is caught; any other
    ''' exception passes through the Finally to the caller.
    ''' </summary>
    Public Function FWScriviCliente_SOSPESO(StringaConnessione As String, mastro As String, codice As String, ragsoc As String, denominazione As String, indirizzo As String, cap As String, citta As String, provincia As String, partitaiva As String, codfisc As String, area As String, banca As String, pagamento As String, iva As String, listino As Integer, sconto1 As Integer, sconto2 As Integer, fido As Long, telefono As String, telefono2 As String, fax As String, email As String, tiposogg As String, codage As String, Rifconto As String, disattivato As Boolean, Username As String, passw As String, ApplicationID As String) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = StringaConnessione
        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con

        scmd.CommandText = "INSERT INTO Piacon   (mastro,  codice,  ragsoc,  denominazione,  indirizzo,  cap,  citta,  provincia,  partitaiva,  codfisc,  area,  banca,  pagamento,  iva,  listino,  sconto1,  sconto2,  fido,  telefono1,  telefono2,  fax,  email,  tiposogg,  codage, rifconto, disattivato,
                                   username, password, applicationid ) " &
                        " VALUES  (@mastro,  @codice,  @ragsoc,  @denominazione,  @indirizzo,  @cap,  @citta,  @provincia, @partitaiva,  @codfisc,  @area, @banca, @pagamento,  @iva,  @listino,  @sconto1,  @sconto2,  @fido,  @telefono,  @telefono2,  @fax,  @email,  @tiposogg,  @codage,@rifconto, @disattivato, 
                                   @username, @passw, @applicationid) "
        Try
            If codice = "1779" Then
                Dim uu As Integer = 999
            End If
            scmd.Parameters.Add("@mastro", SqlDbType.NVarChar).Value = mastro
            scmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = codice               'CODICE NON VA BENE, DEVE ESSERE IDCONTO LEGATO AL CODICE ENTE IN QUESTIONE
            scmd.Parameters.Add("@ragsoc", SqlDbType.NVarChar).Value = ragsoc
            scmd.Parameters.Add("@denominazione", SqlDbType.NVarChar).Value = denominazione
            scmd.Parameters.Add("@indirizzo", SqlDbType.NVarChar).Value = indirizzo
            scmd.Parameters.Add("@cap", SqlDbType.NVarChar).Value = cap
            scmd.Parameters.Add("@citta", SqlDbType.NVarChar).Value = citta
            scmd.Parameters.Add("@provincia", SqlDbType.NVarChar).Value = provincia
            scmd.Parameters.Add("@partitaiva", SqlDbType.NVarChar).Value = partitaiva
            scmd.Parameters.Add("@codfisc", SqlDbType.NVarChar).Value = codfisc
            scmd.Parameters.Add("@area", SqlDbType.NVarChar).Value = area
            scmd.Parameters.Add("@banca", SqlDbType.NVarChar).Value = banca
            scmd.Parameters.Add("@pagamento", SqlDbType.NVarChar).Value = pagamento
            scmd.Parameters.Add("@iva", SqlDbType.NVarChar).Value = iva
            scmd.Parameters.Add("@listino", SqlDbType.Int).Value = listino
            scmd.Parameters.Add("@sconto1", SqlDbType.Int).Value = sconto1
            scmd.Parameters.Add("@sconto2", SqlDbType.Int).Value = sconto2
            scmd.Parameters.Add("@fido", SqlDbType.Int).Value = fido
            scmd.Parameters.Add("@telefono", SqlDbType.NVarChar).Value = telefono
            scmd.Parameters.Add("@telefono2", SqlDbType.NVarChar).Value = telefono2
            scmd.Parameters.Add("@fax", SqlDbType.NVarChar).Value = fax
            scmd.Parameters.Add("@email", SqlDbType.NVarChar).Value = email
            scmd.Parameters.Add("@tiposogg", SqlDbType.NVarChar).Value = tiposogg
            scmd.Parameters.Add("@codage", SqlDbType.NVarChar).Value = codage
            scmd.Parameters.Add("@Rifconto", SqlDbType.NVarChar).Value = Rifconto

            scmd.Parameters.Add("@disattivato", SqlDbType.Bit).Value = disattivato

            scmd.Parameters.Add("@username", SqlDbType.NVarChar).Value = Username
            scmd.Parameters.Add("@passw", SqlDbType.NVarChar).Value = passw
            scmd.Parameters.Add("@ApplicationID", SqlDbType.NVarChar).Value = ApplicationID
            ' Open sits inside the Try, so a connection failure, being a SqlException, is shown
            ' and returns False just like an insert failure.
            con.Open()

            scmd.ExecuteNonQuery()
            myres = True
            ' Close runs on each path and again in the Finally; closing an already closed
            ' SqlConnection is allowed and does nothing.
            con.Close()
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)
            con.Close()
            myres = False
            Return myres
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes one article row on a connection the caller has opened and still owns; the function
    ''' neither opens nor closes it. modo "I" inserts; any other value updates the row whose Codart
    ''' equals codart, so an update for a code not in the table affects no rows and still returns
    ''' True.
    ''' </summary>
    Public Function DreamWeb_ScriviArticolo(con As System.Data.SqlClient.SqlConnection, modo As String, codart As String, desart As String, unmis As String, aliva As String, catmerce As String, codean As String, ragsta As String, note As String, marca As String, prezzo1 As Single, prezzo2 As Single, prezzo3 As Single, prezzo4 As Single, prezzo5 As Single, prezzo6 As Single, prezzo7 As Single, prezzo8 As Single, prezzo9 As Single, ultimocosto As Single, dataultcar As String, datainsvar As String, fornitore As String, flg_attivoweb As Boolean, Flg_Disattivato As Boolean, IDcodart As Long) As Boolean


        Dim strsql As String = ""
        Dim myres As Boolean = False

        If modo = "I" Then
            strsql = "INSERT INTO Articoli   (codart, desart, unmis, aliva, catmerce, codean, ragsta, note, marca, prezzo1, prezzo2, prezzo3, prezzo4, " &
               " prezzo5, prezzo6, prezzo7, " &
               "   prezzo8, prezzo9,  ultimocosto ,  dataultcar ,  datainsvar , fornitore, flg_attivoweb, Flg_Disattivato, ID_codart) " &
               " VALUES  (@codart, @desart, @unmis, @aliva , @catmerce, @codean, @ragsta, @note, @marca, @prezzo1, @prezzo2, @prezzo3, @prezzo4, @prezzo5, @prezzo6, @prezzo7, " &
               "   @prezzo8, @prezzo9,  @ultimocosto ,  @dataultcar ,  @datainsvar , @fornitore,  @flg_attivoweb, @Flg_Disattivato, @IdCodart) "
        Else
            ' The UPDATE sets codart to the same value it filters on, so the article code cannot
            ' be changed through this path; ID_codart is overwritten from IDcodart.
            strsql = "UPDATE ARTICOLI SET  codart=@codart, desart=@desart, unmis=@unmis, aliva=@aliva , catmerce=@catmerce, codean=@codean, ragsta=@ragsta, note=@note, marca=@marca, " &
             " prezzo1=@prezzo1, prezzo2=@prezzo2, prezzo3=@prezzo3, prezzo4=@prezzo4, prezzo5=@prezzo5, prezzo6=@prezzo6, prezzo7=@prezzo7, " &
             "   prezzo8=@prezzo8, prezzo9=@prezzo9,  ultimocosto=@ultimocosto ,  dataultcar=@dataultcar , datainsvar=@datainsvar , fornitore=@fornitore, flg_attivoweb=@flg_attivoweb, flg_disattivato=@flg_Disattivato, " &
             " ID_codart=@IDcodart " &
             "  WHERE Codart = @codart"


        End If

        Try

            Dim scmd As New SqlClient.SqlCommand(strsql, con)

            scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
            scmd.Parameters.Add("@desart", SqlDbType.NVarChar).Value = desart
            scmd.Parameters.Add("@unmis", SqlDbType.NVarChar).Value = unmis
            scmd.Parameters.Add("@aliva", SqlDbType.NVarChar).Value = aliva
            scmd.Parameters.Add("@catmerce", SqlDbType.NVarChar).Value = catmerce
            scmd.Parameters.Add("@codean", SqlDbType.NVarChar).Value = codean
            scmd.Parameters.Add("@ragsta", SqlDbType.NVarChar).Value = ragsta
            scmd.Parameters.Add("@note", SqlDbType.NVarChar).Value = note
            scmd.Parameters.Add("@marca", SqlDbType.NVarChar).Value = marca
            ' The nine prices and the last cost are Single values bound as SQL real, which is also
            ' single precision, so no narrowing happens on the way.
            scmd.Parameters.Add("@prezzo1", SqlDbType.Real).Value = prezzo1
            scmd.Parameters.Add("@prezzo2", SqlDbType.Real).Value = prezzo2
            scmd.Parameters.Add("@prezzo3", SqlDbType.Real).Value = prezzo3
            scmd.Parameters.Add("@prezzo4", SqlDbType.Real).Value = prezzo4
            scmd.Parameters.Add("@prezzo5", SqlDbType.Real).Value = prezzo5
            scmd.Parameters.Add("@prezzo6", SqlDbType.Real).Value = prezzo6
            scmd.Parameters.Add("@prezzo7", SqlDbType.Real).Value = prezzo7
            scmd.Parameters.Add("@prezzo8", SqlDbType.Real).Value = prezzo8
            scmd.Parameters.Add("@prezzo9", SqlDbType.Real).Value = prezzo9
            scmd.Parameters.Add("@ultimocosto", SqlDbType.Real).Value = ultimocosto
            ' An empty date string becomes 01/01/1900, which reads the same in day-first and
            ' month-first order; any other text is bound as is and must convert to a date when the
            ' command runs.
            If Len(dataultcar) = 0 Then dataultcar = "01/01/1900"
            scmd.Parameters.Add("@dataultcar", SqlDbType.Date).Value = dataultcar
            If Len(datainsvar) = 0 Then datainsvar = "01/01/1900"
            scmd.Parameters.Add("@Datainsvar", SqlDbType.Date).Value = datainsvar
            scmd.Parameters.Add("@Fornitore", SqlDbType.NVarChar).Value = fornitore
            scmd.Parameters.Add("@flg_attivoweb", SqlDbType.Bit).Value = flg_attivoweb
            scmd.Parameters.Add("@flg_Disattivato", SqlDbType.Bit).Value = Flg_Disattivato
            ' IDcodart is a Long bound as BigInt, so its whole 64-bit range can be stored.
            scmd.Parameters.Add("@IDcodart", SqlDbType.BigInt).Value = IDcodart


            scmd.ExecuteNonQuery()
            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException
            ' Only SqlException is caught: it is shown, nothing is logged, the shared error flag
            ' is left untouched, and the result is False. Other exceptions reach the caller.
            MsgBox(ex.Message)

            myres = False
            Return myres
        End Try


    End Function

    ''' <summary>
    ''' Inserts a link between an article, a barcode and an account into Artforn on the caller's
    ''' open connection. Only modo "I" builds a statement.
    ''' </summary>
    Public Function DreamWeb_ScriviArtforn(con As System.Data.SqlClient.SqlConnection, modo As String, codart As String, barcode As String, codconto As String) As Boolean


        Dim strsql As String = ""
        Dim myres As Boolean = False

        If modo = "I" Then
            strsql = "INSERT INTO Artforn   (codart, barcode, Codconto)  VALUES  (@codart, @barcode, @codconto) "
        Else


        End If

        Try

            Dim scmd As New SqlClient.SqlCommand(strsql, con)


            ' All three values are bound as NVarChar, so a barcode keeps its leading zeros.
            scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
            scmd.Parameters.Add("@barcode", SqlDbType.NVarChar).Value = barcode
            scmd.Parameters.Add("@codconto", SqlDbType.NVarChar).Value = codconto


            scmd.ExecuteNonQuery()
            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)


            myres = False
            Return myres
        End Try

    End Function


    ''' <summary>
    ''' Inserts one agent into Agenti on a short-lived connection of its own, opened after the
    ''' parameters are bound and closed on every path. Only modo "I" builds a statement; for other
    ''' values a message box is shown first.
    ''' </summary>
    Public Function FWScriviAGENTE(Stringaconnessione As String, modo As String, codage As String, NomeAge As String, UserName As String, Passw As String, Email As String, IsAdmin As Boolean) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False

        con.ConnectionString = Stringaconnessione

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con
        If modo = "I" Then
            scmd.CommandText = "INSERT INTO Agenti   (codage, nomeAge, UserName, Password,  Email,IsAdmin)  VALUES  (@codage, @nomeAge, @UserName, @Password ,  @Email, @IsAdmin) "
        Else
            MsgBox("Modo FwScrivi Articolo non gestito")

        End If
        Try
            scmd.Parameters.Add("@codage", SqlDbType.NVarChar).Value = codage
            scmd.Parameters.Add("@nomeAge", SqlDbType.NVarChar).Value = NomeAge
            scmd.Parameters.Add("@UserName", SqlDbType.NVarChar).Value = UserName
            scmd.Parameters.Add("@Password", SqlDbType.NVarChar).Value = Passw
            scmd.Parameters.Add("@eMAIL", SqlDbType.NVarChar).Value = Email
            scmd.Parameters.Add("@IsAdmin", SqlDbType.Real).Value = IsAdmin

            ' Opening inside the Try makes a connection failure return False with a message box,
            ' the same as an insert failure.
            con.Open()

            scmd.ExecuteNonQuery()
            myres = True
            con.Close()
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)
            con.Close()
            myres = False
            Return myres
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Adds one image reference, made of article code, description and url, to Articoli_immagini.
    ''' The Using block disposes the connection when it ends, including on error. Insert errors are
    ''' caught and go to the log line and the shared error flag; an Open failure is outside that Try
    ''' and reaches the caller without a log entry.
    ''' </summary>
    Public Function FWScriviArticolo_Immagini(StringaConnessione As String, modo As String, codart As String, desart As String, url As String) As Boolean

        Dim myres As Boolean = False

        Dim saved As String = "OK"


        Using con As New SqlClient.SqlConnection
            con.ConnectionString = StringaConnessione
            con.Open()


            Dim scmd As New SqlClient.SqlCommand()
            scmd.Connection = con
            scmd.CommandTimeout = 0

            If modo = "I" Then
                scmd.CommandText = "INSERT INTO Articoli_immagini   (codart, descrizione, url)  VALUES  (@codart, @descrizione, @url) "
            Else
                MsgBox("Modo FwScrivi Articolo non gestito")

            End If

            Try

                scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
                scmd.Parameters.Add("@descrizione", SqlDbType.NVarChar).Value = desart
                scmd.Parameters.Add("@url", SqlDbType.NVarChar).Value = url
                ' The article description is stored in the descrizione column.
                scmd.ExecuteNonQuery()

                myres = True
            Catch ex As Exception
                saved = ex.Message
                myres = False
                dichiarazioni.Verificatierrori = True
            End Try
        End Using
        ' The log line is written on each call that gets past Open, success or failure, after the
        ' connection has been disposed.
        LogWrite(dichiarazioni.Nomefilelog, Format(Now(), "HH:mm:ss") & " Scrittura artimg Rec. = " & codart & " -> " & saved)

        Return myres


    End Function
    ''' <summary>
    ''' Inserts a code and description into the table named by nometabella, using
    ''' dichiarazioni.Fwstrconn. The table name is part of the statement text and must name an
    ''' existing table; only the values travel as parameters. DEPOSITI also stores the three address
    ''' lines and TAVOLI stores Indirizzo1 as Idsala; for any other table the address arguments are
    ''' ignored.
    ''' </summary>
    Public Function FWScriviTabellaCodDes(nometabella As String, codice As String, descrizione As String, Indirizzo1 As String, Indirizzo2 As String, Indirizzo3 As String) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = dichiarazioni.Fwstrconn

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con
        Dim mystring As String = "INSERT INTO  " & nometabella & " ( codice, descrizione )  " &
                                "VALUES (@codice, @descrizione)"
        ' The statement and the parameter set are chosen by the same tests on nometabella, so the
        ' two blocks must change together: each extra placeholder needs its own parameter.
        If nometabella = "DEPOSITI" Then
            mystring = "INSERT INTO  " & nometabella & " ( codice, descrizione, Indirizzo1, Indirizzo2, Indirizzo3 )  " &
                                "VALUES (@codice, @descrizione,  @Indirizzo1, @Indirizzo2, @Indirizzo3)"

        End If

        If nometabella = "TAVOLI" Then
            mystring = "INSERT INTO  " & nometabella & " ( codice, descrizione, Idsala )  " &
                                "VALUES (@codice, @descrizione,  @Idsala)"

        End If


        scmd.CommandText = mystring
        Try
            scmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = codice
            scmd.Parameters.Add("@descrizione", SqlDbType.NVarChar).Value = descrizione
            If nometabella = "DEPOSITI" Then
                scmd.Parameters.Add("@Indirizzo1", SqlDbType.NVarChar).Value = Indirizzo1
                scmd.Parameters.Add("@Indirizzo2", SqlDbType.NVarChar).Value = Indirizzo2
                scmd.Parameters.Add("@Indirizzo3", SqlDbType.NVarChar).Value = Indirizzo3
            ElseIf nometabella = "TAVOLI" Then
                ' For TAVOLI the first address argument carries the room id, e.g. ("TAVOLI", "T1",
                ' "Tavolo 1", "2", "", "") stores Idsala = "2".
                scmd.Parameters.Add("@Idsala", SqlDbType.NVarChar).Value = Indirizzo1

            End If

            ' The connection is opened only here and closed in the Finally on every path,
            ' including both Return statements.
            con.Open()

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)

            myres = False
            Return myres
        Finally
            con.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts one movement-cause row into the named table: code, description and sixteen further
    ''' fields, all passed and bound as text. The connection comes from dichiarazioni.Fwstrconn and
    ''' is closed in the Finally; only SqlException is caught and shown.
    ''' </summary>
    Public Function FWScriviTabellaCAUMOV(nometabella As String, codice As String, descrizione As String, OpQtaentrata As String, OpQtauscite As String, Opqtaordinate As String, Opqtaimpegnate As String, Opvalentrate As String, Opvaluscito As String, Opultprezzo As String, Opultcosto As String, Tiposoggetto As String, Opdeposito1 As String, Opdeposito2 As String, Opdeposito3 As String, OpQtainiz As String, OpValInizi As String, CAUMOV2 As String, DESCREXT As String) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = dichiarazioni.Fwstrconn

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con

        scmd.CommandText = "INSERT INTO  " & nometabella & " ( codice, descrizione,  OpQtaentrata , OpQtauscite , " &
        " Opqtaordinate ,  Opqtaimpegnate ,  Opvalentrate , Opvaluscito , " &
        " Opultprezzo ,  Opultcosto ,  Tiposoggetto , Opdeposito1 , " &
        " Opdeposito2 ,  Opdeposito3 ,  OpQtainiz ,  OpValInizi , CAUMOV2 ,  DESCREXT  ) " &
                                                " VALUES  ( @codice, @descrizione,  @OpQtaentrata , @OpQtauscite , " &
        " @Opqtaordinate ,  @Opqtaimpegnate , @Opvalentrate , @Opvaluscito , " &
        " @Opultprezzo ,  @Opultcosto ,  @Tiposoggetto , @Opdeposito1 , @Opdeposito2 , " &
        " @Opdeposito3 ,  @OpQtainiz ,  @OpValInizi , @CAUMOV2 ,  @DESCREXT  ) "

        Try
            ' Each of the eighteen placeholders gets one NVarChar parameter; adding a column means
            ' extending the column list, the VALUES list and this block together.
            scmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = codice
            scmd.Parameters.Add("@descrizione", SqlDbType.NVarChar).Value = descrizione
            scmd.Parameters.Add("@OpQtaentrata", SqlDbType.NVarChar).Value = OpQtaentrata
            scmd.Parameters.Add("@OpQtauscite", SqlDbType.NVarChar).Value = OpQtauscite
            scmd.Parameters.Add("@Opqtaordinate", SqlDbType.NVarChar).Value = Opqtaordinate
            scmd.Parameters.Add("@Opqtaimpegnate", SqlDbType.NVarChar).Value = Opqtaimpegnate
            scmd.Parameters.Add("@Opvalentrate", SqlDbType.NVarChar).Value = Opvalentrate
            scmd.Parameters.Add("@Opvaluscito", SqlDbType.NVarChar).Value = Opvaluscito
            scmd.Parameters.Add("@Opultprezzo", SqlDbType.NVarChar).Value = Opultprezzo
            scmd.Parameters.Add("@Opultcosto", SqlDbType.NVarChar).Value = Opultcosto
            scmd.Parameters.Add("@Tiposoggetto", SqlDbType.NVarChar).Value = Tiposoggetto
            scmd.Parameters.Add("@Opdeposito1", SqlDbType.NVarChar).Value = Opdeposito1
            scmd.Parameters.Add("@Opdeposito2", SqlDbType.NVarChar).Value = Opdeposito2
            scmd.Parameters.Add("@Opdeposito3", SqlDbType.NVarChar).Value = Opdeposito3
            scmd.Parameters.Add("@OpQtainiz", SqlDbType.NVarChar).Value = OpQtainiz
            scmd.Parameters.Add("@OpValInizi", SqlDbType.NVarChar).Value = OpValInizi
            scmd.Parameters.Add("@CAUMOV2", SqlDbType.NVarChar).Value = CAUMOV2
            scmd.Parameters.Add("@DESCREXT", SqlDbType.NVarChar).Value = DESCREXT

            con.Open()

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)

            myres = False
            Return myres
        Finally
            con.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts an (id, codart, codice) row into the named table using dichiarazioni.Fwstrconn. A
    ''' SqlException only turns into False: no message box, no log line and no error flag.
    ''' </summary>
    Public Function FWScriviTabellaArticoliMarche(nometabella As String, id As Long, codart As String, codice As String) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = dichiarazioni.Fwstrconn

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con
        Dim mystring As String = "INSERT INTO  " & nometabella & " ( id, codart, codice )  " &
                                "VALUES (@id, @codart,  @codice)"

        scmd.CommandText = mystring
        Try
            ' id is a Long but bound as Int, so only values inside the 32-bit integer range can be
            ' sent.
            scmd.Parameters.Add("@id", SqlDbType.Int).Value = id
            scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
            scmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = codice
            con.Open()

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException

            myres = False
            Return myres
        Finally
            con.Close()
        End Try

    End Function

    ''' <summary>
    ''' Overload with an explicit connection string that inserts (codart, sigla) into the named
    ''' table and shows a message box on a SqlException. The compiler tells it from the other
    ''' overload by the second parameter: String here, Long there.
    ''' </summary>
    Public Function FWScriviTabellaArticoliMarche(StringaConn As String, nometabella As String, codart As String, sigla As String) As Boolean
        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = StringaConn

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con
        Dim mystring As String = "INSERT INTO  " & nometabella & " ( codart, sigla )  " &
                                "VALUES (@codart , @sigla)"

        scmd.CommandText = mystring
        Try

            scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
            scmd.Parameters.Add("@sigla", SqlDbType.NVarChar).Value = sigla

            con.Open()

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)

            myres = False
            Return myres
        Finally
            con.Close()
        End Try
    End Function


    ''' <summary>
    ''' Tells whether TabArticoli holds codart, on its own connection from dichiarazioni.Fwstrconn.
    ''' It reads every matching row, keeps the last Codart value with NULL read as "0", and returns
    ''' True only if that value equals codart. E.g. "A10" with a row "A10" gives True; no rows leave
    ''' the value empty, so "A10" gives False while an empty codart gives True. Any exception shows
    ''' a message box and returns False.
    ''' </summary>
    Public Function EsisteArticolo(codart As String) As Boolean
        Dim vero As Boolean
        Dim strsql As String = "select Codart from TabArticoli where Codart=@codice"
        Try
            Dim con As New SqlConnection(dichiarazioni.Fwstrconn)

            Dim codicedaritornare As String = ""


            con.Open()
            Dim cmd As New SqlCommand(strsql, con)

            cmd.Parameters.AddWithValue("@codice", codart)

            Dim reader As SqlDataReader
            reader = cmd.ExecuteReader()

            ' Every matching row is read and only the last one counts; when Codart is unique that
            ' is the single match.
            If reader.HasRows = True Then
                While (reader.Read())
                    If IsDBNull(reader(0)) = False Then
                        codicedaritornare = CStr(reader(0))
                    Else
                        codicedaritornare = "0"
                    End If
                End While
            End If

            reader.Close()

            con.Close()
            ' vero keeps its default False when the codes differ.
            If codicedaritornare = codart Then vero = True : GoTo UscitaImmediata


        Catch ex As Exception
            MsgBox("Errore in EsisteArticolo " & strsql & ex.ToString)
            Return False
        End Try
UscitaImmediata:
        Return vero
    End Function

    ''' <summary>
    ''' Same existence test as EsisteArticolo, on a caller-supplied open connection and a table
    ''' whose name is placed into the query text; the connection is left open for the caller.
    ''' </summary>
    Public Function DreamWEB_EsisteArticolo(conn As System.Data.SqlClient.SqlConnection, Nometabella As String, codart As String) As Boolean
        Dim vero As Boolean
        Dim strsql As String = "select Codart from " & Nometabella & "  where Codart=@codice"
        Try

            Dim codicedaritornare As String = ""

            Dim cmd As New SqlCommand(strsql, conn)
            cmd.Parameters.AddWithValue("@codice", codart)

            Dim reader As SqlDataReader
            reader = cmd.ExecuteReader()

            If reader.HasRows = True Then
                While (reader.Read())
                    If IsDBNull(reader(0)) = False Then
                        codicedaritornare = CStr(reader(0))
                    Else
                        codicedaritornare = "0"
                    End If
                End While
            End If

            ' The reader must be closed before the same connection can run another command, since
            ' an open reader blocks it unless multiple active result sets are enabled.
            reader.Close()

            If codicedaritornare = codart Then vero = True : GoTo UscitaImmediata


        Catch ex As Exception
            MsgBox("Errore in DreamWeb_EsisteArticolo " & strsql & ex.ToString)
            Return False
        End Try
UscitaImmediata:
        Return vero
    End Function

    ''' <summary>
    ''' Inserts one article into Articoli together with the piece counts pezcon and pezban, on its
    ''' own connection. It mirrors the insert of DreamWeb_ScriviArticolo without the disattivato
    ''' flag, handles only modo "I", converts datainsvar through common.ConvertidatainformatoUSA,
    ''' and reports failures through the log and dichiarazioni.Verificatierrori. A failure in Open
    ''' escapes to the caller without a log line.
    ''' </summary>
    Public Function FWScriviArticolo(StringaConnessione As String, modo As String, codart As String, desart As String, unmis As String, aliva As String, catmerce As String, codean As String, ragsta As String, note As String, marca As String, prezzo1 As Single, prezzo2 As Single, prezzo3 As Single, prezzo4 As Single, prezzo5 As Single, prezzo6 As Single, prezzo7 As Single, prezzo8 As Single, prezzo9 As Single, ultimocosto As Single, dataultcar As String, datainsvar As String, fornitore As String, flg_attivoweb As Boolean, IDcodart As Long, Pezcon As Integer, pezban As Integer) As Boolean

        Dim myres As Boolean = False

        ' Holds the datainsvar value that is actually bound.
        Dim dateconvertite As String
        Dim saved As String = "OK"


        Dim con As New SqlClient.SqlConnection
        Try
            con.ConnectionString = StringaConnessione
            con.Open()


            Dim scmd As New SqlClient.SqlCommand()
            scmd.Connection = con
            scmd.CommandTimeout = 0
            If modo = "I" Then
                scmd.CommandText = "INSERT INTO Articoli   (codart, desart, unmis, aliva, catmerce, codean, ragsta, note, marca, prezzo1, prezzo2, prezzo3, prezzo4, " &
                  " prezzo5, prezzo6, prezzo7, " &
                  "   prezzo8, prezzo9,  ultimocosto ,  dataultcar ,  datainsvar , fornitore, flg_attivoweb, ID_codart, pezcon, pezban) " &
                  " VALUES  (@codart, @desart, @unmis, @aliva , @catmerce, @codean, @ragsta, @note, @marca, @prezzo1, @prezzo2, @prezzo3, @prezzo4, @prezzo5, @prezzo6, @prezzo7, " &
                  "   @prezzo8, @prezzo9,  @ultimocosto ,  @dataultcar ,  @datainsvar , @fornitore,  @flg_attivoweb, @IdCodart, @pezcon, @pezban) "
            Else
                MsgBox("Modo FwScrivi Articolo non gestito")

            End If

            Try

                scmd.Parameters.Add("@codart", SqlDbType.NVarChar).Value = codart
                scmd.Parameters.Add("@desart", SqlDbType.NVarChar).Value = desart
                scmd.Parameters.Add("@unmis", SqlDbType.NVarChar).Value = unmis
                scmd.Parameters.Add("@aliva", SqlDbType.NVarChar).Value = aliva
                scmd.Parameters.Add("@catmerce", SqlDbType.NVarChar).Value = catmerce
                scmd.Parameters.Add("@codean", SqlDbType.NVarChar).Value = codean
                scmd.Parameters.Add("@ragsta", SqlDbType.NVarChar).Value = ragsta
                scmd.Parameters.Add("@note", SqlDbType.NVarChar).Value = note
                scmd.Parameters.Add("@marca", SqlDbType.NVarChar).Value = marca
                scmd.Parameters.Add("@prezzo1", SqlDbType.Real).Value = prezzo1
                scmd.Parameters.Add("@prezzo2", SqlDbType.Real).Value = prezzo2
                scmd.Parameters.Add("@prezzo3", SqlDbType.Real).Value = prezzo3
                scmd.Parameters.Add("@prezzo4", SqlDbType.Real).Value = prezzo4
                scmd.Parameters.Add("@prezzo5", SqlDbType.Real).Value = prezzo5
                scmd.Parameters.Add("@prezzo6", SqlDbType.Real).Value = prezzo6
                scmd.Parameters.Add("@prezzo7", SqlDbType.Real).Value = prezzo7
                scmd.Parameters.Add("@prezzo8", SqlDbType.Real).Value = prezzo8
                scmd.Parameters.Add("@prezzo9", SqlDbType.Real).Value = prezzo9
                scmd.Parameters.Add("@ultimocosto", SqlDbType.Real).Value = ultimocosto
                ' dataultcar is bound as entered; an empty value becomes 01/01/1900, which is the
                ' same in either day and month order.
                If Len(dataultcar) = 0 Then dataultcar = "01/01/1900"
                scmd.Parameters.Add("@dataultcar", SqlDbType.Date).Value = dataultcar
                ' Only datainsvar goes through common.ConvertidatainformatoUSA. Its empty
                ' placeholder is written year first, so it does not depend on day and month order.
                If Len(datainsvar) = 0 Then
                    dateconvertite = "1900/01/01"
                Else
                    dateconvertite = common.ConvertidatainformatoUSA(datainsvar)
                End If

                scmd.Parameters.Add("@Datainsvar", SqlDbType.Date).Value = dateconvertite
                scmd.Parameters.Add("@Fornitore", SqlDbType.NVarChar).Value = fornitore
                scmd.Parameters.Add("@flg_attivoweb", SqlDbType.Real).Value = flg_attivoweb
                ' IDcodart goes to ID_codart as BigInt, while pezcon and pezban are 32-bit Int.
                scmd.Parameters.Add("@IDcodart", SqlDbType.BigInt).Value = IDcodart
                scmd.Parameters.Add("@pezcon", SqlDbType.Int).Value = Pezcon
                scmd.Parameters.Add("@pezban", SqlDbType.Int).Value = pezban

                scmd.ExecuteNonQuery()

                myres = True
            Catch ex As Exception
                myres = False
                saved = ex.Message
                dichiarazioni.Verificatierrori = True
            End Try
        Finally
            If (Not con Is Nothing) Then
                con.Dispose()
            End If
        End Try
        ' Written after the connection is disposed, e.g. "10:31:02 Scrittura articolo Rec. =
        ' <codart> -> OK", or the exception message instead of OK.
        LogWrite(dichiarazioni.Nomefilelog, Format(Now(), "HH:mm:ss") & " Scrittura articolo Rec. = " & codart & " -> " & saved)

        Return myres


    End Function


    ''' <summary>
    ''' Inserts a supplier price row into Artforn: supplier article code, account, last price, three
    ''' discounts and an alternative code. It uses its own connection, opened after binding and
    ''' closed on every path; only SqlException is caught, shown, and turned into False.
    ''' </summary>
    Public Function FWScriviArtforn(Stringaconnessione As String, modo As String, codartf As String, codconto As String, ultimoprezzo As Single, sconto1 As Single, sconto2 As Single, sconto3 As Single, codicealternativo As String) As Boolean

        Dim con As New SqlClient.SqlConnection
        Dim myres As Boolean = False
        con.ConnectionString = Stringaconnessione

        Dim scmd As New SqlClient.SqlCommand()
        scmd.Connection = con
        If codartf = "N7011030028" Then modo = modo

        If modo = "I" Then
            scmd.CommandText = "INSERT INTO Artforn  (codartf, codconto, ultimoprezzo, sconto1, sconto2, sconto3, codicealternativo )  " &
                               "VALUES  (@codartf,   @codconto, @ultimoprezzo, @sconto1, @sconto2,@sconto3,@codicealternativo) "
        Else
            MsgBox("Modo FwScrivi Articolo non gestito")

        End If
        Try
            scmd.Parameters.Add("@codartf", SqlDbType.NVarChar).Value = codartf
            scmd.Parameters.Add("@codconto", SqlDbType.NVarChar).Value = codconto
            ' Price and discounts are Single values bound as real.
            scmd.Parameters.Add("@ultimoprezzo", SqlDbType.Real).Value = ultimoprezzo
            scmd.Parameters.Add("@sconto1", SqlDbType.Real).Value = sconto1
            scmd.Parameters.Add("@sconto2", SqlDbType.Real).Value = sconto2
            scmd.Parameters.Add("@sconto3", SqlDbType.Real).Value = sconto3
            scmd.Parameters.Add("@codicealternativo", SqlDbType.NVarChar).Value = codicealternativo
            con.Open()

            scmd.ExecuteNonQuery()
            myres = True
            con.Close()
            Return myres
        Catch ex As Data.SqlClient.SqlException
            MsgBox(ex.Message)
            con.Close()
            myres = False
            Return myres
        Finally
            con.Close()
        End Try


    End Function

    ''' <summary>
    ''' Copies stock movements from an Access database file into the SQL Server MOVMAG table.
    ''' Filtered rows are loaded with LeggiTabellaAccess, one connection from
    ''' dichiarazioni.Fwstrconn serves the whole run, and each row goes through
    ''' DreamWeb_ScriviMovmag, which reports its own failures so the loop moves on. An exception
    ''' while reading a row ends the import at that row; rows already inserted stay written.
    ''' </summary>
    Public Sub DreamWEB_ImportaMovmag(StringaConnessione As String, tuttimov As Boolean, DataBaseDream As String, DataL As String, dep As String, IsDepositoSecondario As Boolean)

        Dim mydatatable As DataTable
        Dim codart As String
        Dim desart As String
        Dim datreg As String
        Dim nureg As Long
        Dim causale As String
        Dim mycodmag As String
        Dim clfr As String
        Dim codcf As String
        Dim numdoc As String
        Dim datdoc As String
        Dim rifdoc As String
        Dim segno As String
        Dim numlis As Integer
        Dim quanti As Single
        Dim costoun As Single
        Dim costoag As Single
        Dim sconto1 As Single
        Dim sconto2 As Single
        Dim sconto3 As Single
        Dim totale As Single
        Dim rigfat As Single
        Dim f1 As Single
        Dim codxforn As String
        Dim codcomm As String
        Dim taglia As String
        Dim colore As String
        Dim rigoiva As Single
        Dim rigocos As Single
        Dim codpaz As String
        Dim PREZZOIVATO As Single

        Dim rowcount As Long
        Dim indice As Long = 0


        ' dep is both the deposit that replaces "01" for a secondary deposit and the value written
        ' to DEPCREAZIONE on every inserted row.
        Dim depositosorgente As String = dep
        Dim scrivito As Boolean = True


        Dim TIPOINCASSO As String
        Dim INCASSO As String
        Dim IDordlav As Long
        Dim FLAGVER As Integer
        Dim ORE As Integer
        Dim min As Integer

        ' When tuttimov is False only movements on or after dichiarazioni.DataUs are read; the
        ' value sits inside DateValue('...') in the Access query, so it must be date text Access
        ' can parse.
        Dim Chk_TuttiMov As String = ""
        Dim ChkSoloDeposito As String = ""
        If Not tuttimov Then
            Chk_TuttiMov = " AND (movmag.datreg>=DAtevalue('" & dichiarazioni.DataUs & "'))"
        End If

        ' For a secondary deposit, CAMAG movements are kept only when their deposit is not "01",
        ' while movements of every other cause are kept whatever their deposit.
        If IsDepositoSecondario Then
            ChkSoloDeposito = " AND (( codmov='CAMAG' and codmag<>'01') or codmov<>'CAMAG') "
        End If

        ' codart > '0' is a text comparison: it drops NULL and empty codes and "0" itself, but
        ' keeps codes such as "00" or "A1". Ordering by datreg inserts the movements in
        ' registration-date order.
        Dim strsql As String = "Select * from Movmag where codart > '0' " & Chk_TuttiMov & ChkSoloDeposito & "  order by datreg"

        ' All filtered Access rows are loaded into a DataTable before the first insert.
        mydatatable = LeggiTabellaAccess(DataBaseDream, strsql)

        ' One connection serves every insert of the run and is disposed when the Using block ends.
        Using con As New SqlClient.SqlConnection(dichiarazioni.Fwstrconn)

            Try


                con.Open()
                rowcount = mydatatable.Rows.Count

                For Each myrecord As DataRow In mydatatable.Rows
                    indice = indice + 1

                    datreg = myrecord.Item("DATREG").ToString
                    ' NUMREG is converted without a NULL check, so a row lacking it raises and
                    ' ends the import; the value is passed on only for error messages.
                    nureg = CLng(myrecord.Item("NUMREG"))
                    If nureg = 9519 Then
                        Chk_TuttiMov = ""
                    End If

                    causale = myrecord.Item("CODMOV").ToString
                    mycodmag = myrecord.Item("CODMAG").ToString
                    ' Deposit "01" in the source is rewritten to the chosen deposit, e.g. with dep
                    ' "03" a row from "01" is stored under "03"; other deposit codes pass
                    ' unchanged.
                    If IsDepositoSecondario Then
                        If mycodmag = "01" Then mycodmag = depositosorgente
                    End If

                    ' Each optional column is read the same way: NULL becomes an empty string for
                    ' text or 0 for numbers, so no DBNull reaches the SQL parameters.
                    If IsDBNull(myrecord.Item("CLFR")) = False Then
                        clfr = myrecord.Item("CLFR").ToString()
                    Else
                        clfr = ""
                    End If
                    If IsDBNull(myrecord.Item("CODCF")) = False Then
                        codcf = myrecord.Item("CODCF").ToString()
                    Else
                        codcf = ""
                    End If
                    If IsDBNull(myrecord.Item("NUMDOC")) = False Then
                        numdoc = myrecord.Item("NUMDOC").ToString()
                    Else
                        numdoc = ""
                    End If
                    ' ToString turns a NULL document date into an empty string; that case falls
                    ' back to datreg before the insert.
                    datdoc = myrecord.Item("DATDOC").ToString()

                    codart = myrecord.Item("CODART").ToString
                    If IsDBNull(myrecord.Item("DESART")) = False Then
                        desart = myrecord.Item("DESART").ToString
                    Else
                        desart = ""
                    End If
                    If IsDBNull(myrecord.Item("SEGNO")) = False Then
                        segno = myrecord.Item("SEGNO").ToString
                    Else
                        segno = ""
                    End If
                    If IsDBNull(myrecord.Item("NUMLIS")) = False Then
                        numlis = CInt(myrecord.Item("NUMLIS"))
                    Else
                        numlis = 0
                    End If
                    If IsDBNull(myrecord.Item("QUANTI")) = False Then
                        quanti = CSng(myrecord.Item("QUANTI"))
                    Else
                        quanti = 0.0
                    End If
                    If IsDBNull(myrecord.Item("COSTOUN")) = False Then
                        costoun = CSng(myrecord.Item("COSTOUN"))
                    Else
                        costoun = 0.0
                    End If
                    If IsDBNull(myrecord.Item("COSTOAG")) = False Then
                        costoag = CSng(myrecord.Item("COSTOAG"))
                    Else
                        costoag = 0.0
                    End If
                    ' The source SCONTO column feeds sconto1; sconto3 is not read from the row, so
                    ' it is 0 on every insert.
                    If IsDBNull(myrecord.Item("SCONTO")) = False Then
                        sconto1 = CSng(myrecord.Item("SCONTO"))
                    Else
                        sconto1 = 0.0
                    End If
                    If IsDBNull(myrecord.Item("SCONTO2")) = False Then
                        sconto2 = CSng(myrecord.Item("SCONTO2"))
                    Else
                        sconto2 = 0.0
                    End If
                    If IsDBNull(myrecord.Item("TOTALE")) = False Then
                        totale = CSng(myrecord.Item("TOTALE"))
                    Else
                        totale = 0.0
                    End If
                    If IsDBNull(myrecord.Item("RIGFAT")) = False Then
                        rigfat = CSng(myrecord.Item("RIGFAT"))
                    Else
                        rigfat = 0.0
                    End If
                    If IsDBNull(myrecord.Item("F1")) = False Then
                        f1 = CSng(myrecord.Item("F1"))
                    Else
                        f1 = 0.0
                    End If
                    If IsDBNull(myrecord.Item("CODXFORN")) = False Then
                        codxforn = myrecord.Item("CODXFORN").ToString
                    Else
                        codxforn = ""
                    End If
                    If IsDBNull(myrecord.Item("CODCOMM")) = False Then
                        codcomm = myrecord.Item("CODCOMM").ToString
                    Else
                        codcomm = ""
                    End If

                    If IsDBNull(myrecord.Item("TAGLIA")) = False Then
                        taglia = myrecord.Item("TAGLIA").ToString
                    Else
                        taglia = ""
                    End If

                    If IsDBNull(myrecord.Item("COLORE")) = False Then
                        colore = myrecord.Item("COLORE").ToString
                    Else
                        colore = ""
                    End If
                    If IsDBNull(myrecord.Item("RIGOIVATO")) = False Then
                        rigoiva = CSng(myrecord.Item("RIGOIVATO"))
                    Else
                        rigoiva = 0.0
                    End If
                    If IsDBNull(myrecord.Item("RIGOCOSTO")) = False Then
                        rigocos = CSng(myrecord.Item("RIGOCOSTO"))
                    Else
                        rigocos = 0.0
                    End If

                    If IsDBNull(myrecord.Item("CODPAZ")) = False Then
                        codpaz = CStr(myrecord.Item("CODPAZ"))
                    Else
                        codpaz = ""
                    End If
                    If IsDBNull(myrecord.Item("prezzoIVATO")) = False Then
                        PREZZOIVATO = CSng(myrecord.Item("PREZZOIVATO"))
                    Else
                        PREZZOIVATO = 0.0
                    End If
                    ' INCASSO defaults to "0" so the later CSng conversion always has a number to
                    ' parse; CSng of an empty string would raise.
                    If IsDBNull(myrecord.Item("TIPOINCASSO")) = False Then
                        TIPOINCASSO = CStr(myrecord.Item("TIPOINCASSO"))
                    Else
                        TIPOINCASSO = "0"
                    End If

                    If IsDBNull(myrecord.Item("INCASSO")) = False Then
                        INCASSO = CStr(myrecord.Item("INCASSO"))
                    Else
                        INCASSO = "0"
                    End If

                    If IsDBNull(myrecord.Item("IDORDLAV")) = False Then
                        IDordlav = CLng(myrecord.Item("IDORDLAV"))
                    Else
                        IDordlav = 0
                    End If

                    If IsDBNull(myrecord.Item("FLAGVER")) = False Then
                        FLAGVER = CInt(myrecord.Item("FLAGVER"))
                    Else
                        FLAGVER = 0
                    End If
                    If IsDBNull(myrecord.Item("ORE")) = False Then
                        ORE = CInt(myrecord.Item("ORE"))
                    Else
                        ORE = 0
                    End If
                    If IsDBNull(myrecord.Item("MIN")) = False Then
                        min = CInt(myrecord.Item("MIN"))
                    Else
                        min = 0
                    End If

                    If IsDBNull(myrecord.Item("RIFDOC")) = False Then
                        rifdoc = myrecord.Item("RIFDOC").ToString
                    Else
                        rifdoc = ""
                    End If
                    ' A movement without a document date takes its registration date as document
                    ' date.
                    If datdoc.Length = 0 Then datdoc = datreg
                    ' Both dates pass through CDate, which parses text with the current culture;
                    ' text it cannot parse raises and ends the import. A False result moves on to
                    ' the next row, because DreamWeb_ScriviMovmag shows its own message.
                    If Not DreamWeb_ScriviMovmag(con, "I", CDate(datreg), causale, mycodmag, codart, desart, clfr, codcf, numdoc, CDate(datdoc), segno, numlis, quanti, costoun,
                                               costoag, sconto1, sconto2, sconto3, totale, rigfat, f1, codxforn, codcomm, taglia, colore, rigoiva, rigocos, codpaz, PREZZOIVATO, TIPOINCASSO, CSng(INCASSO), IDordlav, FLAGVER, ORE, min, rifdoc, depositosorgente, nureg) Then


                    End If

                Next


            Catch ex As Exception
                ' The message includes the numreg of the last row read, which locates where the
                ' import stopped.
                MsgBox("Errore ! " & ex.Message & " in " & ex.StackTrace & "nureg =" & nureg.ToString)

            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Inserts one movement into MOVMAG on the caller's open connection. AddWithValue infers each
    ''' SQL type from the .NET value: Date as datetime, Single as real, Integer as int, Long as
    ''' bigint, String as nvarchar. Numreg is not stored and appears only in the error message. Any
    ''' exception is shown and turned into False, so a batch caller can continue.
    ''' </summary>
    Public Function DreamWeb_ScriviMovmag(con As SqlClient.SqlConnection, modo As String, DATREG As Date, CODMOV As String, CODMAG As String,
                          CODART As String, DESART As String, CLFR As String, CODCF As String, NUMDOC As String, DATDOC As Date,
                          SEGNO As String, NUMLIS As Integer, QUANTI As Single, COSTOUN As Single, COSTOAG As Single, SCONTO As Single,
                          SCONTO2 As Single, SCONTO3 As Single, TOTALE As Single, RIGFAT As Single, F1 As Single, CODXFORN As String,
                          CODCOMM As String, TAGLIA As String, COLORE As String, RIGOIVATO As Single, RIGOCOSTO As Single, CODPAZ As String,
                          PREZZOIVATO As Single, TIPOINCASSO As String, INCASSO As Single, IDORDLAV As Long, FLAGVER As Integer, ORE As Integer,
                          MIN As Integer, RIFDOC As String, DEPCREAZIONE As String, Numreg As Long) As Boolean



        Dim strsql As String = ""
        Dim myres As Boolean = False

        If modo = "I" Then
            strsql = "INSERT INTO MOVMAG   (DATREG, CODMOV, CODMAG, CLFR, CODCF, NUMDOC, DATDOC, codart, desart, SEGNO, " &
               " NUMLIS, QUANTI, COSTOUN, COSTOAG, SCONTO, SCONTO2, SCONTO3, TOTALE, RIGFAT, F1, CODXFORN, CODCOMM, " &
               " TAGLIA, COLORE, RIGOIVATO, RIGOCOSTO, CODPAZ, PREZZOIVATO, TIPOINCASSO, INCASSO, IDORDLAV, FLAGVER, ORE, MIN, RIFDOC, DEPCREAZIONE) " &
               " VALUES  (@DATREG, @CODMOV, @CODMAG, @CLFR, @CODCF, @NUMDOC, @DATDOC, @codart, @desart, @SEGNO, " &
               " @NUMLIS, @QUANTI, @COSTOUN, @COSTOAG, @SCONTO, @SCONTO2, @SCONTO3, @TOTALE, @RIGFAT, @F1, @CODXFORN, @CODCOMM, " &
               " @TAGLIA, @COLORE, @RIGOIVATO, @RIGOCOSTO, @CODPAZ, @PREZZOIVATO, @TIPOINCASSO, @INCASSO, @IDORDLAV, @FLAGVER, @ORE, @MIN, @RIFDOC, @DEPCREAZIONE) "

        Else
        End If

        Try

            Dim scmd As New SqlClient.SqlCommand(strsql, con)

            ' Parameters match placeholders by name here, so this list need not follow the column
            ' order, but each placeholder needs exactly one entry.
            scmd.Parameters.AddWithValue("@DATREG", DATREG)
            scmd.Parameters.AddWithValue("@CODMOV", CODMOV)
            scmd.Parameters.AddWithValue("@CODMAG", CODMAG)
            scmd.Parameters.AddWithValue("@CLFR", CLFR)
            scmd.Parameters.AddWithValue("@CODCF", CODCF)
            scmd.Parameters.AddWithValue("@NUMDOC", NUMDOC)
            scmd.Parameters.AddWithValue("@DATDOC", DATDOC)
            scmd.Parameters.AddWithValue("@CODART", CODART)
            scmd.Parameters.AddWithValue("@DESART", DESART)
            scmd.Parameters.AddWithValue("@SEGNO", SEGNO)
            scmd.Parameters.AddWithValue("@NUMLIS", NUMLIS)
            scmd.Parameters.AddWithValue("@QUANTI", QUANTI)
            scmd.Parameters.AddWithValue("@COSTOUN", COSTOUN)
            scmd.Parameters.AddWithValue("@COSTOAG", COSTOAG)
            scmd.Parameters.AddWithValue("@SCONTO", SCONTO)
            scmd.Parameters.AddWithValue("@SCONTO2", SCONTO2)
            scmd.Parameters.AddWithValue("@SCONTO3", SCONTO3)
            scmd.Parameters.AddWithValue("@TOTALE", TOTALE)
            scmd.Parameters.AddWithValue("@RIGFAT", RIGFAT)
            scmd.Parameters.AddWithValue("@F1", F1)
            scmd.Parameters.AddWithValue("@CODXFORN", CODXFORN)
            scmd.Parameters.AddWithValue("@CODCOMM", CODCOMM)
            scmd.Parameters.AddWithValue("@TAGLIA", TAGLIA)
            scmd.Parameters.AddWithValue("@COLORE", COLORE)
            scmd.Parameters.AddWithValue("@RIGOIVATO", RIGOIVATO)
            scmd.Parameters.AddWithValue("@RIGOCOSTO", RIGOCOSTO)
            scmd.Parameters.AddWithValue("@CODPAZ", CODPAZ)
            scmd.Parameters.AddWithValue("@PREZZOIVATO", PREZZOIVATO)
            scmd.Parameters.AddWithValue("@TIPOINCASSO", TIPOINCASSO)
            scmd.Parameters.AddWithValue("@INCASSO", INCASSO)
            scmd.Parameters.AddWithValue("@IDORDLAV", IDORDLAV)
            scmd.Parameters.AddWithValue("@FLAGVER", FLAGVER)
            scmd.Parameters.AddWithValue("@ORE", ORE)
            scmd.Parameters.AddWithValue("@MIN", MIN)
            scmd.Parameters.AddWithValue("@RIFDOC", RIFDOC)
            scmd.Parameters.AddWithValue("@DEPCREAZIONE", DEPCREAZIONE)

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(ex.Message & " in numreg=" & Numreg.ToString)
            myres = False
            Return myres
        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates a code and description in a named Access table on the caller's open OleDb
    ''' connection. An empty Modo counts as "I"; any other value updates the description of the row
    ''' whose Codice matches and leaves the code itself unchanged.
    ''' </summary>
    Public Function AccessScriviCoddes(Conn As System.Data.OleDb.OleDbConnection, Modo As String, NomeTabella As String, Codice As String, Descrizione As String) As Boolean

        Dim mystring As String = ""
        If Modo = "" Then Modo = "I"
        Dim myres As Boolean = False
        If Modo = "I" Then
            mystring = "INSERT INTO " & NomeTabella & " (Codice,Descrizione) " &
                        "VALUES (@Codice , @Descrizione )"
        Else
            mystring = "UPDATE " & NomeTabella & "   SET  Descrizione=@Descrizione  " &
                      " WHERE Codice=@CodiceWhere"
        End If


        ' The command is created before the Try, so only parameter binding and execution are
        ' guarded.
        Dim scmd As New System.Data.OleDb.OleDbCommand(mystring, Conn)

        Try

            ' OleDb binds parameters by position, not name, so they are added in placeholder
            ' order: Codice then Descrizione for the insert, Descrizione then CodiceWhere for the
            ' update. Swapping two lines would store one value in the other's column.
            If Modo = "I" Then scmd.Parameters.AddWithValue("@Codice", Codice)
            scmd.Parameters.AddWithValue("@Descrizione", Descrizione)
            If Modo <> "I" Then scmd.Parameters.AddWithValue("@CodiceWhere", Codice)

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(NomeTabella & " " & ex.Message & " Modo = " & Modo & " Codice = " & Codice)
            myres = False
            Return myres
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Same insert-or-update pattern as AccessScriviCoddes for a deposit table with three address
    ''' lines; the update keys on Codice and leaves the code unchanged.
    ''' </summary>
    Public Function AccessScriviDepositi(Conn As System.Data.OleDb.OleDbConnection, Modo As String, NomeTabella As String, Codice As String, Descrizione As String, indirizzo1 As String, indirizzo2 As String, indirizzo3 As String) As Boolean

        Dim mystring As String = ""
        If Modo = "" Then Modo = "I"
        Dim myres As Boolean = False
        If Modo = "I" Then
            mystring = "INSERT INTO " & NomeTabella & " (Codice,Descrizione,indirizzo1,indirizzo2,indirizzo3) " &
                        "VALUES (@Codice , @Descrizione,@indirizzo1,@indirizzo2,@indirizzo3 )"
        Else
            mystring = "UPDATE " & NomeTabella & "   SET  Descrizione=@Descrizione, Indirizzo1=@Indirizzo1, Indirizzo2=@Indirizzo2,Indirizzo3=@Indirizzo3  " &
                      " WHERE Codice=@CodiceWhere"
        End If


        Dim scmd As New System.Data.OleDb.OleDbCommand(mystring, Conn)

        Try

            ' Positional order: code (insert only), description, the three address lines, then the
            ' WHERE code (update only), which is the placeholder order of both statements.
            If Modo = "I" Then scmd.Parameters.AddWithValue("@Codice", Codice)
            scmd.Parameters.AddWithValue("@Descrizione", Descrizione)
            scmd.Parameters.AddWithValue("@Indirizzo1", indirizzo1)
            scmd.Parameters.AddWithValue("@Indirizzo2", indirizzo2)
            scmd.Parameters.AddWithValue("@Indirizzo3", indirizzo3)
            If Modo <> "I" Then scmd.Parameters.AddWithValue("@CodiceWhere", Codice)

            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(NomeTabella & " " & ex.Message & " Modo = " & Modo & " Codice = " & Codice)
            myres = False
            Return myres
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Insert-or-update of a movement-cause row in a named Access table, the OleDb counterpart of
    ''' FWScriviTabellaCAUMOV with the same eighteen fields; an empty Modo means insert.
    ''' </summary>
    Public Function AccessScriviCaumov(Conn As System.Data.OleDb.OleDbConnection, Modo As String, NomeTabella As String, Codice As String, Descrizione As String, OpQtaentrata As String, OpQtauscite As String, Opqtaordinate As String, Opqtaimpegnate As String, Opvalentrate As String, Opvaluscito As String, Opultprezzo As String, Opultcosto As String, Tiposoggetto As String, Opdeposito1 As String, Opdeposito2 As String, Opdeposito3 As String, OpQtainiz As String, OpValInizi As String, CAUMOV2 As String, DESCREXT As String) As Boolean

        Dim mystring As String = ""
        If Modo = "" Then Modo = "I"
        Dim myres As Boolean = False
        If Modo = "I" Then
            mystring = "INSERT INTO  " & NomeTabella & " ( codice, descrizione,  OpQtaentrata , OpQtauscite , " &
            " Opqtaordinate ,  Opqtaimpegnate ,  Opvalentrate , Opvaluscito , " &
            " Opultprezzo ,  Opultcosto ,  Tiposoggetto , Opdeposito1 , " &
            " Opdeposito2 ,  Opdeposito3 ,  OpQtainiz ,  OpValInizi , CAUMOV2 ,  DESCREXT  ) " &
                                                    " VALUES  ( @codice, @descrizione,  @OpQtaentrata , @OpQtauscite , " &
            " @Opqtaordinate ,  @Opqtaimpegnate , @Opvalentrate , @Opvaluscito , " &
            " @Opultprezzo ,  @Opultcosto ,  @Tiposoggetto , @Opdeposito1 , @Opdeposito2 , " &
            " @Opdeposito3 ,  @OpQtainiz ,  @OpValInizi , @CAUMOV2 ,  @DESCREXT  ) "
        Else

            mystring = "UPDATE " & NomeTabella & "   SET  Descrizione=@Descrizione, OpQtaentrata=@OpQtaentrata,OpQtauscite=@OpQtauscite, " &
      " Opqtaordinate =@Opqtaordinate ,  Opqtaimpegnate=@Opqtaimpegnate,Opvalentrate=@Opvalentrate , Opvaluscito=@Opvaluscito ,  " &
            " Opultprezzo=  @Opultprezzo ,  Opultcosto= @Opultcosto ,  Tiposoggetto= @Tiposoggetto ,  Opdeposito1=@Opdeposito1 , " &
            "Opdeposito2=@Opdeposito2 , Opdeposito3= @Opdeposito3 ,  " &
            " OpQtainiz=@OpQtainiz , OpValInizi=  @OpValInizi , CAUMOV2= @CAUMOV2 , DESCREXT= @DESCREXT  " &
            " WHERE Codice=@CodiceWhere"

        End If

        Dim scmd As New System.Data.OleDb.OleDbCommand(mystring, Conn)

        Try

            ' The value parameters follow the placeholder order of both statements; Codice comes
            ' first only for the insert and CodiceWhere last only for the update, because OleDb
            ' matches by position.
            If Modo = "I" Then scmd.Parameters.AddWithValue("@Codice", Codice)
            scmd.Parameters.AddWithValue("@descrizione", Descrizione)
            scmd.Parameters.AddWithValue("@OpQtaentrata", OpQtaentrata)
            scmd.Parameters.AddWithValue("@OpQtauscite", OpQtauscite)
            scmd.Parameters.AddWithValue("@Opqtaordinate", Opqtaordinate)
            scmd.Parameters.AddWithValue("@Opqtaimpegnate", Opqtaimpegnate)
            scmd.Parameters.AddWithValue("@Opvalentrate", Opvalentrate)
            scmd.Parameters.AddWithValue("@Opvaluscito", Opvaluscito)
            scmd.Parameters.AddWithValue("@Opultprezzo", Opultprezzo)
            scmd.Parameters.AddWithValue("@Opultcosto", Opultcosto)
            scmd.Parameters.AddWithValue("@Tiposoggetto", Tiposoggetto)
            scmd.Parameters.AddWithValue("@Opdeposito1", Opdeposito1)
            scmd.Parameters.AddWithValue("@Opdeposito2", Opdeposito2)
            scmd.Parameters.AddWithValue("@Opdeposito3", Opdeposito3)
            scmd.Parameters.AddWithValue("@OpQtainiz", OpQtainiz)
            scmd.Parameters.AddWithValue("@OpValInizi", OpValInizi)
            scmd.Parameters.AddWithValue("@CAUMOV2", CAUMOV2)
            scmd.Parameters.AddWithValue("@DESCREXT", DESCREXT)
            If Modo <> "I" Then scmd.Parameters.AddWithValue("@CodiceWhere", Codice)




            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(NomeTabella & " " & ex.Message & " Modo = " & Modo & " Codice = " & Codice)
            myres = False
            Return myres
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Insert-or-update of an article in the Access Articoli table on the caller's open connection.
    ''' modo "I" inserts; any other value updates the row with that codart without touching the
    ''' code. Compared with the SQL Server variants it writes codultf and both flags instead of
    ''' fornitore and ID_codart.
    ''' </summary>
    Public Function Access_ScriviArticolo(con As System.Data.OleDb.OleDbConnection, modo As String, codart As String, desart As String, unmis As String, aliva As String, catmerce As String, codean As String, ragsta As String, note As String, marca As String, prezzo1 As Single, prezzo2 As Single, prezzo3 As Single, prezzo4 As Single, prezzo5 As Single, prezzo6 As Single, prezzo7 As Single, prezzo8 As Single, prezzo9 As Single, ultimocosto As Single, dataultcar As String, datainsvar As String, codultf As String, flg_attivoweb As Boolean, flg_Disattivato As Boolean) As Boolean


        Dim strsql As String = ""
        Dim myres As Boolean = False

        If modo = "I" Then
            ' [note] is bracketed so Access reads it as a column name.
            strsql = "INSERT INTO Articoli   (codart, desart, unmis, aliva, catmerce, codean, ragsta, [note], marca, prezzo1, prezzo2, prezzo3, prezzo4, " &
               " prezzo5, prezzo6, prezzo7, " &
               "  prezzo8, prezzo9,   ultimocosto ,  dataultcar ,  datainsvar ,codultf, flg_attivoweb,  flg_disattivato) " &
               " VALUES  (@codart, @desart, @unmis, @aliva , @catmerce, @codean, @ragsta, @note, @marca, @prezzo1, @prezzo2, @prezzo3, @prezzo4, @prezzo5, @prezzo6, @prezzo7, " &
               " @prezzo8, @prezzo9,  @ultimocosto ,  @dataultcar ,  @datainsvar , @codultf,  @flg_attivoweb,  @flg_disattivato) "
        Else
            strsql = "UPDATE ARTICOLI SET   desart=@desart, unmis=@unmis, aliva=@aliva , catmerce=@catmerce, codean=@codean, ragsta=@ragsta, [note]=@note, marca=@marca, " &
             " prezzo1=@prezzo1, prezzo2=@prezzo2, prezzo3=@prezzo3, prezzo4=@prezzo4, prezzo5=@prezzo5, prezzo6=@prezzo6, prezzo7=@prezzo7, " &
             "   prezzo8=@prezzo8, prezzo9=@prezzo9,  ultimocosto=@ultimocosto ,  dataultcar=@dataultcar , datainsvar=@datainsvar , codultf=@codultf, flg_attivoweb=@flg_attivoweb,  flg_disattivato=@flg_disattivato  " &
             " WHERE Codart = @codartwhere"

        End If

        Try

            Dim scmd As New System.Data.OleDb.OleDbCommand(strsql, con)

            ' Bound by position: codart first only for the insert, then the fields in statement
            ' order, and codartwhere last only for the update.
            If modo = "I" Then scmd.Parameters.AddWithValue("@codart", codart)
            scmd.Parameters.AddWithValue("@desart", desart)
            scmd.Parameters.AddWithValue("@unmis", unmis)
            scmd.Parameters.AddWithValue("@aliva", aliva)
            scmd.Parameters.AddWithValue("@catmerce", catmerce)
            scmd.Parameters.AddWithValue("@codean", codean)
            scmd.Parameters.AddWithValue("@ragsta", ragsta)
            scmd.Parameters.AddWithValue("@note", note)
            scmd.Parameters.AddWithValue("@marca", marca)
            scmd.Parameters.AddWithValue("@prezzo1", prezzo1)
            scmd.Parameters.AddWithValue("@prezzo2", prezzo2)
            scmd.Parameters.AddWithValue("@prezzo3", prezzo3)
            scmd.Parameters.AddWithValue("@prezzo4", prezzo4)
            scmd.Parameters.AddWithValue("@prezzo5", prezzo5)
            scmd.Parameters.AddWithValue("@prezzo6", prezzo6)
            scmd.Parameters.AddWithValue("@prezzo7", prezzo7)
            scmd.Parameters.AddWithValue("@prezzo8", prezzo8)
            scmd.Parameters.AddWithValue("@prezzo9", prezzo9)
            scmd.Parameters.AddWithValue("@ultimocosto", ultimocosto)
            ' Empty dates become 01/01/1900; AddWithValue passes both dates to Access as text.
            If Len(dataultcar) = 0 Then dataultcar = "01/01/1900"
            scmd.Parameters.AddWithValue("@dataultcar", dataultcar)
            If Len(datainsvar) = 0 Then datainsvar = "01/01/1900"
            scmd.Parameters.AddWithValue("@Datainsvar", datainsvar)
            scmd.Parameters.AddWithValue("@codultf", codultf)

            scmd.Parameters.AddWithValue("@flg_attivoweb", flg_attivoweb)

            scmd.Parameters.AddWithValue("@flg_disattivato", flg_Disattivato)
            If modo <> "I" Then scmd.Parameters.AddWithValue("@codartwhere", codart)


            scmd.ExecuteNonQuery()
            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(ex.Message & " in " & ex.Source)
            myres = False
            Return myres
        End Try


    End Function
    ''' <summary>
    ''' Inserts an article-to-supplier-code link into the Access Artforn table: barcode goes to
    ''' [Codice per Fornitore] and codconto to [Codice Forn], whose names contain spaces and so need
    ''' brackets. Only modo "I" builds a statement.
    ''' </summary>
    Public Function Access_ScriviArtforn(con As System.Data.OleDb.OleDbConnection, modo As String, codart As String, barcode As String, codconto As String) As Boolean


        Dim strsql As String = ""
        Dim myres As Boolean = False

        If modo = "I" Then
            strsql = "INSERT INTO Artforn   (codartf, [Codice per Fornitore], [Codice Forn]) " &
                     "VALUES  (@codart, @barcode, @codconto) "
        Else


        End If

        Try

            Dim scmd As New System.Data.OleDb.OleDbCommand(strsql, con)

            If modo = "I" Then scmd.Parameters.AddWithValue("@codart", codart)
            scmd.Parameters.AddWithValue("@barcode", barcode)
            scmd.Parameters.AddWithValue("@codconto", codconto)


            scmd.ExecuteNonQuery()
            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(ex.Message & " in " & ex.Source)
            myres = False
            Return myres
        End Try

    End Function

    ''' <summary>
    ''' Insert-or-update of a code with description and group in a named Access table; an empty Modo
    ''' means insert, and the update keys on Codice.
    ''' </summary>
    Public Function AccessScriviMulticodici(Conn As System.Data.OleDb.OleDbConnection, Modo As String, NomeTabella As String, Codice As String, Descrizione As String, gruppo As String) As Boolean

        Dim mystring As String = ""
        If Modo = "" Then Modo = "I"
        Dim myres As Boolean = False
        If Modo = "I" Then
            mystring = "INSERT INTO " & NomeTabella & " (Codice,Descrizione,Gruppo) " &
                        "VALUES (@Codice , @Descrizione, @Gruppo )"
        Else
            mystring = "UPDATE " & NomeTabella & "   SET  Descrizione=@Descrizione , Gruppo=@Gruppo " &
                      " WHERE Codice=@CodiceWhere"
        End If


        Dim scmd As New System.Data.OleDb.OleDbCommand(mystring, Conn)

        Try

            ' Positional order: Codice (insert only), Descrizione, Gruppo, then CodiceWhere
            ' (update only).
            If Modo = "I" Then scmd.Parameters.AddWithValue("@Codice", Codice)
            scmd.Parameters.AddWithValue("@Descrizione", Descrizione)
            scmd.Parameters.AddWithValue("@Gruppo", gruppo)
            If Modo <> "I" Then scmd.Parameters.AddWithValue("@CodiceWhere", Codice)


            scmd.ExecuteNonQuery()

            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(NomeTabella & " " & ex.Message & " Modo = " & Modo & " Codice = " & Codice)
            myres = False
            Return myres
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Inserts or updates one movement in the Access MOVMAG table on the caller's open connection,
    ''' with dates passed and bound as text. For an update the WHERE clause matches by article code,
    ''' so every movement row of that article receives the same values.
    ''' </summary>
    Public Function Access_ScriviMovMAg(con As System.Data.OleDb.OleDbConnection, modo As String,
                                       DATREG As String, CODMOV As String, CODMAG As String, CLFR As String, CODCF As String, NUMDOC As String,
                                       DATDOC As String, CODART As String, DESART As String, SEGNO As Integer, NUMLIS As Integer,
                                       QUANTI As Single, COSTOUN As Single, COSTOAG As Single, SCONTO As Single, SCONTO2 As Single,
                                       SCONTO3 As Single, TOTALE As Single, RIGFAT As Integer, F1 As Single, CODXFORN As String,
                                       CODCOMM As String, TAGLIA As String, COLORE As String, RIGOIVATO As Single, RIGOCOSTO As Single,
                                       CODPAZ As String, PREZZOIVATO As Single, TIPOINCASSO As Integer, INCASSO As Single, IDORDLAV As Long, FLAGVER As Integer, ORE As Integer, minuti As Integer, RIFDOC As String) As Boolean


        Dim strsql As String = ""
        Dim myres As Boolean = False
        ' An empty CLFR or CODXFORN is replaced by one space before binding, so those columns
        ' never receive an empty string; a Nothing value raises here, before the Try.
        If CLFR.Length = 0 Then CLFR = " "
        If CODXFORN.Length = 0 Then CODXFORN = " "

        If modo = "I" Then
            strsql = " INSERT INTO MOVMAG  ([DATREG] ,[CODMOV] ,[CODMAG] ,[CLFR] ,[CODCF] ,[NUMDOC]," &
                    "[DATDOC] ,[CODART] ,[DESART] ,[SEGNO] ,[NUMLIS] ,[QUANTI]," &
                    "[COSTOUN] ,[COSTOAG], " &
                    " [SCONTO], [SCONTO2], [SCONTO3], [TOTALE], [RIGFAT], [F1], [CODXFORN], [CODCOMM]," &
                    " [TAGLIA], [COLORE], [RIGOIVATO], [RIGOCOSTO], [CODPAZ], " &
                    " [PREZZOIVATO] ,[TIPOINCASSO] ,[INCASSO] ,[IDORDLAV] ,[FLAGVER] ,[ORE] ,[MIN] ,[RIFDOC])  " &
                     " VALUES  (@DATREG ,@CODMOV ,@CODMAG ,@CLFR ,@CODCF ,@NUMDOC," &
                    "@DATDOC ,@CODART ,@DESART ,@SEGNO ,@NUMLIS ,@QUANTI," &
                    "@COSTOUN ,@COSTOAG, " &
                    " @SCONTO, @SCONTO2, @SCONTO3, @TOTALE, @RIGFAT, @F1, @CODXFORN, @CODCOMM," &
                    " @TAGLIA, @COLORE, @RIGOIVATO, @RIGOCOSTO, @CODPAZ, " &
                    " @PREZZOIVATO ,@TIPOINCASSO ,@INCASSO ,@IDORDLAV ,@FLAGVER ,@ORE ,@MIN ,@RIFDOC)"

        Else
            strsql = "UPDATE MOVMAG SET  DATREG=@DATREG ,CODMOV=@CODMOV ,CODMAG=@CODMAG ,CLFR=@CLFR ,CODCF=@CODCF ,NUMDOC=@NUMDOC," &
                        "DATDOC=@DATDOC ,CODART=@CODART ,DESART=@DESART ,SEGNO=@SEGNO ,NUMLIS=@NUMLIS ,QUANTI=@QUANTI," &
                        "COSTOUN=@COSTOUN ,COSTOAG=@COSTOAG, " &
                        " SCONTO=@SCONTO, SCONTO2=@SCONTO2, SCONTO3=@SCONTO3," &
                        "TOTALE=@TOTALE, RIGFAT=@RIGFAT, F1=@F1,CODXFORN=@CODXFORN,CODCOMM=@CODCOMM, " &
                        "TAGLIA=@TAGLIA,COLORE=@COLORE,RIGOIVATO= @RIGOIVATO,RIGOCOSTO= @RIGOCOSTO, CODPAZ=@CODPAZ, " &
                        " PREZZOIVATO=@PREZZOIVATO ,TIPOINCASSO=@TIPOINCASSO ,INCASSO=@INCASSO ,IDORDLAV=@IDORDLAV ,FLAGVER=@FLAGVER ,ORE=@ORE ,MIN=@MIN ,RIFDOC=@RIFDOC  " &
                        " WHERE Codart = @CODARTWHERE"

        End If

        Try

            Dim scmd As New System.Data.OleDb.OleDbCommand(strsql, con)
            ' Added in placeholder order because OleDb binds by position; @MIN takes the minuti
            ' argument, and @CODARTWHERE is appended only for the update to fill its last
            ' placeholder.
            scmd.Parameters.AddWithValue("@DATREG", DATREG)
            scmd.Parameters.AddWithValue("@CODMOV", CODMOV)
            scmd.Parameters.AddWithValue("@CODMAG", CODMAG)
            scmd.Parameters.AddWithValue("@CLFR", CLFR)
            scmd.Parameters.AddWithValue("@CODCF", CODCF)
            scmd.Parameters.AddWithValue("@NUMDOC", NUMDOC)
            scmd.Parameters.AddWithValue("@DATDOC", DATDOC)
            scmd.Parameters.AddWithValue("@CODART", CODART)
            scmd.Parameters.AddWithValue("@DESART", DESART)
            scmd.Parameters.AddWithValue("@SEGNO", SEGNO)
            scmd.Parameters.AddWithValue("@NUMLIS", NUMLIS)
            scmd.Parameters.AddWithValue("@QUANTI", QUANTI)
            scmd.Parameters.AddWithValue("@COSTOUN", COSTOUN)
            scmd.Parameters.AddWithValue("@COSTOAG", COSTOAG)
            scmd.Parameters.AddWithValue("@SCONTO", SCONTO)
            scmd.Parameters.AddWithValue("@SCONTO2", SCONTO2)
            scmd.Parameters.AddWithValue("@SCONTO3", SCONTO3)
            scmd.Parameters.AddWithValue("@TOTALE", TOTALE)
            scmd.Parameters.AddWithValue("@RIGFAT", RIGFAT)
            scmd.Parameters.AddWithValue("@F1", F1)
            scmd.Parameters.AddWithValue("@CODXFORN", CODXFORN)
            scmd.Parameters.AddWithValue("@CODCOMM", CODCOMM)
            scmd.Parameters.AddWithValue("@TAGLIA", TAGLIA)
            scmd.Parameters.AddWithValue("@COLORE", COLORE)
            scmd.Parameters.AddWithValue("@RIGOIVATO", RIGOIVATO)
            scmd.Parameters.AddWithValue("@RIGOCOSTO", RIGOCOSTO)
            scmd.Parameters.AddWithValue("@CODPAZ", CODPAZ)
            scmd.Parameters.AddWithValue("@PREZZOIVATO", PREZZOIVATO)
            scmd.Parameters.AddWithValue("@TIPOINCASSO", TIPOINCASSO)
            scmd.Parameters.AddWithValue("@INCASSO", INCASSO)
            scmd.Parameters.AddWithValue("@IDORDLAV", IDORDLAV)
            scmd.Parameters.AddWithValue("@FLAGVER", FLAGVER)
            scmd.Parameters.AddWithValue("@ORE", ORE)
            scmd.Parameters.AddWithValue("@MIN", minuti)
            scmd.Parameters.AddWithValue("@RIFDOC", RIFDOC)
            If modo <> "I" Then scmd.Parameters.AddWithValue("@CODARTWHERE", CODART)

            scmd.ExecuteNonQuery()
            myres = True
            Return myres
        Catch ex As Exception
            MsgBox(ex.Message & " in " & ex.Source)
            myres = False
            Return myres
        End Try


    End Function


    ''' <summary>
    ''' Generic existence test on an Access connection: Strsql must select the code as its first
    ''' column and hold one placeholder, filled with codice. It uses the same last-row rule as
    ''' EsisteArticolo, returning True only if the last value read equals codice, so an empty codice
    ''' with no rows also gives True.
    ''' </summary>
    Public Function Access_EsisteCodice(conn As System.Data.OleDb.OleDbConnection, Strsql As String, codice As String) As Boolean
        Dim vero As Boolean
        Try
            Dim codicedaritornare As String = ""
            Dim reader As OleDb.OleDbDataReader
            Dim cmd As New OleDb.OleDbCommand(Strsql, conn)
            cmd.Parameters.AddWithValue("@codice", codice)
            reader = cmd.ExecuteReader()

            If reader.HasRows = True Then
                While reader.Read()
                    If IsDBNull(reader(0)) = False Then
                        codicedaritornare = CStr(reader(0))
                    Else
                        codicedaritornare = "0"
                    End If
                End While
            End If
            reader.Close()
            If codicedaritornare = codice Then vero = True : GoTo UscitaImmediata

        Catch ex As Exception
            MsgBox("Errore " & ex.ToString & " in " & ex.StackTrace)
            Return False
        End Try
UscitaImmediata:
        Return vero
    End Function


    ''' <summary>
    ''' Runs one action query against the Access file at Nomedb on a connection of its own and
    ''' returns the affected row count, e.g. 12 after deleting 12 rows, or -1 on any error. Callers
    ''' test for a negative result instead of catching exceptions.
    ''' </summary>
    Public Function ACCESSEseguiQuery(Nomedb As String, Strsql As String) As Long
        Dim cs As String
        Dim ret As Long
        cs = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Nomedb & "; Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"

        Dim con As New OleDb.OleDbConnection(cs)
        Dim cmd As New OleDb.OleDbCommand(Strsql, con)

        Try
            con.Open()
            ' ExecuteNonQuery returns the number of rows the statement affected, which becomes the
            ' result.
            ret = cmd.ExecuteNonQuery()
            cmd.Dispose()
            con.Close()


        Catch ex As Exception
            ' Any failure, including one in Open, maps to -1; the connection is closed here only
            ' if it had opened, and disposed in the Finally either way.
            ret = -1

            If con.State = ConnectionState.Open Then con.Close()
        Finally

            con.Dispose()


        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Copies the SQL Server movements of one cause and source deposit into the Access MOVMAG table
    ''' under DepositoDest. It first deletes that cause's Access rows in deposit "01" and copies
    ''' only if that succeeds, then reads source rows with Module1.EstraiDatiTabella and inserts
    ''' each through Access_ScriviMovMAg on one OleDb connection. The parameters are untyped, so
    ''' pbar is late bound and needs Minimum, Maximum, Value and ResetText.
    ''' </summary>
    Public Sub RiceviMovMag(nomedb, DepositoSorgente, DepositoDest, Causale, DataFiltro, filecsv, pbar)

        ' Source rows come in registration-date order, so Access receives them chronologically.
        Dim mystring As String = "Select  * from MOVMAG " &
       " where Codmov='" & Causale & "' And CodMag ='" & DepositoSorgente & "' " &
        "order by datreg"


        Dim indice As Long
        Dim dt As DataTable
        Dim CODART As String
        Dim DESART As String
        Dim CODCF As String
        Dim quanti As Single
        Dim RIFDOC As String
        Dim SEGNO As Integer
        Dim CODMOV As String
        Dim CODMAG As String
        Dim DATREG As String
        Dim DATDOC As String
        Dim NUMDOC As String
        Dim COSTOUN As Single
        Dim COSTOAG As Single
        Dim SCONTO As Single
        Dim SCONTO2 As Single
        Dim SCONTO3 As Single
        Dim TOTALE As String
        Dim ORE As Integer
        Dim MIN As Integer

        Dim totalerec As Long = 0
        Dim modo As String = ""
        Dim NUMLIS As Integer = 0
        Dim TAGLIA As String = ""
        Dim COLORE As String = ""
        Dim CODPAZ As String = ""
        Dim CLFR As String = ""
        Dim RIGFAT As Integer = 0
        Dim F1 As Single = 0
        Dim CODXFORN As String = ""
        Dim CODCOMM As String = ""
        Dim RIGOIVATO As Single = 0
        Dim RIGOCOSTO As Single = 0
        Dim PREZZOIVATO As Single = 0
        Dim TIPOINCASSO As Integer = 0
        Dim INCASSO As Single = 0
        Dim IDORDLAV As Long = 0
        Dim FLAGVER As Integer = 0
        Dim bloccailloop As Boolean = False
        Dim mysquery As String
        Dim objWriter As StreamWriter

        Try
            ' Clearing the rows first means a later run replaces them rather than adding a second
            ' copy; a negative count from ACCESSEseguiQuery blocks the copy.
            mysquery = "Delete from movmag where Codmov='" & Causale & "' And codmag='01'"
            If ACCESSEseguiQuery(nomedb, mysquery) < 0 Then
                bloccailloop = True 'NON PERMETTE LA CREAZIONE DELLE FILE delle ordinazioni
            End If
        Catch ex As Exception
            bloccailloop = True
            MsgBox("Errore! " & ex.Message & " in " & ex.Source)
        End Try

        If Not bloccailloop Then

            Try
                ' Opening with append False creates filecsv or empties an existing one.
                objWriter = My.Computer.FileSystem.OpenTextFileWriter(filecsv, False)

                ' Source rows come from SQL Server through dichiarazioni.Fwstrconn, while the
                ' target is the Access file nomedb.
                dt = Module1.EstraiDatiTabella(dichiarazioni.Fwstrconn, mystring)
                totalerec = dt.Rows.Count

                ' The bar runs from 0 to the number of source rows and is set to the running count
                ' after each insert, e.g. 40 of 200 rows done puts Value at 40.
                pbar.Minimum = 0
                pbar.Maximum = totalerec

                Dim sourceconnstring As String
                sourceconnstring = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & nomedb & "; Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
                Dim scnn As New OleDb.OleDbConnection(sourceconnstring)
                scnn.Open()

                Try


                    For Each myrecord As DataRow In dt.Rows

                        indice += 1


                        DATREG = myrecord.Item("Datreg").ToString
                        CODMOV = myrecord.Item("CODMOV").ToString
                        ' Every copied row is stored under the destination deposit, whatever its
                        ' source deposit.
                        CODMAG = CStr(DepositoDest)
                        CODCF = myrecord.Item("CODCF").ToString
                        ' NUMDOC, Segno, CostoUn, the three discounts, Totale, ore and Min are
                        ' converted without NULL checks, so a NULL in any of them raises and stops
                        ' the copy at that row; rows already inserted remain.
                        NUMDOC = CStr(myrecord.Item("NUMDOC"))
                        DATDOC = myrecord.Item("DATDOC").ToString

                        CODART = myrecord.Item("codart").ToString
                        DESART = myrecord.Item("desart").ToString
                        SEGNO = CInt(myrecord.Item("Segno"))
                        quanti = CSng(myrecord.Item("Quanti").ToString)
                        COSTOUN = CSng(myrecord.Item("CostoUn"))
                        SCONTO = CSng(myrecord.Item("Sconto"))
                        SCONTO2 = CSng(myrecord.Item("Sconto2"))
                        SCONTO3 = CSng(myrecord.Item("Sconto3"))
                        ' Totale is kept as text and turned into Single with CSng in the call,
                        ' which parses with the current culture.
                        TOTALE = CStr(myrecord.Item("Totale"))
                        RIFDOC = myrecord.Item("Rifdoc").ToString

                        ORE = CInt(myrecord.Item("ore"))
                        MIN = CInt(myrecord.Item("Min"))
                        modo = "I"

                        ' Columns this copy does not read, such as CLFR, NUMLIS, COSTOAG and the
                        ' incasso fields, go in with their initial empty or zero values. A False
                        ' result moves on to the next row, since Access_ScriviMovMAg shows its own
                        ' message.
                        If Not Access_ScriviMovMAg(scnn, modo, DATREG, CODMOV, CODMAG, CLFR, CODCF, NUMDOC, DATDOC, CODART, DESART, SEGNO, NUMLIS, quanti, COSTOUN, COSTOAG, SCONTO, SCONTO2, SCONTO3, CSng(TOTALE), RIGFAT, F1, CODXFORN, CODCOMM, TAGLIA, COLORE, RIGOIVATO, RIGOCOSTO, CODPAZ, PREZZOIVATO, TIPOINCASSO, INCASSO, IDORDLAV, FLAGVER, ORE, MIN, RIFDOC) Then

                        End If

                        pbar.Value = indice
                        pbar.ResetText()

                    Next
                Catch ex As Exception
                    MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)
                Finally
                    ' The OleDb connection is disposed and the writer closed whether the loop ends
                    ' normally or on error.
                    scnn.Dispose()
                    pbar.Maximum = totalerec
                    objWriter.Close()

                End Try
            Catch ex As Exception
                MsgBox("Errore !" & ex.ToString & " in " & ex.StackTrace)


            End Try
        Else
            ' Shown when the preliminary delete returned a negative count or raised; nothing is
            ' copied in that case.
            MsgBox("Impossibile generare l'aggiornamento dei movmag. Si è veficato un errore nella preventiva eliminazione ", MsgBoxStyle.Critical, "Attenzione!")
        End If

    End Sub

    ''' <summary>
    ''' Reads entries from an Access database with the caller's query and returns those whose
    ''' rounded balance is not zero. The query must return Annpar, Prgpar, Codconto, datadoc,
    ''' datasca, NumeroDoc, dare and avere. On an error the list built so far is returned, after a
    ''' message box naming the row index.
    ''' </summary>
    Public Function GetPartiteList(NomeDb As String, Strsql As String) As List(Of partite)
        Dim indice As Integer = 0
        Dim mylista As New List(Of partite)
        Dim mydatatable As New DataTable

        Dim sourceconnstring As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NomeDb & "; Jet OLEDB:Database Password=YOUR_DB_PASSWORD;"
        Try


            Using sourceconn As New OleDb.OleDbConnection(sourceconnstring)
                sourceconn.Open()

                Using myadapter As New OleDb.OleDbDataAdapter(Strsql, sourceconn)
                    myadapter.Fill(mydatatable)
                End Using

                For indice = 0 To mydatatable.Rows.Count - 1
                    Dim mycontatto As New partite
                    ' anno and annpar both receive the Annpar value.
                    mycontatto.annpar = mydatatable.Rows(indice).Item("Annpar")
                    mycontatto.anno = mydatatable.Rows(indice).Item("Annpar")
                    mycontatto.PrgPar = mydatatable.Rows(indice).Item("Prgpar")
                    mycontatto.codconto = mydatatable.Rows(indice).Item("Codconto")
                    mycontatto.datdoc = mydatatable.Rows(indice).Item("datadoc")
                    mycontatto.datasca = mydatatable.Rows(indice).Item("datasca")
                    mycontatto.numdoc = mydatatable.Rows(indice).Item("NumeroDoc")
                    mycontatto.datasca = mydatatable.Rows(indice).Item("DataSca")
                    ' A NULL dare or avere counts as 0.
                    If IsDBNull(mydatatable.Rows(indice).Item("dare")) = False Then
                        mycontatto.dare = mydatatable.Rows(indice).Item("dare")
                    Else
                        mycontatto.dare = 0.0
                    End If

                    If IsDBNull(mydatatable.Rows(indice).Item("avere")) = False Then
                        mycontatto.avere = mydatatable.Rows(indice).Item("avere")
                    Else
                        mycontatto.avere = 0.0
                    End If

                    ' Each side is rounded to two decimals before subtracting, with Math.Round's
                    ' default round-half-to-even. E.g. dare 150.50 and avere 50 give 100.50, while
                    ' dare 100.004 and avere 100.001 both round to 100.00, giving a balance of 0.
                    mycontatto.Saldo = Math.Round(mycontatto.dare, 2) - Math.Round(mycontatto.avere, 2)


                    ' Entries with a zero balance are dropped, so only open amounts are returned.
                    If mycontatto.Saldo <> 0 Then
                        mylista.Add(mycontatto)
                    End If
                Next

            End Using

        Catch ex As Exception
            MsgBox("Errore " & ex.Message & " in  " & ex.Source & " riga= " & indice.ToString)
            indice = -1
            ' The list is then partial: the run is marked as failed.
            dichiarazioni.Verificatierrori = True

        End Try


        Return mylista


    End Function

    ''' <summary>
    ''' Inserts one entry into the SQL Server Partite table on its own connection and logs the
    ''' outcome with its position in the batch. Only modo "I" builds a statement. A SqlException is
    ''' logged and raises dichiarazioni.Verificatierrori; an Open failure or any other exception
    ''' type reaches the caller.
    ''' </summary>
    Public Function FWScriviPartite(StringaCOnnessione As String, modo As String, myrecord As partite, index As Integer, totrec As Long) As Boolean

        Dim myres As Boolean = False

        ' Progress tag for the log, e.g. index 5 and totrec 120 give " 5/120".
        Dim Stato = " " & index.ToString & "/" & totrec.ToString
        Dim saved As String = "OK"
        Using con As New SqlClient.SqlConnection
            con.ConnectionString = StringaCOnnessione
            ' Open is outside the Try, so a connection failure propagates to the caller without a
            ' log line.
            con.Open()



            Dim scmd As New SqlClient.SqlCommand()
            scmd.Connection = con
            scmd.CommandTimeout = 0
            If modo = "I" Then
                scmd.CommandText = " INSERT INTO [Partite] (codconto,anno,datdoc,numdoc,dare,avere,saldo,suffisso,tipopag,descrizione,DATSCA)
                            VALUES
                            (@codconto,@anno,@datdoc,@numdoc,@dare,@avere,@saldo,@suffisso,@tipopag,@descrizione,@DATSCA)"
            Else
                MsgBox("Modo FwScrivi Articolo non gestito")

            End If

            Try
                ' AddWithValue infers each type from the fields of partite; GetPartiteList does
                ' not assign suffisso, tipopag or descrizione, so entries built there carry
                ' whatever those fields hold when not set.
                scmd.Parameters.AddWithValue("@codconto", myrecord.codconto)
                scmd.Parameters.AddWithValue("@anno", myrecord.anno)
                scmd.Parameters.AddWithValue("@datdoc", myrecord.datdoc)
                scmd.Parameters.AddWithValue("@numdoc", myrecord.numdoc)
                scmd.Parameters.AddWithValue("@dare", myrecord.dare)
                scmd.Parameters.AddWithValue("@avere", myrecord.avere)
                scmd.Parameters.AddWithValue("@saldo", myrecord.Saldo)
                scmd.Parameters.AddWithValue("@suffisso", myrecord.suffisso)
                scmd.Parameters.AddWithValue("@tipopag", myrecord.tipopag)
                scmd.Parameters.AddWithValue("@descrizione", myrecord.descrizione)
                scmd.Parameters.AddWithValue("@datsca", myrecord.datasca)

                scmd.ExecuteNonQuery()

                myres = True
                ' A success line reads like "09:12:44 Scrivo partita  5/120 del <datdoc> OK ".
                LogWrite(dichiarazioni.Nomefilelog, Format(Now(), "HH:mm:ss") & " Scrivo partita " & Stato & " del " & CStr(myrecord.datdoc) & " OK ")
            Catch ex As SqlClient.SqlException
                myres = False
                LogWrite(dichiarazioni.Nomefilelog, Format(Now(), "HH:mm:ss") & " Errore ! Scrivo partita " & Stato & ex.Message)
                dichiarazioni.Verificatierrori = True
            End Try
        End Using
        Return myres
    End Function

    ''' <summary>
    ''' Appends Testo plus CRLF to Nomefile, creating the file if it does not exist; each call opens
    ''' and closes the file, so lines from successive writers are added one after another rather
    ''' than replaced.
    ''' </summary>
    Sub LogWrite(Nomefile As String, Testo As String)
        My.Computer.FileSystem.WriteAllText(
        Nomefile,
        Testo & vbCrLf,
        True)
    End Sub


End Module
