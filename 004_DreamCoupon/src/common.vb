' Shared helpers for a Windows Forms program. Public module fields hold connection and
' configuration values, which are read from a text file and from a password-protected Access
' database. The module also wraps SQL Server and Access queries, fills combo boxes, styles grids,
' formats dates and times, and filters keystrokes. The SQL helpers take a connection string on
' each call, except ScriviTabellaIDDescrizione, which uses mystriconn. Most data helpers report a
' failure in a message box and return a neutral value (empty table, 0, "" or -1) instead of
' throwing.
Imports System.Data.SqlClient
Imports System.IO
Module common
    ''' <summary>
    ''' SQL Server connection string used by ScriviTabellaIDDescrizione; no method in this module
    ''' assigns it, so it must be set before that call.
    ''' </summary>
    Public mystriconn As String
    Public mydatabaseDream As String
    ''' <summary>
    ''' Filled by LeggiCredenzialiDRWEB from the Access configuration table.
    ''' </summary>
    Public druser As String
    Public drpwd As String
    Public drdeposito As String
    Public drsqldbname As String
    Public draction As String
    ''' <summary>
    ''' Filled by LeggiParametriDream; a null column becomes "".
    ''' </summary>
    Public mastrocli As String
    Public mastrofor As String
    Public DreamConn As String
    Public DataFittizia As DateTime = "01/01/2000"
    ''' <summary>
    ''' Returns the first line of the text file, or "" when the file has no lines; an empty argument
    ''' falls back to the fixed default path. A missing file makes StreamReader throw to the caller.
    ''' </summary>
    Function GetPathFileDream(fileini As String) As String
        If Len(fileini) = 0 Then fileini = "c:\dream_loc\user.txt"
        Dim pathfiledream As String = ""
        Dim objFile As New StreamReader(fileini)
        Dim sLine As String = ""
        Dim arrText As New ArrayList()
        Do
            sLine = objFile.ReadLine()
            If sLine IsNot Nothing Then
                pathfiledream = sLine
                Exit Do
            End If
        Loop Until sLine Is Nothing
        objFile.Close()
        Return pathfiledream
    End Function
    ''' <summary>
    ''' Reads at most one PARAMETRI row; if the table is empty the loop never runs and mastrocli and
    ''' mastrofor keep whatever they held before (Nothing at start).
    ''' </summary>
    Sub LeggiParametriDream(accdb)
        Dim dt As DataTable
        dt = LeggiTabellaAccess(accdb, "Select top 1 mastrocli,mastrofor from PARAMETRI ")
        For Each riga As DataRow In dt.Rows
            If Not IsDBNull(riga("MASTROCLI")) Then mastrocli = riga("MASTROCLI") Else mastrocli = ""
            If Not IsDBNull(riga("MASTROFOR")) Then mastrofor = riga("MASTROFOR") Else mastrofor = ""
        Next
    End Sub

    ''' <summary>
    ''' Each matching row sets one field; if a command appears twice, the last row read wins, and a
    ''' command that is absent leaves its field unchanged.
    ''' </summary>
    Sub LeggiCredenzialiDRWEB(accdb)
        Dim dt As DataTable
        dt = LeggiTabellaAccess(accdb, "Select comando,parametro from configurazione  where comando like 'DRWEB_%' ")
        For Each riga As DataRow In dt.Rows
            ' Select Case compares exact names, so any other rows the LIKE pattern returns are
            ' ignored.
            Select Case riga("comando").ToString
                Case "DRWEB_USER"
                    If Not IsDBNull(riga("parametro")) Then druser = riga("parametro") Else druser = ""
                Case "DRWEB_PWD"
                    If Not IsDBNull(riga("parametro")) Then drpwd = riga("parametro") Else drpwd = ""
                Case "DRWEB_ACTION"
                    If Not IsDBNull(riga("parametro")) Then draction = riga("parametro") Else draction = ""
                Case "DRWEB_DEPOSITO"
                    ' The deposit and database name are stored upper-cased; user, password and
                    ' action are kept as read.
                    If Not IsDBNull(riga("parametro")) Then drdeposito = UCase(riga("parametro")) Else drdeposito = ""
                Case "DRWEB_DB"
                    If Not IsDBNull(riga("parametro")) Then drsqldbname = UCase(riga("parametro")) Else drsqldbname = ""
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Opens and immediately closes a connection just to test that the server is reachable; on
    ''' failure it shows a critical box and returns False.
    ''' </summary>
    Function VerificaConnessioneServer(strConn As String) As Boolean
        Dim Server As String
        ' InStr is 1-based, so Left(strConn, pos - 1) keeps the text before the first semicolon,
        ' e.g. "Data Source=X;User Id=..." gives "Data Source=X".
        Dim curPosizione As Integer = InStr(strConn, ";")
        Server = Left(strConn, curPosizione - 1)
        Dim Connessione As SqlConnection = New SqlConnection(strConn)
        Try
            Connessione.Open()
            Connessione.Close()
            Return True
        Catch
            MsgBox("Errore connessione server ", vbCritical)
            Connessione.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' With id &gt; 0 it updates that row's Descrizione and returns id; with id = 0 it inserts a
    ''' row and returns the new identity; after an error it shows the message and returns -1.
    ''' </summary>
    Function ScriviTabellaIDDescrizione(nometabella As String, id As Integer, Descrizione As String) As Long
        Dim strsqli As String
        Dim strsqlU As String
        Dim stringasql As String

        ' SCOPE_IDENTITY gives the identity generated by this insert in the same batch, and
        ' ExecuteScalar reads it as the first value returned.
        strsqli = " SET NOCOUNT ON; Insert into " & nometabella & "  (Descrizione) values (@Descrizione)  ; SELECT SCOPE_IDENTITY()"
        strsqlU = "Update " & nometabella & " Set Descrizione=@Descrizione where Id=" & id

        If id > 0 Then stringasql = strsqlU Else stringasql = strsqli
        Dim objConnection As New SqlClient.SqlConnection(mystriconn)
        Dim objCommand As New SqlClient.SqlCommand(stringasql, objConnection)
        Try
            ' Descrizione is passed as a parameter, so quotes in it need no escaping; the table
            ' name and id are concatenated into the text.
            objCommand.Parameters.AddWithValue("@Descrizione", Descrizione)
            objConnection.Open()
            If id = 0 Then
                Dim nuovoId As Integer = objCommand.ExecuteScalar
                Return nuovoId
            Else
                objCommand.ExecuteNonQuery()
                Return id
            End If

        Catch ex As Exception
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            MessageBox.Show(ex.Message, "Tabella  " & nometabella, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return -1
        Finally
            ' Finally runs on every path, including after the Return statements.
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
        End Try
    End Function
    ''' <summary>
    ''' Uses the Jet 4.0 OLE DB provider and returns the first result table; a query with no rows
    ''' gives that table with no rows.
    ''' </summary>
    Public Function LeggiTabellaAccess(ByVal nomedb As String, ByVal strsql As String) As DataTable
        Dim stringaconnessione As String
        stringaconnessione = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & nomedb & "; Jet OLEDB:Database Password=<ACCESS_DB_PASSWORD>;"
        Dim dataSet As New DataSet
        Dim objconnection As New System.Data.OleDb.OleDbConnection(stringaconnessione)
        ' The connection is opened outside the Try, so an open failure reaches the caller. A query
        ' failure instead shows a message and returns an empty table.
        objconnection.Open()
        Dim dataAdapter As New System.Data.OleDb.OleDbDataAdapter(strsql, objconnection)

        Try
            dataAdapter.Fill(dataSet)
            LeggiTabellaAccess = dataSet.Tables(0)
        Catch EX As Exception

            MessageBox.Show("Impossibile aprire dB  " & nomedb & " in " & EX.Source)
            LeggiTabellaAccess = New DataTable

        Finally
            objconnection.Close()


        End Try
    End Function
    ''' <summary>
    ''' Returns the rows affected, or -1 after showing the error with the critical style (ShowError
    ''' style 2). Unlike LeggiTabellaAccess, a failure to open is caught here too.
    ''' </summary>
    Public Function ACCESSEseguiQuery(ByVal NomeDb As String, ByVal strsql As String) As Long
        ACCESSEseguiQuery = 0
        Dim stringaconnessione As String
        stringaconnessione = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NomeDb & "; Jet OLEDB:Database Password=<ACCESS_DB_PASSWORD>;"
        Dim objconnection As New System.Data.OleDb.OleDbConnection(stringaconnessione)
        Try
            objconnection.Open()
            Dim objCommand As New System.Data.OleDb.OleDbCommand(strsql, objconnection)
            ACCESSEseguiQuery = objCommand.ExecuteNonQuery()


            Return ACCESSEseguiQuery

        Catch EX As Exception
            ShowError(EX.Message & " in " & EX.Source, "", 2)
            ACCESSEseguiQuery = -1

        Finally
            objconnection.Close()


        End Try
    End Function
    ''' <summary>
    ''' The Using block disposes the connection on both Return paths.
    ''' </summary>
    Public Function EstraiDatiTabella(ByVal Strconn As String, ByVal Strsql As String) As DataTable
        'Funzione di base che estrae dati
        Dim svuotatabella As New DataTable
        Using objSqlConnection As New SqlClient.SqlConnection(Strconn)
            Try

                objSqlConnection.Open()
                Dim sqlDataAdapter As New SqlClient.SqlDataAdapter(Strsql, objSqlConnection)
                Dim dataSet As New DataSet

                sqlDataAdapter.Fill(dataSet)
                ' After a failure the message is shown and the function returns an empty table.
                Return dataSet.Tables(0)
            Catch EX As Exception
                MsgBox("Errore ! " & EX.Message & " in " & EX.Source)
                Return svuotatabella
            End Try

        End Using


    End Function
    ''' <summary>
    ''' Reads every row but keeps the last non-null first column: rows "A", null, "B" give "B"; rows
    ''' "A", null give "A"; no rows or an error give "".
    ''' </summary>
    Public Function Leggidescrizioneindb(ByVal strconn As String, ByVal strsql As String) As String
        Leggidescrizioneindb = ""
        Using objConnection As New SqlConnection(strconn)
            Try
                objConnection.Open()
                Dim sleccomando As New SqlCommand(strsql, objConnection)
                Dim slecdataadapter As New SqlDataAdapter(sleccomando)
                Dim mydatareader = sleccomando.ExecuteReader
                If mydatareader.HasRows Then
                    While mydatareader.Read()
                        If Not IsDBNull(mydatareader.Item(0)) Then
                            Leggidescrizioneindb = mydatareader.Item(0)
                        End If
                    End While
                End If
                mydatareader.Close()


            Catch EX As Exception
                MsgBox("Errore ! " & EX.Message & " in " & EX.Source)
            Finally
                objConnection.Close()
            End Try

        End Using

    End Function
    ''' <summary>
    ''' Same scan as Leggidescrizioneindb, converted to Double. The default 0 also stands for no
    ''' row, only nulls, or an error. A value that cannot convert raises an error that the Catch
    ''' reports, keeping the last value assigned before it.
    ''' </summary>
    Public Function LeggiValoreindb(ByVal strconn As String, ByVal strsql As String) As Double
        LeggiValoreindb = 0
        Using objConnection As New SqlConnection(strconn)
            Try
                objConnection.Open()
                Dim sleccomando As New SqlCommand(strsql, objConnection)
                Dim slecdataadapter As New SqlDataAdapter(sleccomando)
                Dim mydatareader = sleccomando.ExecuteReader
                If mydatareader.HasRows Then
                    While mydatareader.Read()
                        If Not IsDBNull(mydatareader.Item(0)) Then
                            LeggiValoreindb = mydatareader.Item(0)
                        End If
                    End While
                End If
                mydatareader.Close()

            Catch EX As Exception
                MsgBox("Errore ! " & EX.Message & " in " & EX.Source)
            Finally
                objConnection.Close()
            End Try

        End Using


    End Function

    ''' <summary>
    ''' Same last-non-null scan returning a Long; 0 when nothing was read.
    ''' </summary>
    Public Function GETId(ByVal strconn As String, ByVal strsql As String) As Long
        GETId = 0
        Using objConnection As New SqlConnection(strconn)
            Try
                objConnection.Open()
                Dim sleccomando As New SqlCommand(strsql, objConnection)
                Dim slecdataadapter As New SqlDataAdapter(sleccomando)
                Dim mydatareader = sleccomando.ExecuteReader
                If mydatareader.HasRows Then
                    While mydatareader.Read()
                        If Not IsDBNull(mydatareader.Item(0)) Then
                            GETId = mydatareader.Item(0)
                        End If
                    End While
                End If
                mydatareader.Close()

            Catch EX As Exception
                MsgBox("Errore ! " & EX.Message & " in " & EX.Source)
            Finally
                objConnection.Close()
            End Try

        End Using

    End Function

    ''' <summary>
    ''' Finally disposes the connection on both Exit Function paths.
    ''' </summary>
    Public Function EseguiQuery(ByVal Strconn As String, ByVal strsql As String) As Long
        ' Funzione esegue la query passata in input'

        Dim objSqlConnection As New SqlClient.SqlConnection(Strconn)
        Dim objSqlCommand As SqlClient.SqlCommand
        EseguiQuery = 0
        Try
            objSqlConnection.Open()
            objSqlCommand = New SqlClient.SqlCommand(strsql, objSqlConnection)
            ' Returns rows affected, or -1 after an error.
            EseguiQuery = objSqlCommand.ExecuteNonQuery
            objSqlCommand.Dispose()
            objSqlConnection.Close()

            Exit Function
        Catch ex As Exception
            MsgBox("Esegui query error " & ex.Message)
            EseguiQuery = -1
            If objSqlConnection.State = ConnectionState.Open Then objSqlConnection.Close()
            Exit Function
        Finally
            If Not objSqlConnection Is Nothing Then objSqlConnection.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Binding needs the query to return columns named Descrizione (shown) and CODICE (value).
    ''' </summary>
    Public Sub CaricaCombo(ByVal cmb As ComboBox, ByVal strconn As String, ByVal Strsql As String, ByVal Seleziona As Boolean)
        Dim dttipologia As DataTable = EstraiDatiTabella(strconn, Strsql)

        cmb.DataSource = dttipologia

        cmb.DisplayMember = "Descrizione"
        cmb.ValueMember = "CODICE"
        cmb.DropDownStyle = ComboBoxStyle.DropDownList
        ' An empty list has no index 0 to select.
        If cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' The first column is taken as the code and the second as the description. A row (5, "Rossi")
    ''' is added, while (0, "X") or (7, null) is skipped. With Seleziona true, the placeholder stays
    ''' at index 0.
    ''' </summary>
    Sub CaricaCombo_Dynamic(ByVal cmb As ComboBox, ByVal strconn As String, ByVal Strsql As String, ByVal Seleziona As Boolean)
        Dim dt As DataTable = EstraiDatiTabella(strconn, Strsql)
        Dim cod As Long = 0
        Dim desc As String
        cmb.Items.Clear()
        If Seleziona Then
            cmb.Items.Add("- Seleziona -")
        End If
        For Each readRow As DataRow In dt.Rows
            ' IIf evaluates both arguments; DBNull maps to 0, so the row is dropped by the check
            ' below.
            cod = IIf(readRow.Item(0) Is DBNull.Value, 0, readRow.Item(0))
            desc = IIf(readRow.Item(1) Is DBNull.Value, "", readRow.Item(1).ToString)
            If cod > 0 And Len(desc) > 0 Then
                ' The item shows the description (its Key) and keeps the code as its Value.
                cmb.DisplayMember = "Key"
                cmb.Items.Add(New DictionaryEntry(desc, cod.ToString))
            End If
        Next
        ' Selects the placeholder when Seleziona is true, otherwise the first loaded entry.
        If cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
        cmb.DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' Same binding as CaricaCombo on the inner ComboBox, but it sets no initial selection.
    ''' </summary>
    Public Sub CaricatoolstripCombo(ByVal cmb As ToolStripComboBox, ByVal strconn As String, ByVal Strsql As String, ByVal itemseleziona As Boolean)
        cmb.DropDownStyle = ComboBoxStyle.DropDownList
        Dim dttipologia As DataTable
        dttipologia = EstraiDatiTabella(strconn, Strsql)
        cmb.ComboBox.DataSource = dttipologia
        cmb.ComboBox.DisplayMember = "Descrizione"
        cmb.ComboBox.ValueMember = "CODICE"

    End Sub
    ''' <summary>
    ''' With AutoGenerateColumns off, the grid shows only columns defined before binding.
    ''' </summary>
    Public Sub proprietaGriglia(ByVal grid1 As DataGridView)

        grid1.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
        grid1.RowHeadersWidth = 15
        grid1.DefaultCellStyle.ForeColor = Color.Black
        grid1.AlternatingRowsDefaultCellStyle.BackColor = Color.LightGray
        grid1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        grid1.AutoGenerateColumns = False
        grid1.ReadOnly = True

    End Sub
    ''' <summary>
    ''' Style 0 shows information, 1 an exclamation, and any other value a critical icon; an empty
    ''' title is replaced.
    ''' </summary>
    Public Sub ShowError(ByVal testo As String, ByVal titolo As String, ByVal stile As Integer)

        If titolo.Length = 0 Then titolo = "Attenzione!"

        If stile = 0 Then
            MsgBox(testo, MsgBoxStyle.Information, titolo)
        ElseIf stile = 1 Then
            MsgBox(testo, MsgBoxStyle.Exclamation, titolo)
        Else
            MsgBox(testo, MsgBoxStyle.Critical, titolo)
        End If
    End Sub
    ''' <summary>
    ''' Counts only Saturdays and Sundays, stepping one day at a time; e.g. Monday to the following
    ''' Sunday gives 2.
    ''' </summary>
    Public Function GiorniNonLavorativi(ByVal DataInizio As Date, ByVal DataFine As Date) As Integer
        ' Funzione che restituisce il numero di giorni non lavorativi compresi tra due date'
        Dim giorni_non_lavorativi As Integer = 0
        Dim num As Integer
        ' Both ends are counted, so a range from a Friday to the next Monday gives 2. A start after
        ' the end gives 0.
        Do While DataInizio <= DataFine
            num = DataInizio.DayOfWeek
            If num = DayOfWeek.Sunday Or num = DayOfWeek.Saturday Then
                giorni_non_lavorativi = giorni_non_lavorativi + 1
            End If
            DataInizio = DateAdd("d", 1, DataInizio)
        Loop
        Return giorni_non_lavorativi
    End Function
    ''' <summary>
    ''' Reads fixed positions (day 1-2, month 4-5, year 7-10), so the input must be zero-padded
    ''' dd/MM/yyyy; the result is yyyy/MM/dd, or "" when IsDate rejects the text.
    ''' </summary>
    Public Function ConvertidatainformatoUSA(ByVal datait As String) As String
        Dim datanew As String = ""
        If IsDate(datait) Then
            Dim day As String = datait.Substring(0, 2)
            Dim month As String = datait.Substring(3, 2)
            Dim year As String = datait.Substring(6, 4)
            datanew = year & "/" & month & "/" & day
        End If
        Return datanew
    End Function
    ''' <summary>
    ''' The "/" in the pattern is output as the current culture's date separator.
    ''' </summary>
    Public Function Oggi() As String
        Return Format(Now, "dd/MM/yyyy")
    End Function
    ''' <summary>
    ''' HH gives a 24-hour clock.
    ''' </summary>
    Public Function OraCorrente(ByVal secondi As Boolean) As String
        If secondi Then
            Return Format(Now, "HH:mm:ss")
        Else
            Return Format(Now, "HH:mm")
        End If
    End Function
    ''' <summary>
    ''' Integer division splits the total, e.g. 135 gives Ore 2 and Minuti1 15, so the result is
    ''' "2:15". Zero or negative minutes give "".
    ''' </summary>
    Public Function ConvertiMinutiinOre(ByVal minuti As Long) As String
        ConvertiMinutiinOre = ""
        Dim Ore As Integer = minuti \ 60
        Dim Minuti1 As Long = minuti Mod 60
        If minuti > 0 Then
            ConvertiMinutiinOre = Format(Ore, "##0") & ":" & Format(Minuti1, "00")
        End If
    End Function
    ''' <summary>
    ''' Both arguments must be five-character "HH:mm" strings, otherwise "" is returned. For
    ''' example, "08:30" to "10:15" gives "105". An end before the start gives a negative number,
    ''' and "n0" adds thousand separators.
    ''' </summary>
    Public Function CalcolaMinuti(ByVal a As String, ByVal b As String) As String
        CalcolaMinuti = ""
        If a.Length = 5 And b.Length = 5 Then
            Dim inizio As TimeSpan = TimeSpan.Parse(a)
            Dim fine As TimeSpan = TimeSpan.Parse(b)
            Dim minuti = fine.Subtract(inizio).TotalMinutes
            CalcolaMinuti = minuti.ToString("n0")
        End If
    End Function
    Public Function getinteger(ByVal keychar) As Boolean
        getinteger = True
        ' Only digits and backspace are accepted.
        If Asc(keychar) <> Keys.Back Then
            ' Keys.D0 to Keys.D9 are 48 to 57, the same codes as the characters '0' to '9', and
            ' Keys.Back is 8, the backspace character.
            If Asc(keychar) < Keys.D0 Or Asc(keychar) > Keys.D9 Then
                getinteger = False
                Exit Function
            End If
        End If
        Return getinteger
    End Function
    ''' <summary>
    ''' Returns the character to accept, or "" to reject it. A comma becomes ".". A decimal point is
    ''' refused as the first character or when the text already has a "." past its first position.
    ''' For example, text "12" plus "," gives "." and empty text plus "." gives "".
    ''' </summary>
    Public Function getreal(ByVal keychar As String, ByVal txtbox As TextBox) As String

        Dim mykeychar As Short = Asc(keychar)
        If mykeychar < Keys.D0 And mykeychar <> Keys.Back And mykeychar <> 24 And keychar <> "." And keychar <> "," Then mykeychar = 0
        ' Anything above '9', such as letters, is rejected.
        If mykeychar > Keys.D9 Then mykeychar = 0
        If keychar = "," Then mykeychar = 46
        If txtbox.TextLength = 0 And mykeychar = 46 Then mykeychar = 0
        If mykeychar = 46 And txtbox.Text.IndexOf(".") > 0 Then mykeychar = 0
        If mykeychar > 0 Then
            getreal = Chr(mykeychar)
        Else : getreal = ""
        End If
        Return getreal
    End Function
    ''' <summary>
    ''' Keys.A to Keys.Z are 65 to 90, matching upper-case letters, and 97 to 122 are the lower-case
    ''' ones. Backspace and code 24 pass, so "a" gives "a" and "1" gives "". Accented letters above
    ''' 122 are rejected.
    ''' </summary>
    Public Function getlettere(ByVal keychar As String) As String
        getlettere = ""
        Dim mykeychar As Short = Asc(keychar)
        If mykeychar < Keys.A And mykeychar <> Keys.Back And mykeychar <> 24 Then mykeychar = 0
        If mykeychar > Keys.Z And mykeychar < 97 Then mykeychar = 0
        If mykeychar > 122 Then mykeychar = 0
        If mykeychar > 0 Then
            getlettere = Chr(mykeychar)
        Else : getlettere = ""
        End If
        Return getlettere
    End Function

    ''' <summary>
    ''' Accepts "dd/MM/yyyy" or "ddMMyyyy" and returns it as "dd/MM/yyyy" when it parses under it-IT
    ''' rules, otherwise "". For example, day 31 in month 02 fails to parse and gives "".
    ''' </summary>
    Public Function ControllaData(d As String) As String
        Dim MyProvider As New System.Globalization.CultureInfo("it-IT")
        Dim str, d1, M, a As String
        Dim dataritorno As String = ""
        If Len(d) = 10 Then
            ' A ten-character input with other separators such as "-" stays ten characters long
            ' and is rejected by the length check below.
            d = Replace(d, "/", "")
        End If
        If Len(d) = 8 Then
            d1 = d.Substring(0, 2)
            M = d.Substring(2, 2)
            a = d.Substring(4, 4)
            str = d1 & "/" & M & "/" & a
            Try
                Dim calc As Date = Convert.ToDateTime(str, MyProvider)
                dataritorno = str
                ControllaData = dataritorno
                Exit Function
            Catch ex As Exception
                dataritorno = ""
                ControllaData = dataritorno
                Exit Function
            End Try
        Else
            ControllaData = dataritorno
        End If
    End Function
    ''' <summary>
    ''' Process.Start with a file name opens it in its associated program; names of four characters
    ''' or fewer are ignored, and errors are shown with the information style.
    ''' </summary>
    Public Sub ApriFileEsterno(ByVal Nomefile As String)
        ' Procedura che apre un file esterno selezionato dall'utente

        If Nomefile.Length > 4 Then
            Try
                System.Diagnostics.Process.Start(Nomefile)
            Catch myerror As Exception
                ShowError("Errore nel tentativo di aprire il file " & Nomefile & " " & myerror.Message, "", 0)
            End Try
        End If

    End Sub

End Module
