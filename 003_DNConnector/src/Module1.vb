' Reads orders, order lines and arbitrary queries from SQL Server into DataTables, tests whether a
' connection string opens, and turns order-state letters and country codes into descriptions or
' serials. Each reader fills a DataSet through a SqlDataAdapter and returns its first table, with
' the order readers taking their connection string from ECstrConn. LetturaOrdini and
' EstraiDatiTabella catch SqlException, show a message box and return Nothing, while the
' single-order readers let errors reach the caller. decodificastatoord needs caricatabstatiord to
' have filled tabStatiOrd first.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text.RegularExpressions

Module Module1

    ''' <summary>
    ''' Returns True only if the connection opens. On any exception it shows the message and returns
    ''' False.
    ''' </summary>
    Public Function VerificaConnessioneServer(ByVal strConn As String) As Boolean

        Dim conn As SqlConnection
        Dim ps As Integer
        Dim server As String

        ' A string without ";" makes InStr return 0 and Left throw, before the Try is reached.
        ps = InStr(strConn, ";")
        server = Left(strConn, ps - 1)
        conn = New SqlConnection(strConn)
        Try
            conn.Open()
            conn.Close()
            VerificaConnessioneServer = True
        Catch ex As Exception
            MsgBox("Errore connessione server " & ex.Message, vbCritical)
            conn.Close()
            VerificaConnessioneServer = False
        End Try

    End Function

    ''' <summary>
    ''' With mionumord set, it returns every order whose id lies between mionumord and finoa, newest
    ''' first; for example "100" and "120" give ids 120 down to 100. Otherwise it returns the 100
    ''' highest ids.
    ''' </summary>
    Public Function LetturaOrdini(ultimo As Long, mionumord As String, finoa As String) As DataTable

        Dim strConn As String = ECstrConn
        Dim conn As New SqlConnection(strConn)
        Dim strsql As String
        Dim filtrato As String = ""

        If Len(mionumord) > 0 Then
            filtrato = "  (id between @dal and @al)"
            strsql = "SELECT * FROM ORDINE  WHERE " & filtrato & " order by id desc"
        Else
            ' filtrato is still empty on this path, so only id>0 filters.
            strsql = "SELECT top 100 * FROM ORDINE  WHERE id>0" & filtrato & " order by id desc"
        End If
        Dim comando As New SqlCommand(strsql, conn)
        If Len(mionumord) > 0 Then
            comando.Parameters.AddWithValue("@dal", mionumord)
            ' A Nothing finoa is sent as an empty string.
            comando.Parameters.AddWithValue("@al", If(finoa, ""))
        End If
        Try
            conn.Open()
            Dim da As New SqlDataAdapter(comando)
            Dim ds As New DataSet()
            ' The SQL text serves as the DataSet table name, and the filled table is Tables(0).
            da.Fill(ds, strsql)
            LetturaOrdini = ds.Tables(0)
        Catch ex As SqlException
            MsgBox("Non sono riuscito a connettermi ")
            LetturaOrdini = Nothing
        Finally
            conn.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Each entry is a code letter, "=", then its text. decodificastatoord reads the letter at
    ''' index 0 and the text from index 2, over indexes 0 to 11.
    ''' </summary>
    Public Sub caricatabstatiord()
        tabStatiOrd(0) = "F=Check PayPal"
        tabStatiOrd(1) = "K=Attesa Bonifico"
        tabStatiOrd(2) = "A=In Lavorazione"
        tabStatiOrd(3) = "N=No Pagamento"
        tabStatiOrd(4) = "P=Pendente"
        tabStatiOrd(5) = "V=Confermato da acquisto"
        tabStatiOrd(6) = "C=Confermato"
        tabStatiOrd(7) = "X=Cancellato"
        tabStatiOrd(8) = "R=Rimborso"
        tabStatiOrd(9) = "S=Spedito"
        tabStatiOrd(10) = "O=Consegnato"
        tabStatiOrd(11) = "U=Conf. da cliente"
    End Sub
    ''' <summary>
    ''' Matching ignores case, so "s" matches entry 9 and gives "Spedito". An unknown code comes
    ''' back unchanged.
    ''' </summary>
    Public Function decodificastatoord(stato As String) As String
        Dim stati As String
        Dim tabstati As String
        stati = stato
        For i = 0 To 11
            tabstati = tabStatiOrd(i).Substring(0, 1).ToUpper
            If tabstati = stato.ToUpper Then
                stati = tabStatiOrd(i).Substring(2)
            End If
        Next
        Return stati
    End Function
    ''' <summary>
    ''' Each of the 14 tabNazioni entries holds a key before "=" and a number after "/". A key
    ''' matched case-insensitively yields that number through Val, so "AB=xx/12" gives 12. No match
    ''' gives 0.
    ''' </summary>
    Public Function decodificaNazione_old(nazione As String) As Integer
        Dim piup As Integer
        Dim posis As Integer
        Dim tabnaz As String
        Dim ris As Integer = 0

        For i = 0 To 13
            piup = InStr(tabNazioni(i), "=")
            posis = InStr(tabNazioni(i), "/")
            tabnaz = tabNazioni(i).Substring(0, piup - 1).ToUpper
            If tabnaz = nazione.ToUpper Then
                ris = Val(tabNazioni(i).Substring(posis))
            End If
        Next
        Return ris
    End Function
    ''' <summary>
    ''' Scans nazioni.txt for a line whose uppercased key equals nazione as passed, so the caller
    ''' must pass uppercase. The text after the first "/" is taken as the ISO code, and its serial
    ''' is looked up in stati.
    ''' </summary>
    Public Function decodificaNazione_WM(nazione As String) As Integer

        Dim ris As Integer = 0
        Dim path As String
        Dim sr As StreamReader = Nothing
        Dim line As String
        Dim cont As Integer
        Dim ps As Integer
        Dim ps1 As Integer
        Dim tabnaz As String
        Dim naz As String
        Dim iser As Long
        Dim strsql As String

        path = "c:\vm2fsql\nazioni.txt"
        Try
            'open the text file for reading
            sr = File.OpenText(path)
            cont = 0
            While sr.Peek <> -1  ' FINE DEL FILE
                line = sr.ReadLine
                cont = cont + 1
                ps = InStr(line, "=")
                ' Every line needs "=" and "/"; a line without "=" makes Substring throw, which the
                ' Catch below reports, as it does a missing file.
                tabnaz = line.Substring(0, ps - 1).ToUpper
                ps1 = InStr(line, "/")
                naz = line.Substring(ps1)
                If tabnaz = nazione Then
                    strsql = "Select serial from stati where codiso='" & naz.Replace("'", "''") & "'"
                    iser = FWLeggiSerial(strsql)
                    ris = iser
                    ' The first matching line wins, and the remaining lines go unread.
                    Exit While
                End If
            End While
        Catch ex As Exception
            ' Any failure, including a missing file or a bad line, ends the whole application
            ' after the message.
            MsgBox("Errore nel ciclo di lettura del file di configurazione " & path)
            End
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try

        ' Returns 0 when no line matches.
        Return ris

    End Function
    Public Function decodificaNazione(nazione As String) As Integer

        Dim iser As Long
        Dim strsql As String

        ' Doubling single quotes keeps the code inside the SQL string literal.
        strsql = "Select serial from stati where codiso='" & Replace(nazione, "'", "''") & "'"
        iser = FWLeggiSerial(strsql)
        Return iser

    End Function
    ''' <summary>
    ''' modo "CL" reads only the billing surname and name. Any other value reads every column of the
    ''' order.
    ''' </summary>
    Public Function LetturaOrdinenumero(numord As Long, modo As String) As DataTable

        Dim strConn As String = ECstrConn
        Using conn As New SqlConnection(strConn)
        Dim strsql As String = ""

        Select Case modo
            Case "CL"
                ' numord is a Long, so only a number can reach the concatenated SQL.
                strsql = "SELECT fatturazione_cognome,fatturazione_nome FROM Ordine WHERE id = " & numord

            Case Else
                strsql = "SELECT * FROM Ordine WHERE id = " & numord

        End Select

        Dim comando As New SqlCommand(strsql, conn)
        ' There is no Try here, so connection and SQL errors reach the caller; Using closes the
        ' connection on the way.
        conn.Open()
        Dim da As New SqlDataAdapter(comando)
        Dim ds As New DataSet()
        da.Fill(ds, strsql)
        conn.Close()
        LetturaOrdinenumero = ds.Tables(0)
        End Using

    End Function
    ''' <summary>
    ''' Returns the same rows as LetturaOrdinenumero with a mode other than "CL".
    ''' </summary>
    Public Function LetturaOrdineTestata(numord As Long) As DataTable

        Dim strConn As String = ECstrConn
        Using conn As New SqlConnection(strConn)
        Dim strsql As String

        strsql = "SELECT  * FROM ORDINE  WHERE id=" & numord

        Dim comando As New SqlCommand(strsql, conn)
        conn.Open()
        Dim da As New SqlDataAdapter(comando)
        Dim ds As New DataSet()
        da.Fill(ds, strsql)
        conn.Close()
        LetturaOrdineTestata = ds.Tables(0)
        End Using
    End Function
    ''' <summary>
    ''' Removes every character above U+007F rather than transliterating it, so "Città" becomes
    ''' "Citt".
    ''' </summary>
    Public Function ConvertToASCIIUsingRegex(inputValue As String) As String
        Return Regex.Replace(inputValue, "[^\u0000-\u007F]", String.Empty)
    End Function
    ''' <summary>
    ''' Returns the lines of one order in id order.
    ''' </summary>
    Public Function LetturaOrdineArticoli(numord As Long) As DataTable

        Dim strConn As String = ECstrConn
        Using conn As New SqlConnection(strConn)
        Dim strsql As String = ""

        strsql = "SELECT * from LINEAORDINE Where ordine_id=" & numord & " order by id"

        Dim comando As New SqlCommand(strsql, conn)
        conn.Open()
        Dim da As New SqlDataAdapter(comando)
        Dim ds As New DataSet()
        da.Fill(ds, strsql)
        conn.Close()
        LetturaOrdineArticoli = ds.Tables(0)
        End Using

    End Function
    ''' <summary>
    ''' A grid with a DataSource refuses Rows.Clear, so a bound grid must be unbound first.
    ''' </summary>
    Public Sub puliscidbgrid(dbgrid As DataGridView, associata As Boolean)

        If associata Then
            dbgrid.DataSource = Nothing
        End If
        dbgrid.Rows.Clear()

    End Sub
    Public Function EstraiDatiTabella(StringaConn As String, strsql As String) As DataTable

        Dim strConn As String = StringaConn
        Dim conn As New SqlConnection(strConn)
        Dim comando As New SqlCommand(strsql, conn)
        ' A timeout of 0 makes the command wait without limit for long queries.
        comando.CommandTimeout = 0

        Try
            conn.Open()
            Dim da As New SqlDataAdapter(comando)
            Dim ds As New DataSet()
            da.Fill(ds, strsql)
            EstraiDatiTabella = ds.Tables(0)
        Catch ex As SqlException
            MsgBox("Non sono riuscito a connettermi perchè: " & ex.Message)
            EstraiDatiTabella = Nothing
        Finally
            conn.Dispose()
        End Try

    End Function

End Module
