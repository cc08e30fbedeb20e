' Wraps single SQL Server statements for the articoli, Anagrafe, AnagrafeSedi and OrdiniImpegni
' tables and their companion tables. Each method opens its own SqlConnection, runs one command and
' closes it, so no connection or transaction is shared between calls. The readers walk every row
' the reader returns and keep only the value from the last row, then hand it back as text or a
' number. The two code generators build the next code from such a value. The writers are
' parameterized INSERTs that show a SqlException in a message box and return a failure value, so a
' head, its rows, notes and summary inserted by separate calls are committed one by one. All
' methods except FWEseguiQuerySql and EseguiQuerySQL take their connection string from Fwstrconn.
Imports System.Data.SqlClient

Module FenSql


        ''' <summary>
        ''' Returns the codice of the articoli row whose codice equals codart, so the result is the
        ''' stored code when it exists and "" when it does not. codart is untyped and goes through
        ''' ToString, so a number such as 15 is looked up as the text "15". Only ArgumentException
        ''' is caught, giving a message box and ""; a SqlException or any other error reaches the
        ''' caller.
        ''' </summary>
        Public Function FWLeggidescrizioneindb3(codart) As String
            Dim strsql As String = "select codice from articoli where codice=@codice"
            Try
                Dim conn As SqlConnection

                conn = New SqlConnection(Fwstrconn)
                Dim desc As String = ""
                conn.Open()
                Dim cmd = New SqlCommand(strsql, conn)
                cmd.Parameters.AddWithValue("@codice", codart.ToString)
                Dim sqlreader As SqlDataReader
                sqlreader = cmd.ExecuteReader()
                ' HasRows guards the loop, but Read alone would also stop at once on an empty
                ' result. With several matching rows the last one read wins.
                If sqlreader.HasRows Then
                    While sqlreader.Read()
                        ' DBNull is mapped to "0" rather than "", so callers can tell a row with a
                        ' null codice from no row at all.
                        If Not IsDBNull(sqlreader(0)) Then
                            desc = sqlreader(0)
                        Else
                            desc = "0"
                        End If
                    End While
                End If
                sqlreader.Close()
                conn.Close()

                Return desc
            Catch ex As ArgumentException
                MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
                Return ""
            End Try
        End Function
    ''' <summary>
    ''' Same lookup as FWLeggidescrizioneindb3, but codart is a typed String bound as is. Any
    ''' exception is shown in a message box and then rethrown, so "" only ever means the code is
    ''' missing, never that the call failed.
    ''' </summary>
    Public Function FWLeggicodart(codart As String) As String
        Dim strsql As String = "select codice from articoli where codice=@codice"
        Try
            Dim conn As SqlConnection

            conn = New SqlConnection(Fwstrconn)
            Dim desc As String = ""
            conn.Open()
            Dim cmd = New SqlCommand(strsql, conn)
            cmd.Parameters.AddWithValue("@codice", codart)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    If Not IsDBNull(sqlreader(0)) Then
                        desc = sqlreader(0)
                    Else
                        desc = "0"
                    End If
                End While
            End If
            sqlreader.Close()
            conn.Close()

            Return desc
        Catch ex As Exception
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Behaves like FWLeggicodart: the last matching codice, "0" for DBNull, "" for no row, and
    ''' every exception shown and then rethrown.
    ''' </summary>
    Public Function FWLeggidescrizioneindb2(codart As String) As String
        Dim strsql As String = "select codice from articoli where codice=@codice"
        Try
            Dim conn As SqlConnection

            conn = New SqlConnection(Fwstrconn)
            Dim desc As String = ""
            conn.Open()
            Dim cmd = New SqlCommand(strsql, conn)
            cmd.Parameters.AddWithValue("@codice", codart)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    If Not IsDBNull(sqlreader(0)) Then
                        desc = sqlreader(0)
                    Else
                        desc = "0"
                    End If
                End While
            End If
            sqlreader.Close()
            conn.Close()

            Return desc
        Catch ex As Exception
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs strsql as a non-query against the given connection string, not Fwstrconn. Exceptions
    ''' other than ArgumentException are not caught and reach the caller, but the Finally still
    ''' closes the connection on every exit.
    ''' </summary>
    Public Function FWEseguiQuerySql(ByVal Strconn As String, ByVal strsql As String) As Boolean
        'Eseguo la query senza leggere ritorno dei dati
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Strconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = strsql
        ' A CommandTimeout of 0 lets the statement run with no time limit instead of the 30-second
        ' default.
        Sqlcomm.CommandTimeout = 0
        Try
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            Return esito
        Catch ex As ArgumentException
            MsgBox("Errore in FWEseguiQuerySql " & strsql & ex.ToString)
            Return False
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Unlike FWEseguiQuerySql, this swallows every exception. Success returns True. Any failure,
    ''' whether in Open or in the execution, assigns False to the function name and closes the
    ''' connection only if it reached the Open state.
    ''' </summary>
    Public Function EseguiQuerySQL(Strconn As String, sql As String) As Boolean
        Dim cnn As SqlConnection
        Dim cmd As SqlCommand

        cnn = New SqlConnection(Strconn)
        cmd = New SqlCommand(sql, cnn)
        cmd.CommandTimeout = 0
        Try
            cnn.Open()
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            cnn.Close()
            Return True
        Catch exc As Exception
            EseguiQuerySQL = False
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Generic single-value reader: runs the caller-built strsql as is and returns the first column
    ''' of the last row as text, "0" for DBNull and "" when no row comes back.
    ''' fwLeggiultimoOrdinescritto and fwLeggiSerialAnagrafeSede_old rely on this contract. Only
    ''' ArgumentException is caught, and it is turned into "".
    ''' </summary>
    Public Function FWLeggidescrizioneindb(ByVal strsql As String) As String
        Try
            Dim conn As SqlConnection

            conn = New SqlConnection(Fwstrconn)
            Dim desc As String = ""
            conn.Open()
            Dim cmd = New SqlCommand(strsql, conn)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    If Not IsDBNull(sqlreader(0)) Then
                        desc = sqlreader(0)
                    Else
                        desc = "0"
                    End If
                End While
            End If
            sqlreader.Close()
            conn.Close()

            Return desc
        Catch ex As ArgumentException
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Runs strsql and converts the first column of the last row with Val. For example "42" gives
    ''' 42, and no row leaves desc as "" so Val gives 0. An ArgumentException also gives 0. Unlike
    ''' the text readers, there is no DBNull check here.
    ''' </summary>
    Public Function FWLeggiSerial(ByVal strsql As String) As Long
        '    Query su database per ritornare il codice 
        Dim conn As SqlConnection
        conn = New SqlConnection(Fwstrconn)

        Dim desc As String = ""
        Dim codice As Long = 0
        Try
            conn.Open()
            Dim cmd = New SqlCommand(strsql, conn)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    desc = sqlreader(0)
                End While
            End If
            sqlreader.Close()
            conn.Close()
            ' Val reads leading digits and stops at the first character it cannot use, so "17A"
            ' gives 17 and non-numeric text gives 0.
            codice = Val(desc)
            Return codice
        Catch ex As ArgumentException

            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Looks up the serial of an Anagrafe row by one of four keys chosen by tipo: C for codice, E
    ''' for email, P for pariva and F for Codfis. Returns the serial of the last matching row, 0
    ''' when nothing matches, and -1 when an ArgumentException is caught.
    ''' </summary>
    Public Function verificaAnagrafeEsiste(tipo As String, chiave As String) As Long
        '    Query su database per ritornare il codice 
        Dim conn As SqlConnection
        conn = New SqlConnection(Fwstrconn)

        Dim sql As String = ""
        Dim codice As Long = 0
        Select Case tipo
            Case "C"
                sql = "select serial from anagrafe where codice=@chiave"
            Case "E"
                sql = "select serial from anagrafe where email=@chiave"
            Case "P"
                sql = "select serial from anagrafe where pariva=@chiave"
            Case "F"
                sql = "select serial from anagrafe where Codfis=@chiave"
            ' Any other tipo only shows a message, and execution continues with sql still empty.
            Case Else
                MsgBox("Tipo ricevuto non contemplato", MsgBoxStyle.Information, "verficaesistenzasoggetto")
        End Select

        Try
            conn.Open()
            Dim cmd = New SqlCommand(sql, conn)
            ' If(chiave, "") binds an empty string when chiave is Nothing. A parameter added with
            ' a Nothing value carries no value, and SQL Server would report it as not supplied.
            cmd.Parameters.AddWithValue("@chiave", If(chiave, ""))
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    codice = sqlreader(0)
                End While
            End If
            sqlreader.Close()
            conn.Close()
            Return codice
        Catch ex As ArgumentException

            MsgBox("Errore in verifica esistenza anagrafe cliente " & ex.ToString)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Builds the next AnagrafeSedi codice for Anacodice in the form Anacodice_N, where N is one
    ''' more than the number after the underscore in the highest existing code. Only
    ''' ArgumentException is caught, and it gives "".
    ''' </summary>
    Public Function FWAssegnaSedeAutomatico(Anacodice As String) As String
        '    Query su database per ritornare il codice 
        Dim conn As SqlConnection
        conn = New SqlConnection(Fwstrconn)
        Dim sql As String = ""
        Dim desc As String = ""
        Dim AppoLng As Long = 0
        Dim AppoInt As Integer = 0

        ' The LIKE pattern takes every address code that starts with Anacodice. The loop keeps
        ' only the last row, which is the highest code: shorter codes sort first, so _10 comes
        ' after _9.
        sql = "select codice from AnagrafeSedi where codice like @codice order by len(codice), codice"

        Try
            conn.Open()
            Dim cmd As New SqlCommand(sql, conn)
            cmd.Parameters.AddWithValue("@codice", Anacodice & "%")
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    desc = sqlreader(0)
                End While
            End If
            sqlreader.Close()
            conn.Close()

            ' For Anacodice "C12" with codes C12_1, C12_2 and C12_10, desc is "C12_10". InStr
            ' gives the 1-based position 4 of the underscore, and Substring, being 0-based, starts
            ' right after it, so "10" becomes 10 and the result is "C12_11". With no existing code
            ' the result is "C12_1".
            If desc <> "" Then
                Dim Pos As Integer = InStr(desc, "_")
                ' If desc has no underscore, InStr returns 0 and Substring(0) takes the whole
                ' code, which Val reads up to its first non-digit.
                AppoInt = Val(desc.Substring(Pos))
                AppoLng = AppoInt + 1
            Else
                AppoLng = 1
            End If

            Return Anacodice & "_" & AppoLng.ToString

        Catch ex As ArgumentException
            MsgBox("Errore in assegna sede cliente " & ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Inserts one AnagrafeSedi row under oggetto with codice coddest. Parameters are bound by
    ''' name, so their order need not follow the column list. A SqlException is shown and gives
    ''' False, and the Finally closes the connection whether the insert succeeds or throws.
    ''' </summary>
    Public Function FWScriviAnagrafeSede(oggetto As Long, coddest As String, ragsoc As String, email As String, indir As String, cap As String, local As String, provin As String, telef1 As String, telef2 As String, docAmmin As Integer, desmerci As Integer, FlagEmailFatturazione As Integer, stato As Integer)
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO AnagrafeSedi  " &
  " ( oggetto, codice ,  ragsoc ,  indir ,  cap ,  local ,  provin ,  email , telef1, telef2, docammin ,  desmerci ,  FlagEmailFatturazione ,   stato) VALUES " &
  " ( @oggetto, @codice ,  @ragsoc ,  @indir,  @cap ,  @local ,  @provin ,  @email , @telef1, @telef2, @docammin ,  @desmerci ,  @FlagEmailFatturazione  ,  @stato) "

        Try
            With Sqlcomm.Parameters
                .Add("@oggetto", SqlDbType.Int).Value = oggetto
                .Add("@codice", SqlDbType.NVarChar).Value = coddest
                .Add("@ragsoc", SqlDbType.NVarChar).Value = ragsoc
                .Add("@indir", SqlDbType.NVarChar).Value = indir
                .Add("@cap", SqlDbType.NVarChar).Value = cap
                .Add("@local", SqlDbType.NVarChar).Value = local
                .Add("@provin", SqlDbType.NVarChar).Value = provin
                .Add("@email", SqlDbType.NVarChar).Value = email
                .Add("@telef1", SqlDbType.NVarChar).Value = telef1
                .Add("@telef2", SqlDbType.NVarChar).Value = telef2
                .Add("@docammin", SqlDbType.Int).Value = docAmmin
                .Add("@desmerci", SqlDbType.Int).Value = 1
                .Add("@flagemailfatturazione", SqlDbType.Int).Value = FlagEmailFatturazione
                .Add("@stato", SqlDbType.Int).Value = stato

            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message)
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' With progressivo 0 the result is the highest Docprogressivo for that tipodocumento and
    ''' docAnno. Otherwise it is the Serial of the document with that exact progressivo. The same
    ''' return value is therefore a progressive number or a row key, depending on the call.
    ''' </summary>
    Public Function fwLeggiultimoOrdinescritto(docAnno As Long, progressivo As Long, tipodocumento As Long) As Long
        Dim strsql As String
        If progressivo = 0 Then
            ' For a tipodocumento and year with no documents, MAX still returns one row holding
            ' NULL. FWLeggidescrizioneindb turns that into "0" and Val into 0, the same result as
            ' a missing document.
            strsql = "select max(Docprogressivo) from ordiniimpegni where tipodocumento=" & tipodocumento & " and DocAnno=" & docAnno
        Else
            strsql = "select Serial from ordiniimpegni where tipodocumento=" & tipodocumento & " and DocAnno=" & docAnno & " and docprogressivo=" & progressivo
        End If

        ' Val turns the text answer into the Long return type; no such document ("") gives 0.
        Return Val(FWLeggidescrizioneindb(strsql))


    End Function
    ''' <summary>
    ''' Parameterized lookup of the AnagrafeSedi serial for oggetto and an exact indir. Returns the
    ''' last match, or 0 when there is no match or its serial is DBNull. Any exception is shown and
    ''' then rethrown.
    ''' </summary>
    Public Function fwLeggiSerialAnagrafeSede(oggetto As Long, indir As String) As Long
        Dim risposta As Long = 0
        Dim strsql As String
        strsql = "select serial from AnagrafeSedi where Oggetto=@oggetto and indir=@indir"

        Try
            Dim conn As SqlConnection

            conn = New SqlConnection(Fwstrconn)

            conn.Open()
            Dim cmd = New SqlCommand(strsql, conn)
            cmd.Parameters.AddWithValue("@oggetto", oggetto)
            cmd.Parameters.AddWithValue("@indir", indir)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    If Not IsDBNull(sqlreader(0)) Then
                        risposta = sqlreader(0)
                    End If
                End While
            End If
            sqlreader.Close()
            conn.Close()

            Return risposta
        Catch ex As Exception
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString)
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Text-built form of the same lookup through FWLeggidescrizioneindb. Its "0" for DBNull and
    ''' its "" for no row both end up as 0.
    ''' </summary>
    Public Function fwLeggiSerialAnagrafeSede_old(Anagrafe As Long, indirizzo As String) As Long
            Dim risposta As String
            ' Each single quote in indirizzo is doubled so it stays inside the SQL literal; for
            ' example, dell'Orto is sent as 'dell''Orto'.
            Dim strsql As String = "select serial from AnagrafeSedi where Oggetto=" & Anagrafe & " and indir='" & Replace(indirizzo, "'", "''") & "'"
            risposta = FWLeggidescrizioneindb(strsql)
            If Len(risposta) > 0 Then
                Return Val(risposta)
            Else
                Return 0
            End If

    End Function
    ''' <summary>
    ''' Inserts one Anagrafe row from the given fields. Returns True on success, or False after a
    ''' message box for a SqlException; the Finally closes the connection in both cases.
    ''' </summary>
    Public Function FWScriviAnagrafe(serial As Long, codice As String, ragsoc As String, ragsocagg As String, indir As String, cap As String, local As String, provin As String, email As String, telef1 As String, telef2 As String, fax As String, pariva As String, codfis As String, stato As Integer, tipocliente As Long) As Boolean
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO Anagrafe  " &
  " ( codice ,  ragsoc ,  ragsocagg ,  indir ,  cap ,  local ,  provin ,  email ,  telef1 ,  telef2 , fax,  pariva ,  codfis ,  stato,  tipocliente ) VALUES " &
  " ( @codice ,  @ragsoc ,  @ragsocagg ,  @indir,  @cap ,  @local ,  @provin ,  @email ,  @telef1 ,  @telef2 , @fax,  @pariva ,  @codfis ,  @stato,  @tipocliente )"

        Try
            With Sqlcomm.Parameters
                .Add("@codice", SqlDbType.NVarChar).Value = codice
                .Add("@ragsoc", SqlDbType.NVarChar).Value = ragsoc
                .Add("@ragsocagg", SqlDbType.NVarChar).Value = ragsocagg
                .Add("@indir", SqlDbType.NVarChar).Value = indir
                .Add("@cap", SqlDbType.NVarChar).Value = cap
                .Add("@local", SqlDbType.NVarChar).Value = local
                .Add("@provin", SqlDbType.NVarChar).Value = provin
                .Add("@email", SqlDbType.NVarChar).Value = email
                .Add("@telef1", SqlDbType.NVarChar).Value = telef1
                .Add("@telef2", SqlDbType.NVarChar).Value = telef2
                .Add("@fax", SqlDbType.NVarChar).Value = fax
                .Add("@pariva", SqlDbType.NVarChar).Value = pariva
                .Add("@codfis", SqlDbType.NVarChar).Value = codfis
                .Add("@stato", SqlDbType.Int).Value = stato
                .Add("@tipocliente", SqlDbType.Int).Value = tipocliente

            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message)
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts one OrdiniImpegni head row. Amounts are rounded to two decimals before binding. The
    ''' destmerci column is written only when destmerci is positive; a zero or negative value leaves
    ''' that column out of the INSERT.
    ''' </summary>
    Public Function fwScriviTestaOrdine(serial As Long, tipodocumento As Long, moddocumento As Long, docAnno As Long, docprogressivo As Long, Anagrafe As Long, Datareg As String, Pagamento As Long, magazzino As Integer, listino As Integer, cambio As Single, valuta As Integer, dataevasione As String, preventivo As Integer, rifns As String, rifvs As String, nettomerce As Single, impostatotale As Single, totalepagare As Single, TotaleSaldo As Single, ValutaNettomerce As Single, ValutaNettomerceScontato As Single, ValutaImponibileTotale As Single, ValutaImpostaTotale As Single, totaledocumento As Single, Valutatotaledocumento As Single, ValutaTotalepagare As Single, ValutaTotaleSaldo As Single, RifEsterno As String, destmerci As Long) As Boolean
        Dim Sqlconn As New SqlConnection
        Dim scriviDestMerce As String
        Dim scriviDestmerceValue As String

        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        ' The column name, its value placeholder and the @DestMerci parameter all hang on the same
        ' destmerci > 0 test. Changing one without the others breaks the match between column and
        ' value counts.
        If destmerci > 0 Then
            scriviDestMerce = ",  destmerci"
            scriviDestmerceValue = ",  @destmerci"
        Else
            scriviDestMerce = ""
            scriviDestmerceValue = ""
        End If

        Sqlcomm.CommandText = "INSERT INTO OrdiniImpegni  " &
" ( tipodocumento , moddocumento ,  docAnno ,  docprogressivo ,  Anagrafe ,  Datareg ,  Pagamento ,  magazzino ,  listino ,  cambio , valuta ,    dataevasione ,  preventivo ,  rifns ,rifvs,  nettomerce ,  impostatotale , totalepagare ,  TotaleSaldo ,  ValutaNettomerce ,  ValutaNettomerceScontato ,  ValutaImponibileTotale ,ValutaImpostaTotale, totaledocumento,  Valutatotaledocumento ,  ValutaTotalepagare ,  ValutaTotaleSaldo ,  RifEsterno " & scriviDestMerce & " ) VALUES " &
" (@tipodocumento , @moddocumento ,  @docAnno ,  @docprogressivo ,  @Anagrafe ,  @Datareg ,  @Pagamento ,  @magazzino ,  @listino ,  @cambio , @valuta ,    @dataevasione ,  @preventivo ,  @rifns, @rifvs , @nettomerce ,  @impostatotale , @totalepagare ,  @TotaleSaldo ,  @ValutaNettomerce ,  @ValutaNettomerceScontato ,  @ValutaImponibileTotale, @ValutaImpostaTotale, @totaledocumento, @Valutatotaledocumento ,  @ValutaTotalepagare ,  @ValutaTotaleSaldo ,  @RifEsterno " & scriviDestmerceValue & " )"


        Try
            With Sqlcomm.Parameters
                .Add("@tipodocumento", SqlDbType.Int).Value = tipodocumento
                .Add("@moddocumento", SqlDbType.Int).Value = moddocumento
                .Add("@docAnno", SqlDbType.Int).Value = docAnno
                .Add("@docprogressivo", SqlDbType.Int).Value = docprogressivo
                .Add("@Anagrafe", SqlDbType.Int).Value = Anagrafe
                ' Datareg and dataevasione arrive as strings but are bound to DateTime parameters,
                ' so they must be convertible to a date when the command executes; otherwise the
                ' command throws.
                .Add("@Datareg", SqlDbType.DateTime).Value = Datareg
                .Add("@pagamento", SqlDbType.Int).Value = Pagamento
                .Add("@magazzino", SqlDbType.Int).Value = magazzino
                .Add("@listino", SqlDbType.Int).Value = listino
                .Add("@cambio", SqlDbType.Real).Value = cambio
                .Add("@valuta", SqlDbType.Int).Value = valuta
                .Add("@Dataevasione", SqlDbType.DateTime).Value = dataevasione
                .Add("@preventivo", SqlDbType.Int).Value = preventivo
                .Add("@rifns", SqlDbType.NVarChar).Value = rifns
                .Add("@rifvs", SqlDbType.NVarChar).Value = rifvs
                ' Math.Round on these Single values rounds half to even, so a value of exactly
                ' 0.125 is stored as 0.12, not 0.13.
                .Add("@nettomerce", SqlDbType.Decimal, 2).Value = Math.Round(nettomerce, 2)
                .Add("@impostatotale", SqlDbType.Decimal, 2).Value = Math.Round(impostatotale, 2)
                .Add("@totalepagare", SqlDbType.Decimal, 2).Value = Math.Round(totalepagare, 2)
                .Add("@TotaleSaldo", SqlDbType.Decimal, 2).Value = Math.Round(TotaleSaldo, 2)
                .Add("@ValutaNettomerce", SqlDbType.Decimal, 2).Value = Math.Round(ValutaNettomerce, 2)
                .Add("@ValutaNettomerceScontato", SqlDbType.Decimal, 2).Value = Math.Round(ValutaNettomerceScontato, 2)
                .Add("@ValutaImponibileTotale", SqlDbType.Decimal, 2).Value = Math.Round(ValutaImponibileTotale, 2)
                .Add("@ValutaImpostaTotale", SqlDbType.Decimal, 2).Value = Math.Round(ValutaImpostaTotale, 2)
                .Add("@Totaledocumento", SqlDbType.Decimal, 2).Value = Math.Round(totaledocumento, 2)
                .Add("@Valutatotaledocumento", SqlDbType.Decimal, 2).Value = Math.Round(Valutatotaledocumento, 2)
                .Add("@ValutaTotalepagare", SqlDbType.Decimal, 2).Value = Math.Round(ValutaTotalepagare, 2)
                .Add("@ValutaTotaleSaldo", SqlDbType.Decimal, 2).Value = Math.Round(ValutaTotaleSaldo, 2)
                .Add("@RifEsterno", SqlDbType.NVarChar).Value = RifEsterno
                If destmerci > 0 Then
                    .Add("@DestMerci", SqlDbType.Int).Value = destmerci
                End If


            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message & " in scriviTestaOrdine ")
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts one order row into OrdiniImpegniRigheLink for the head serial OrdineImpegno. The
    ''' function is declared As Long, so the Boolean esito is converted on return: True becomes -1
    ''' and False becomes 0.
    ''' </summary>
    Public Function FwScriviRigheOrdine(OrdineImpegno As Long, Tipodocumento As Long, TipoRiga As Integer, Articolo As Long, UniMis As Long, Quantita As Single, quantitaBase As Single, QuantitaEvasa As Single, ValoreUni As Single, ValutaValoreUni As Single, ValoreUniImponibile As Single, ValutaValoreUniImponibile As Single, ValoreUniImponibileQtaBase As Single, Ivato As Integer, DataReg As String, Magazzino As Integer, Listino As Single, DataEvasione As String, Preventivo As Integer, Sostituibile As Integer, ValutaTotaleRiga As Single, Totaleriga As Single, ValutaImponibile As Single, Imponibile As Single, Omaggio As Integer, ContropMag As Integer, CodiceIVA As Integer, Ordinamento As Integer) As Long
        ' The table name is held in a local and concatenated into the text rather than bound,
        ' because SQL parameters cannot name a table.
        Dim OrdiniImpegniRighe As String = "OrdiniImpegniRigheLink"
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO " & OrdiniImpegniRighe & "(OrdineImpegno,Tipodocumento ,TipoRiga ,Articolo ,UniMis  ,Quantita ,quantitaBase ,QuantitaEvasa ,ValoreUni  ,ValutaValoreUni ,ValoreUniImponibile ,ValutaValoreUniImponibile  ,ValoreUniImponibileQtaBase ,Ivato ,DataReg  ,Magazzino ,Listino ,DataEvasione ,Preventivo ,Sostituibile ,ValutaTotaleRiga ,Totaleriga ,ValutaImponibile ,Imponibile ,Omaggio ,ContropMag ,CodiceIVA ,Ordinamento) " &
" VALUES  (@OrdineImpegno,@Tipodocumento ,@TipoRiga ,@Articolo ,@UniMis  ,@Quantita ,@quantitaBase ,@QuantitaEvasa ,@ValoreUni  ,@ValutaValoreUni ,@ValoreUniImponibile ,@ValutaValoreUniImponibile  ,@ValoreUniImponibileQtaBase ,@Ivato ,@DataReg  ,@Magazzino ,@Listino ,@DataEvasione ,@Preventivo ,@Sostituibile ,@ValutaTotaleRiga ,@Totaleriga ,@ValutaImponibile ,@Imponibile ,@Omaggio ,@ContropMag ,@CodiceIVA ,@Ordinamento) "

        Try
            With Sqlcomm.Parameters
                .Add("@ordineimpegno", SqlDbType.Int).Value = OrdineImpegno
                .Add("@tipodocumento", SqlDbType.Int).Value = Tipodocumento
                .Add("@TipoRiga", SqlDbType.Int).Value = TipoRiga
                .Add("@Articolo", SqlDbType.Int).Value = Articolo
                .Add("@UniMis", SqlDbType.Int).Value = UniMis
                .Add("@Quantita", SqlDbType.Real).Value = Quantita
                .Add("@quantitaBase", SqlDbType.Real).Value = quantitaBase
                .Add("@quantitaEvasa", SqlDbType.Real).Value = QuantitaEvasa
                ' Only ValoreUni goes through Math.Round here; the other amounts reach their
                ' Decimal parameters as passed.
                .Add("@Valoreuni", SqlDbType.Decimal, 2).Value = Math.Round(ValoreUni, 2)
                .Add("@ValutaValoreUni", SqlDbType.Decimal, 2).Value = ValutaValoreUni
                .Add("@ValoreUniImponibile", SqlDbType.Decimal, 2).Value = ValoreUniImponibile
                .Add("@ValutaValoreUniImponibile", SqlDbType.Decimal, 2).Value = ValutaValoreUniImponibile
                .Add("@ValoreUniImponibileQtaBase", SqlDbType.Decimal, 2).Value = ValoreUniImponibileQtaBase
                .Add("@Ivato", SqlDbType.Int).Value = Ivato
                .Add("@Datareg", SqlDbType.DateTime).Value = DataReg
                .Add("@magazzino", SqlDbType.Int).Value = Magazzino
                .Add("@listino", SqlDbType.Int).Value = Listino
                .Add("@DataEvasione", SqlDbType.DateTime).Value = DataEvasione
                .Add("@preventivo", SqlDbType.Int).Value = Preventivo

                .Add("@Sostituibile", SqlDbType.Int).Value = Sostituibile

                .Add("@ValutaTotaleRiga", SqlDbType.Decimal, 2).Value = ValutaTotaleRiga
                .Add("@Totaleriga", SqlDbType.Decimal, 2).Value = Totaleriga
                .Add("@ValutaImponibile", SqlDbType.Decimal, 2).Value = ValutaImponibile
                .Add("@Imponibile", SqlDbType.Decimal, 2).Value = Imponibile
                .Add("@Omaggio", SqlDbType.Int).Value = Omaggio

                .Add("@ContropMag", SqlDbType.Int).Value = ContropMag

                .Add("@CodiceIva", SqlDbType.Int).Value = CodiceIVA
                .Add("@Ordinamento", SqlDbType.Int).Value = Ordinamento

            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message & " in scrivirigheOrdine ")
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts one OrdiniImpegniNote row for the head serial ordineimpegno, with condizione bound
    ''' as NText. Returns True, or False after a message box for a SqlException, and the Finally
    ''' closes the connection.
    ''' </summary>
    Public Function FWScriviNoteOrdine(ordineimpegno As Long, condizione As String) As Boolean
        Dim OrdiniImpegniNote As String = "OrdiniImpegniNote"
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO " & OrdiniImpegniNote & "(OrdineImpegno,Condizione) " &
" VALUES  (@OrdineImpegno,@condizione)"

        Try
            With Sqlcomm.Parameters
                .Add("@ordineimpegno", SqlDbType.Int).Value = ordineimpegno
                .Add("@condizione", SqlDbType.NText).Value = condizione

            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message & " in scrivirigheOrdine ")
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Inserts the AnagrafeACQ row for an Anagrafe serial. On success the connection is closed and
    ''' True is returned. After a SqlException the message is shown, control falls out of the Try to
    ''' the Close below, and the function ends with its default value False. Other exceptions
    ''' propagate.
    ''' </summary>
    Public Function FWScriviAnagrafeACQ(Anagrafe As Long) As Boolean
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO AnagrafeACQ  " &
  " ( Anagrafe ) VALUES " &
  " ( @Anagrafe ) "

        Try
            With Sqlcomm.Parameters

                .Add("@Anagrafe", SqlDbType.Int).Value = Anagrafe

            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Sqlconn.Close()
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message)
        End Try
        Sqlconn.Close()

    End Function
    ''' <summary>
    ''' Inserts the AnagrafeVen row for an Anagrafe serial. pagamento and VenCodivaEs come from the
    ''' caller, several fields are read from dichiarazioni at call time, and the rest are fixed in
    ''' code. Like FWScriviAnagrafeACQ, it returns True on success and its default False after a
    ''' shown SqlException.
    ''' </summary>
    Public Function FWScriviAnagrafeVEN(Anagrafe As Long, pagamento As Integer, VenCodivaEs As Long) As Boolean
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Dim clausolaVenCodIvaEs As String = ""
        Dim clausolaVenCodIvaEsValori As String = ""
        Sqlconn.ConnectionString = Fwstrconn


        ' VenCodivaEs is included in the column list, the values list and the parameters only when
        ' it is positive. These three places share this test and must stay in step.
        If VenCodivaEs > 0 Then
            clausolaVenCodIvaEs = ", VenCodivaEs "
            clausolaVenCodIvaEsValori = ", @VenCodivaEs"

        End If

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO AnagrafeVen  " &
  " ( Anagrafe ,  VenPagam , vensottoc,  vencontrop , Venaddbolli , VenValuta, VenAlliva ,  VenPartitario, VenutiConai, VenAddinsoluti, Venaddcauzionevuoti, VenListino,Venagente,  VenCategoria " & clausolaVenCodIvaEs & ")" &
  " VALUES  " &
  " ( @Anagrafe , @VenPagam , @vensottoc,  @vencontrop , @Venaddbolli , @VenValuta, @VenAlliva ,  @VenPartitario, @VenutiConai, @VenAddinsoluti, @Venaddcauzionevuoti, @VenListino, @venagente, @VenCategoria " & clausolaVenCodIvaEsValori & ") "
        Try
            With Sqlcomm.Parameters
                .Add("@Anagrafe", SqlDbType.Int).Value = Anagrafe
                .Add("@VenPagam", SqlDbType.NVarChar).Value = pagamento
                .Add("@vensottoc", SqlDbType.Int).Value = dichiarazioni.fwvensotto
                .Add("@vencontrop", SqlDbType.Int).Value = dichiarazioni.fwvencontrop
                .Add("@venaddbolli", SqlDbType.Int).Value = 0
                .Add("@venvaluta", SqlDbType.Int).Value = 1000
                .Add("@venalliva", SqlDbType.Int).Value = 1
                .Add("@venpartitario", SqlDbType.Int).Value = 1
                .Add("@Venuticonai", SqlDbType.Int).Value = 66000
                .Add("@VenAddInsoluti", SqlDbType.Int).Value = 1
                .Add("@VenAddCauzionevuoti", SqlDbType.Int).Value = 1
                .Add("@VenListino", SqlDbType.Int).Value = dichiarazioni.FwListino
                .Add("@VenAgente", SqlDbType.Int).Value = dichiarazioni.FwVenAgente
                .Add("@VenCategoria", SqlDbType.Int).Value = dichiarazioni.FwVenCategoria

                If VenCodivaEs > 0 Then
                    .Add("@VenCodivaEs", SqlDbType.Int).Value = VenCodivaEs

                End If


            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Sqlconn.Close()
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message)
        End Try
        Sqlconn.Close()

    End Function
    ''' <summary>
    ''' Proposes the next Anagrafe codice: it takes the codice of the row with the highest serial
    ''' among codes below '999999' and adds one to its numeric value. Only ArgumentException is
    ''' caught, and it gives "".
    ''' </summary>
    Public Function FWAssegnaAnagrafeAutomatico() As String
        '    Query su database per ritornare il codice 
        Dim conn As SqlConnection
        conn = New SqlConnection(Fwstrconn)

        Dim risposta As String = ""
        Dim sql As String = ""
        Dim Ultimocodice As String = ""
        Dim codice As String = ""
        Dim UltimoIntero As Integer = 0

        ' Ordering is by serial, not by codice, so the result follows the row with the highest
        ' serial even if another row has a higher codice.
        sql = "SELECT top 1 serial ,codice FROM  ANAGRAFE where codice<'999999' order by serial desc"

        Try
            conn.Open()
            Dim cmd = New SqlCommand(sql, conn)
            Dim sqlreader As SqlDataReader
            sqlreader = cmd.ExecuteReader()
            If sqlreader.HasRows Then
                While sqlreader.Read()
                    ' Column 1 is codice; serial in column 0 only serves the ORDER BY.
                    Ultimocodice = sqlreader(1)
                End While
            End If
            sqlreader.Close()
            conn.Close()

            If Ultimocodice <> "" Then
                codice = Ultimocodice
                ' Val reads the leading digits, so "000123" yields "124" without the leading
                ' zeros, and a codice with no leading digits yields "1".
                UltimoIntero = Val(codice) + 1

            Else
                UltimoIntero = 1

            End If

            risposta = UltimoIntero.ToString
            Return risposta

        Catch ex As ArgumentException
            MsgBox("Errore in verifica esistenza anagrafe cliente " & ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Inserts one OrdiniImpegniRiepilogo row for the head serial OrdineImpegno, with ordinamento
    ''' stored as given. Returns True, or False after a message box for a SqlException, and the
    ''' Finally closes the connection.
    ''' </summary>
    Public Function FwScriviRiepilogoOrdine(OrdineImpegno As Long, omaggio As Long, codiceiva As Long, aliquotaiva As Single, MerceNetto As Single, merceNettoscontato As Single, valutamercenetto As Single, rigaimponibile As Single, rigaImposta As Single, valutarigaimponibile As Single, valutaRigaImposta As Single, ordinamento As Integer) As Boolean
        Dim OrdiniImpegniRiepilogo As String = "OrdiniImpegniRiepilogo"
        Dim Sqlconn As New SqlConnection
        Dim esito As Boolean = False
        Sqlconn.ConnectionString = Fwstrconn

        Dim Sqlcomm As New SqlCommand
        Sqlcomm.Connection = Sqlconn
        Sqlcomm.CommandText = "INSERT INTO " & OrdiniImpegniRiepilogo & "( OrdineImpegno ,codiceiva ,omaggio, aliquota ,   MerceNetto ,  merceNettoscontato ,  valutamercenetto , valutamercenettoscontato,   rigaimponibile ,  rigaImposta ,  valutarigaimponibile ,   valutaRigaImposta ,  ordinamento ) " &
" VALUES  (@OrdineImpegno ,@codiceiva ,@omaggio, @aliquota,   @MerceNetto ,  @merceNettoscontato ,  @valutamercenetto ,@valutamercenettoscontato,   @rigaimponibile ,  @rigaImposta ,  @valutarigaimponibile ,   @valutaRigaImposta ,  @ordinamento)"

        Try
            With Sqlcomm.Parameters
                .Add("@OrdineImpegno", SqlDbType.Int).Value = OrdineImpegno
                .Add("@CodiceIva", SqlDbType.Int).Value = codiceiva
                .Add("@Omaggio", SqlDbType.Int).Value = omaggio
                ' aliquotaiva is written to the aliquota column. Unlike fwScriviTestaOrdine, none
                ' of these amounts is rounded before binding.
                .Add("@Aliquota", SqlDbType.Decimal, 2).Value = aliquotaiva
                .Add("@MerceNetto", SqlDbType.Decimal, 2).Value = MerceNetto
                .Add("@MerceNettoscontato", SqlDbType.Decimal, 2).Value = merceNettoscontato

                .Add("@ValutaMerceNetto", SqlDbType.Decimal, 2).Value = valutamercenetto
                .Add("@ValutaMerceNettoscontato", SqlDbType.Decimal, 2).Value = valutamercenetto
                .Add("@rigaimponibile", SqlDbType.Decimal, 2).Value = rigaimponibile
                .Add("@rigaimposta", SqlDbType.Decimal, 2).Value = rigaImposta
                .Add("@valutarigaimponibile", SqlDbType.Decimal, 2).Value = valutarigaimponibile
                .Add("@valutarigaimposta", SqlDbType.Decimal, 2).Value = valutaRigaImposta
                .Add("@Ordinamento", SqlDbType.Int).Value = ordinamento
            End With
            Sqlconn.Open()
            Sqlcomm.ExecuteNonQuery()
            esito = True
            Return esito
        Catch excpt As SqlException
            MsgBox(excpt.Message & " in scriviOrdine_riepilogo ")
            esito = False
            Return esito
        Finally
            Sqlconn.Close()
        End Try
    End Function

End Module
