' Writes customers/suppliers, items and item cost rows to a SQL Server database reached through
' Fwstrconn, and reads single values back from it. Each writer opens its own connection, runs one
' parameterized INSERT or UPDATE chosen by Modo, shows any SqlException in a message box and
' returns whether the command ran. BravoAggiorna_Costi ties the parts together: it reads purchase
' movements from the database named by its argument, resolves each item code to an ID with
' BravoId, fetches the previous standard cost with BravoUltimoCostoArt and calls BravoScriviCosto
' when that cost changed. BravoId and BravoUltimoCostoArt return the first column of the last row
' read, or 0 when no row comes back.
Imports System.Data.SqlClient
Module Bravo
    ''' <summary>
    ''' Returns True once the command has run and False after a SqlException; other exception types
    ''' are not caught and reach the caller. An UPDATE that matches no IdErp still returns True,
    ''' since the affected row count is not checked.
    ''' </summary>
    Public Function BravoScriviSoggetto(Modo As String, IdErp As String, TypeCustSupp As Integer, Companyname As String) As Boolean

        Dim cnFW As New SqlConnection
        Dim Funziona As Boolean = False
        ' An empty Modo defaults to insert; any value other than "I" selects the UPDATE keyed on
        ' IdErp.
        If Modo = "" Then Modo = "I"
        cnFW.ConnectionString = Fwstrconn
        Dim cmd As New SqlCommand
        cmd.Connection = cnFW

        If Modo = "I" Then
            cmd.CommandText = "INSERT INTO BM_CustomersSuppliers    (IdERP,TypeCustSupp,CompanyName) VALUES (@codice , @TypeCustSupp, @CompanyName )"
        Else
            cmd.CommandText = "UPDATE BM_CustomersSuppliers  SET  TypeCustSupp=@TypeCustSupp,  CompanyName=@CompanyName   WHERE IDERP=@codice"
        End If


        Try

            cmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = IdErp
            ' TypeCustSupp goes into a Bit parameter, so 0 is stored as false and a nonzero value
            ' as true.
            cmd.Parameters.Add("@TypeCustSupp", SqlDbType.Bit).Value = TypeCustSupp
            cmd.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = Companyname
            cnFW.Open()
            cmd.ExecuteNonQuery()
                Funziona = True
                cnFW.Close()
                BravoScriviSoggetto = Funziona
        Catch ex As SqlException
            MsgBox(ex.Message)
                cnFW.Close()
                Funziona = False
                BravoScriviSoggetto = Funziona
            Finally


                ' Closing in Finally covers every exit; Close on an already closed connection does
                ' nothing, so the earlier Close calls do not conflict with it.
                cnFW.Close()
        End Try
    End Function


    ''' <summary>
    ''' Parameters are untyped, so each value is converted when it is assigned to its typed SQL
    ''' parameter. The Modo rule of BravoScriviSoggetto chooses between INSERT and an UPDATE keyed
    ''' on IdERP, and the same True/False result and exception handling apply.
    ''' </summary>
    Public Function BravoScriviArticolo(Modo, IdERP, Name, Description, PropositionTypeFinalBalance,
                                        CommitmentType, OverproductionMode, Nature, UseStocks, IdUnitOfMeasure,
                                        DisableItem) As Boolean

        Dim cnFW As New SqlConnection
        Dim Funziona As Boolean = False
        If Modo = "" Then Modo = "I"
        cnFW.ConnectionString = Fwstrconn
        Dim cmd As New SqlCommand
        cmd.Connection = cnFW


        If Modo = "I" Then
            cmd.CommandText = " INSERT INTO BM_Items " & _
                              "(IdERP, Name,Description,PropositionTypeFinalBalance,CommitmentType,OverproductionMode,Nature," & _
                              "UseStocks,IdUnitOfMeasure,DisableItem)  " & _
                              " VALUES ( @ID, @Name, @Description, @PropositionTypeFinalBalance, @CommitmentType, @OverproductionMode, @Nature, @UseStocks, @IdUnitOfMeasure, @DisableItem) "
        Else
            cmd.CommandText = " UPDATE  BM_Items  " &
                              "SET Name=@Name, " &
                              "Description=@Description, " &
                              "PropositionTypeFinalBalance=@PropositionTypeFinalBalance,  " &
                              "CommitmentType=@CommitmentType , " &
                              "OverproductionMode=@OverproductionMode," &
                              "Nature=@Nature,  " &
                              "UseStocks=@UseStocks, " &
                              "IdUnitOfMeasure=@IdUnitOfMeasure, " &
                              "DisableItem=@DisableItem  " &
                              " WHERE IDerp=@ID"
        End If


        Try

            cmd.Parameters.Add("@ID", SqlDbType.NVarChar).Value = IdERP
            cmd.Parameters.Add("@Name", SqlDbType.NVarChar).Value = Name
            cmd.Parameters.Add("@Description", SqlDbType.NVarChar).Value = Description
            cmd.Parameters.Add("@PropositionTypeFinalBalance", SqlDbType.Int).Value = PropositionTypeFinalBalance
            cmd.Parameters.Add("@CommitmentType", SqlDbType.Int).Value = CommitmentType
            cmd.Parameters.Add("@OverproductionMode", SqlDbType.Int).Value = OverproductionMode
            cmd.Parameters.Add("@Nature", SqlDbType.Int).Value = Nature
            cmd.Parameters.Add("@UseStocks", SqlDbType.Int).Value = UseStocks
            cmd.Parameters.Add("@IdUnitOfMeasure", SqlDbType.Int).Value = IdUnitOfMeasure
            cmd.Parameters.Add("@DisableItem", SqlDbType.Int).Value = DisableItem

            cnFW.Open()
            cmd.ExecuteNonQuery()
            Funziona = True
            cnFW.Close()
            BravoScriviArticolo = Funziona
        Catch ex As SqlException
            MsgBox(ex.Message)
            cnFW.Close()
            Funziona = False
            BravoScriviArticolo = Funziona
        Finally


            cnFW.Close()
        End Try
    End Function


        ''' <summary>
        ''' Reads purchase movements (CODMOV 'ACQ') of items in category MP or SL from the database
        ''' named by nomedb. It adds a cost row to BM_ItemCostLists whenever a purchase value
        ''' differs from the item's latest standard cost dated before that purchase. Rows are
        ''' processed in document-date order, so a cost inserted for an earlier date is already
        ''' visible to the lookup for a later one. Two purchases on the same date are not compared
        ''' with each other, because the lookup takes only strictly earlier dates.
        ''' </summary>
        Public Sub BravoAggiorna_Costi(nomedb As String)


            Dim strsql1 As String
            Dim dt As DataTable
            Dim Query, Datdoc, codart As String
            Dim idcodart As Long
            Dim valoreacq, Standardcost, Lastcost, Averagecost As Single
            Dim DataDoc1 As String
            Dim netto As Single
            Dim aggiornaCosto As Boolean
            ' Nothing for a Long is 0, so every cost row is written with stock ID 0.
            Dim idStock As Long = Nothing

            Datdoc = ""
            codart = ""

            ' calcola i costi a partire dagli acquisto delle materie prime e dai conto lavoro 


            Query =
                "SELECT movmag.DATREG, movmag.CODMOV, movmag.CODMAG, movmag.DATDOC, movmag.CODART, movmag.DESART, movmag.TOTALE, ARTICOLI.CATMERCE FROM movmag INNER JOIN ARTICOLI ON movmag.CODART = ARTICOLI.CODART  where CODMOV='ACQ' AND ( ARTICOLI.CATMERCE= 'MP' OR ARTICOLI.CATMERCE='SL') ORDER BY  MOVMAG.DATDOC "


        aggiornaCosto = True

        dt = LeggiTabellaAccess(nomedb, Query)
        For Each row As DataRow In dt.Rows
            ' Reset for each row so that a skipped row does not stop the next one from being
            ' written.
            aggiornaCosto = True


            codart = row("Codart").ToString()
            Datdoc = row("datdoc").ToString()
            ' Format keeps up to five decimals, always showing them all, e.g. 12.3 becomes
            ' "12.30000"; the text is then converted back to Single for valoreacq.
            valoreacq = Format(row("totale"), "#####.####0")

            ' Keeps only the first ten characters of the date text, which is the date part when
            ' the text begins with a ten-character date. Text shorter than ten characters makes
            ' Substring throw, and nothing here catches that exception.
            DataDoc1 = Datdoc.Substring(0, 10)
            ' Single quotes in the item code are doubled so a code such as A'B stays one SQL
            ' string literal. An unknown code yields ID 0 from BravoId.
            idcodart = BravoId("Select IDItem from BDE_10_Items where IDErp='" & codart.Replace("'", "''") & "'")

            ' The query keeps costs strictly before the document date and takes the newest. With
            ' no earlier cost, BravoUltimoCostoArt returns 0, so a first purchase valued 0 writes
            ' nothing and any other value is written.
            strsql1 = "SELECT top 1 StandardCost  FROM BM_ItemCostLists where IDItem = " & idcodart & " and costDate<'" & DataDoc1.Replace("'", "''") & "' order by costdate desc"
            ' da cercare l'ultimo costo per effettuare i confronti 
            Standardcost = BravoUltimoCostoArt(strsql1)

            ' verifica se il costo e' diverso dall'ultimo costo
            ' The stored StandardCost was rounded to four decimals on write, so the purchase value
            ' is rounded the same way before the exact Single comparison.
            If Standardcost = CSng(Math.Round(valoreacq, 4, MidpointRounding.AwayFromZero)) Then
                aggiornaCosto = False

            End If

            ' Example: a previous standard cost of 12.5 and a purchase of 12.50000 leave
            ' aggiornaCosto False, and nothing is written. A purchase of 13.2 inserts a new row
            ' dated DataDoc1.
            Lastcost = valoreacq
            Averagecost = valoreacq
            netto = 0
            If aggiornaCosto = True Then


                ' The purchase value is written as standard, last and average cost.
                BravoScriviCosto("I", idcodart, idStock, DataDoc1, valoreacq, Lastcost, Averagecost, False)
            End If

        Next

        dt.Clear()


    End Sub


    ''' <summary>
    ''' Returns True only when the last row read has an IdErp equal to codconto under VB string
    ''' comparison; a null IdErp is read as "0". Any exception is shown together with the query text
    ''' and gives False.
    ''' </summary>
    Public Function BravoEsisteSoggetto(codconto As String) As Boolean

        Dim strSql As String
        Dim ritorno As Boolean
        strSql = "select IDERP from BM_CustomersSuppliers where IdErp=@codice"
        Try
            Dim objConnection As New SqlConnection(Fwstrconn)
            Dim testoRitorno As String = ""
            objConnection.Open()

            Dim cmd As New SqlCommand(strSql, objConnection)
            cmd.Parameters.AddWithValue("@codice", codconto)

            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then
                While reader.Read
                    If Not IsDBNull(reader(0)) Then
                        testoRitorno = reader(0)
                    Else
                        testoRitorno = "0"
                    End If

                End While

            End If
            reader.Close()
            objConnection.Close()

            If testoRitorno = codconto Then
                ritorno = True
            End If

        Catch ex As Exception
            MsgBox("Errore in BravoEsisteSoggetto " & strSql & ex.ToString())
            ritorno = False
        End Try
        BravoEsisteSoggetto = ritorno
    End Function


        ''' <summary>
        ''' Modo "I" inserts a cost row; any other Modo updates the row of the same item, stock and date.
        ''' </summary>
        Public Function BravoScriviCosto(Modo, IdErp, IdStock, CostDate, StandardCost, LastCost, AverageCost, Deleted) As Boolean

        ' Follows the connection, Modo and error handling pattern of BravoScriviSoggetto. Returns
        ' True once the command has run, even if an UPDATE matched no row.
        Dim cnFW As New SqlConnection
        Dim Funziona As Boolean = False
        If Modo = "" Then Modo = "I"
        cnFW.ConnectionString = Fwstrconn
        Dim cmd As New SqlCommand
        cmd.Connection = cnFW


        ' The UPDATE changes only the cost values and the Deleted flag; item, stock and date
        ' identify the row and stay unchanged.
        If Modo = "I" Then
            cmd.CommandText = " INSERT INTO BM_ItemCostLists " & _
                              "( IdItem, IdStock, CostDate, StandardCost, LastCost, AverageCost, Deleted  )  " & _
                              " VALUES ( @IdCodart, @IdStock,  @CostDate, @StandardCost, @LastCost, @AverageCost, @Deleted ) "
        Else
            cmd.CommandText = " UPDATE  BM_ItemCostLists  " &
                              "SET StandardCost=@StandardCost, " &
                              "LastCost=@LastCost, " &
                              "AverageCost=@AverageCost, " &
                              "Deleted=@Deleted  " &
                              " WHERE IdItem=@IdCodart AND IdStock=@IdStock AND CostDate=@CostDate"
        End If


        Try

            cmd.Parameters.Add("@IdCodart", SqlDbType.NVarChar).Value = IdErp
                cmd.Parameters.Add("@IdStock", SqlDbType.NVarChar).Value = IdStock
                cmd.Parameters.Add("@CostDate", SqlDbType.SmallDateTime).Value = CostDate
                ' StandardCost and LastCost are rounded to four decimals with halves away from
                ' zero, e.g. 12.345678 becomes 12.3457. BravoAggiorna_Costi rounds the purchase
                ' value the same way before comparing it with the stored standard cost.
                cmd.Parameters.Add("@StandardCost", SqlDbType.Real).Value = Math.Round(StandardCost, 4, MidpointRounding.AwayFromZero)

                cmd.Parameters.Add("@LastCost", SqlDbType.Real).Value = Math.Round(LastCost, 4, MidpointRounding.AwayFromZero)
                cmd.Parameters.Add("@AverageCost", SqlDbType.Real).Value = AverageCost
            ' Deleted is sent as an Int, so False is stored as 0.
            cmd.Parameters.Add("@Deleted", SqlDbType.Int).Value = Deleted

            cnFW.Open()
            cmd.ExecuteNonQuery()
            Funziona = True
            cnFW.Close()
            BravoScriviCosto = Funziona
        Catch ex As SqlException
            MsgBox(ex.Message)
            cnFW.Close()
            Funziona = False
            BravoScriviCosto = Funziona
        Finally


            cnFW.Close()
        End Try

    End Function
    ''' <summary>
    ''' Same check as BravoEsisteSoggetto, but against IdERP in BDE_10_Items; its Finally also
    ''' closes the connection when the query fails.
    ''' </summary>
    Public Function BravoEsisteArticolo_OLD(codart As String) As Boolean

        Dim strSql As String
        Dim ritorno As Boolean
        strSql = "select IdERP from BDE_10_Items where IdERP=@codice"
        Dim objConnection As New SqlConnection(Fwstrconn)
        Dim testoRitorno As String = ""
        Try

            objConnection.Open()

            Dim cmd As New SqlCommand(strSql, objConnection)
            cmd.Parameters.AddWithValue("@codice", codart)

            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.HasRows Then
                While reader.Read
                    If Not IsDBNull(reader(0)) Then
                        testoRitorno = reader(0)
                    Else
                        testoRitorno = "0"
                    End If

                End While

            End If
            reader.Close()
            objConnection.Close()

            If testoRitorno = codart Then
                ritorno = True
            End If

        Catch ex As Exception
            MsgBox("Errore in BravoEsisteArticolo " & strSql & ex.ToString())
            ritorno = False
        Finally
            objConnection.Close()

        End Try
        BravoEsisteArticolo_OLD = ritorno

    End Function

    ''' <summary>
    ''' Runs the given SQL text as it is and converts the first column of the last row to a Long
    ''' through Val. No rows give Val("") = 0, and text that does not start with a number also gives
    ''' 0. Only ArgumentException is caught; a SqlException reaches the caller.
    ''' </summary>
    Public Function BravoId(strsql As String) As Long

        Dim strConn As String = Fwstrconn
        Dim objConnection As New SqlConnection(strConn)
        Dim testoRitorno As String = ""

        Try
            objConnection.Open()
            Dim cmd As New SqlCommand(strsql, objConnection)
            Dim reader As SqlDataReader = cmd.ExecuteReader()


            If reader.HasRows Then
                While reader.Read
                    ' Each row overwrites the previous one, so with several rows the last one
                    ' wins.
                    testoRitorno = reader(0)
                End While

            End If

            reader.Close()
            objConnection.Close()
            BravoId = Val(testoRitorno)

        Catch ex As ArgumentException
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString())
            BravoId = 0
        Finally
            objConnection.Close()
        End Try
    End Function


        ''' <summary>
        ''' Works like BravoId but returns a Single, with the same row, empty-result and exception
        ''' rules.
        ''' </summary>
        Public Function BravoUltimoCostoArt(strsql As String) As Single

        Dim strConn As String = Fwstrconn
        Dim objConnection As New SqlConnection(strConn)
        Dim testoRitorno As String = ""

        Try
            objConnection.Open()
            Dim cmd As New SqlCommand(strsql, objConnection)
            Dim reader As SqlDataReader = cmd.ExecuteReader()


            If reader.HasRows Then
                While reader.Read
                    ' The invariant culture turns a value such as 12.5 into "12.5" rather than
                    ' "12,5" under a culture with comma decimals. A null column becomes "" and so
                    ' yields 0.
                    testoRitorno = Convert.ToString(reader(0), Globalization.CultureInfo.InvariantCulture)
                End While

            End If

            reader.Close()
            objConnection.Close()
            ' Val accepts only "." as the decimal separator, which the invariant text above uses.
            BravoUltimoCostoArt = Val(testoRitorno)

        Catch ex As ArgumentException
            MsgBox("Errore in leggidescrizioneindb " & strsql & ex.ToString())
            BravoUltimoCostoArt = 0
        Finally
            objConnection.Close()
        End Try
    End Function

End Module
