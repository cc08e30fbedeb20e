''' <summary>
''' Copies master data, open order confirmations and purchase costs from an Access database, whose
''' path is shown in lbldreamdatabase, into SQL Server tables reached through
''' dichiarazioni.Fwstrconn, with the bravo2020 helpers doing the actual writes. Load fills the
''' database path, the date limit and the connection string, checks the server connection and issues
''' the table creation statements. The export button then runs one fixed sequence: operators, units,
''' carriers, goods appearances, categories, customers and suppliers, items, customer items, order
''' headers and lines, costs, and finally destinations. Most master steps ask whether the code
''' already exists and pass "U" or "I" accordingly. Order and cost tables are instead emptied first
''' and refilled with inserts only.
''' </summary>
Public Class FrmBravoExport

    ''' <summary>
    ''' Shared macro category code, passed both to every exported item category and to every
    ''' exported item, so items and their categories carry the same macro category.
    ''' </summary>
    Dim Default_MacroCategory As String = "004"
    Private Sub CmdExport_Click(sender As Object, e As EventArgs) Handles CmdExport.Click
        ' The export order matters: customers (CLI_ codes) and items are written before the
        ' customer-item links, order headers and lines that refer to them, and order headers are
        ' written before their lines.
        Call pulisciElementi()
        BravoEsporta_Operatori(lbldreamdatabase.Text)
        BravoEsportaUM(lbldreamdatabase.Text)
        BravoEsportaVettori(lbldreamdatabase.Text)
        BravoEsportaAspettoBeni(lbldreamdatabase.Text)
        BravoEsportaCatme(lbldreamdatabase.Text)
        BravoEsporta_Clifor(lbldreamdatabase.Text)
        ProgressBar1.Refresh()
        BravoEsporta_Articoli(lbldreamdatabase.Text)
        ProgressBar2.Refresh()
        BravoEsporta_ClientiArticoli(lbldreamdatabase.Text)
        ' Both order tables are emptied here because the header and line exports below pass only
        ' "I". Without these deletes a second run would insert the same orders again.
        Call FenSql.FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete   FROM  BDE_35_CUstomerOrders")
        Call FenSql.FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete   FROM  BDE_36_CUstomerOrderEntries")
        ' lblDATASYS holds the short date set at load time, so only confirmations dated up to that
        ' day are exported.
        BravoEsporta_TestaConferme(lbldreamdatabase.Text, lblDATASYS.Text)
        ProgressBar3.Refresh()
        BravoEsporta_RigheConferme(lbldreamdatabase.Text, lblDATASYS.Text)
        ProgressBar4.Refresh()
        ' Costs are also written with "I" only, so the cost table is cleared first to avoid
        ' accumulating rows from earlier runs.
        Call FenSql.FWEseguiQuerySql(dichiarazioni.Fwstrconn, "Delete   FROM [BDE_12_ItemsCosts]")
        BravoAggiorna_Costi2020(lbldreamdatabase.Text)
        BravoEsportaDestinazioni(lbldreamdatabase.Text)

        MsgBox("Esecuzione terminata")
    End Sub

    Private Sub pulisciElementi()
    End Sub

    Private Sub FrmBravoExport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    ''' <summary>
    ''' Exports finished goods (PF), semi-finished items (SL) and raw materials (MP) to the items
    ''' table, one upsert per Access row. The row is sent as an update when bravo2020 already knows
    ''' the code and as an insert otherwise.
    ''' </summary>
    Private Sub BravoEsporta_Articoli(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql, codart, desart, CategoMerce, Unmis, Reparto As String
        Dim C_desagg, dismessa, C_Matric, C_peso As String

        Dim numconf, Terzista, soggett As Integer

        Dim flagecr As Boolean = False
        Dim MacroCategory As String = Default_MacroCategory
        Dim IdCodiceFiscaleAzienda As String = ""
        Dim IdERPSupplierNumber As Long = 0
        Dim SupplierName As Boolean = False
        Dim Uphs As Integer = 0
        Dim StdPrice As Single = 0
        Dim LastPrice As Single = 0
        Dim SupplierRef As String = ""
        Dim Active As Boolean = False
        Dim PriceIncludingTax As Boolean = False
        Dim TaxRate As Single = 0
        Dim UseLotMultipleQty As Boolean = False
        Dim LotMultipleQty As Single = 0
        Dim QtyDecimals As Long = 0
        Dim PriceDecimals As Long = 0
        Dim ItemType As Long = 0
        Dim Articolodisattivato As Boolean
        Dim c_esito As Boolean


        ' String comparison in Access selects only the three category codes; rows of any other
        ' category are never exported.
        sql = "Select * from Articoli where (Catmerce='PF' or Catmerce='SL' or catmerce='MP') order by codart"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        ' The bar maximum equals the row count, so the value set inside the loop reaches exactly
        ' the maximum on the last row.
        ProgressBar2.Maximum = rs1.Rows.Count
        Dim UltimaCommessa As String = ""
        Dim ultimaRiga As Long = 0
        Dim conteggio As Integer = 0
        Dim C_CodiceEAN As String
        Dim C_Note As String

        Dim C_Terzii As String = ""
        Dim c_BravoCodCliFor As String
        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            ProgressBar2.Value = conteggio

            codart = riga("codart").ToString

            ' Nullable text columns are turned into empty strings so that the concatenations and
            ' string arguments below never receive DBNull.
            If IsDBNull(riga("Codean")) = False Then
                C_CodiceEAN = riga("Codean").ToString
            Else
                C_CodiceEAN = ""
            End If


            desart = riga("desart").ToString
            If IsDBNull(riga("Note")) = False Then
                C_Note = riga("Note").ToString
            Else
                C_Note = ""
            End If


            CategoMerce = riga("catmerce").ToString

            Unmis = riga("unmis").ToString


            Reparto = riga("RagSta").ToString

            ' Assigned without a DBNull check, so a null Flg_Disattivato makes the Boolean
            ' conversion throw and stops the whole export.
            Articolodisattivato = riga("Flg_Disattivato")
            If IsDBNull(riga("RifAdr")) = False Then
                ' RifAdr is sent to the writer as the item's client/supplier reference, CodiceFoto
                ' as C_Matric and Conduttore as C_peso.
                c_BravoCodCliFor = CType(riga("RifAdr"), String)
            Else
                c_BravoCodCliFor = ""
            End If

            If IsDBNull(riga("CodiceFoto")) = False Then
                C_Matric = CType(riga("CodiceFoto"), String)
            Else
                C_Matric = ""
            End If


            If IsDBNull(riga("Conduttore")) = False Then
                C_peso = CType(riga("Conduttore"), String)
            Else
                C_peso = ""
            End If


            'Qui verifico se c'è già se non c'è creo
            If bravo2020.BravoEsisteArticolo(codart) = True Then
                sql = "U"
            Else
                sql = "I"
            End If
            soggett = 0

            ' soggett encodes the category: SL gives 1, PF gives 2, and MP stays at the 0 set just
            ' above.
            If CategoMerce = "SL" Then
                soggett = 1
            End If
            If CategoMerce = "PF" Then
                soggett = 2
            End If
            'Aggiunta 23-03-2023 
            'la tipologia deve sempre fisico (2L)
            ItemType = 2

            'End Aggiunta

            Uphs = 4
            QtyDecimals = 4
            flagecr = False
            ' Items whose RagSta is "LO" get flagecr; every other department leaves it False.
            If Reparto = "LO" Then flagecr = True
            SupplierName = True

            If Articolodisattivato = True Then
                Active = True
            Else
                Active = False
            End If

            Dim c_idcodjuniore As Integer = 0
            Dim c_microcateg As Integer = 0
            Dim IdERPItemMicroCategory As Long = 0
            Dim IdERPItemJuniorCode As Long = 0
            Dim StockAlertThreshold = 0
            Dim V_useserialnumber = False
            Dim v_useDeadlines = False
            Dim v_useversions = False

            ' Description and note are joined with a space. For example, "Vite M6" with an empty
            ' note becomes "Vite M6 " with a trailing space. The result is passed as both
            ' description arguments.
            Dim Description As String = desart + " " + C_Note
            ' CInt on a VB Boolean gives -1 for True and 0 for False, so Active and flagecr reach
            ' the writer as -1 or 0, not 1 or 0.
            c_esito = bravo2020.Bravo2020ScriviBDE_10_Items(sql,
                                  codart,
                                  Description,
                                  Description,
                                  ItemType,
                                  soggett,
                                  Unmis,
                                  MacroCategory,
                                  CategoMerce,
                                  IdCodiceFiscaleAzienda,
                                  IdERPSupplierNumber,
                                  StdPrice,
                                  LastPrice, CInt(Active),
                                  SupplierRef, CInt(flagecr),
                                  V_useserialnumber,
                                  v_useversions,
                                  TaxRate,
                                  UseLotMultipleQty,
                                  LotMultipleQty,
                                  IdERPItemJuniorCode,
                                  IdERPItemMicroCategory,
                                  C_CodiceEAN, c_BravoCodCliFor, C_Matric, C_peso)
            ProgressBar2.Refresh()

        Next
        ProgressBar2.Refresh()


    End Sub

    ''' <summary>
    ''' Exports customer-specific item data from ArtForn, restricted to codes under the 0104
    ''' account, into the customer-item table. Each key is built as CLI_ plus the customer code,
    ''' matching the customer keys written by BravoEsporta_Clifor.
    ''' </summary>
    Private Sub BravoEsporta_ClientiArticoli(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql1, sql2, sql3, sql4, sql, codart, desart, num_conf, num_fasi, um_princ, Reparto As String
        Dim desagg3, dismessa, C_Matric, C_peso As String
        Dim c_CodeClo, c_itmcldes, c_itmclEan, C_CodiceEAN, CodiceDisegno As String
        Dim numconf, Terzista, soggett As Integer
        Dim c_CodeArt As String
        Dim flagecr As Boolean = False
        Dim MacroCategory As String = Default_MacroCategory
        Dim IdCodiceFiscaleAzienda As String = ""
        Dim IdERPSupplierNumber As Long = 0
        Dim SupplierName As Boolean = False
        Dim Uphs As Integer = 0
        Dim StdPrice As Single = 0
        Dim LastPrice As Single = 0
        Dim SupplierRef As String = ""
        Dim Active As Boolean = False
        Dim PriceIncludingTax As Boolean = False
        Dim TaxRate As Single = 0
        Dim UseLotMultipleQty As Boolean = False
        Dim LotMultipleQty As Single = 0
        Dim QtyDecimals As Long = 0
        Dim PriceDecimals As Long = 0
        Dim ItemType As Integer = 1
        Dim Articolodisattivato As Boolean
        Dim itmcldes1 As String
        Dim itmcldes2 As String
        Dim itmcldes3 As String
        Dim c_itmclflg As String
        ' LIKE '0104%' keeps only rows whose supplier/customer code starts with the customer
        ' account prefix, so Substring(4) below strips that prefix.
        sql = "Select CodartF, [Codice Forn], [Codice per fornitore] as Codxforn, DescrizioneScontrino as desagg, DescrEstesa as desart, Codean, Descrizioneagg3 as Desagg3, FlagECR  from ArtForn WHERE [codice forn] LIKE '0104%'  order by [Codice Forn], codartf  "

        rs1 = LeggiTabellaAccess(nomedb, sql)
        ProgressBar2.Maximum = rs1.Rows.Count
        Dim UltimaCommessa As String = ""
        Dim ultimaRiga As Long = 0
        Dim conteggio As Integer = 0
        Dim c_codforn As String


        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            ProgressBar2.Value = conteggio
            ' Column 1 is [Codice Forn], read by position because it is the second selected
            ' column.
            If IsDBNull(riga(1)) = False Then
                c_codforn = CStr(riga(1))
            Else
                c_codforn = ""
            End If
            ' Strips the four-character account prefix. For example, "01040012" becomes
            ' "CLI_0012". A null code becomes "" and makes Substring(4) throw, because the string
            ' is shorter than four characters.
            c_CodeClo = "CLI_" + c_codforn.Substring(4)

            codart = riga("codartf").ToString

            If IsDBNull(riga("Codxforn")) = False Then
                c_CodeArt = riga("Codxforn").ToString
            Else
                c_CodeArt = ""
            End If


            If IsDBNull(riga("Codean")) = False Then
                C_CodiceEAN = riga("Codean").ToString
            Else
                C_CodiceEAN = ""
            End If

            If IsDBNull(riga("Desart")) = False Then
                c_itmcldes = riga("desart").ToString
            Else
                c_itmcldes = ""
            End If


            If IsDBNull(riga("DesAgg")) = False Then
                itmcldes2 = riga("desAGG").ToString
            Else
                itmcldes2 = ""
            End If


            If IsDBNull(riga("DesAgg3")) = False Then
                itmcldes3 = riga("desAGG3").ToString
            Else
                itmcldes3 = ""
            End If

            If IsDBNull(riga("FlagECR")) = False Then
                c_itmclflg = riga("FlagECR").ToString
            Else
                c_itmclflg = ""
            End If

            ' Because the tests are joined with Or, any row with a non-empty codartf passes
            ' regardless of EAN or description length. The EAN and description tests only matter
            ' when the item code is empty.
            If C_CodiceEAN.Length > 5 Or (c_itmcldes.Length + itmcldes2.Length) + itmcldes3.Length > 10 Or codart.Length > 0 Then
                ' The existence check uses the same CLI_ key as c_CodeClo, so the "U"/"I" choice
                ' refers to the pair that is then written.
                If bravo2020.BravoEsisteClienteArticolo("CLI_" + c_codforn.Substring(4), codart) = True Then
                    sql = "U"
                Else
                    sql = "I"
                End If
                soggett = 0

                Articolodisattivato = bravo2020.Bravo2020ScriviClientiArticoli(sql, c_CodeClo, codart, C_CodiceEAN, c_itmcldes, itmcldes2, itmcldes3, c_CodeArt, c_itmclflg)

                ProgressBar2.Refresh()


            End If
        Next
        ProgressBar2.Refresh()
    End Sub

    ''' <summary>
    ''' Copies operators whose code lies between "01" and "99" as strings into the operators table.
    ''' The value in DocVbanco replaces Codice as the exported code, and operators without it are
    ''' skipped.
    ''' </summary>
    Private Sub BravoEsporta_Operatori(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim um As String = ""
        Dim DescrizioneUM As String = ""
        Dim nome As String = ""
        Dim pass As String = ""
        Dim cf As String = ""
        Dim desagg As String = ""
        Dim desart As String = ""
        Dim flg_movimentata As String = ""
        Dim c_operazione As String = ""
        Dim v_coduser As String = ""
        ' These are text comparisons in Access. Nome>'0' drops empty names, and the Codice range
        ' excludes "01" itself while including "99".
        sql = "Select * from Operatori  where Nome>'0' and ( Codice>'01' and Codice<='99')  order by codice"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        For Each riga As DataRow In rs1.Rows
            um = riga("Codice").ToString
            nome = riga("Nome").ToString
            pass = riga("Password2005").ToString


            If IsDBNull(riga("DocVbanco")) = False Then
                v_coduser = CType(riga("DocVbanco"), String)
            Else
                v_coduser = ""
            End If

            ' Only operators with a DocVbanco value are exported, and that value becomes the key
            ' used for both the existence check and the write.
            If v_coduser.Length > 0 Then
                um = v_coduser
                DescrizioneUM = um


                If bravo2020.Bravo2020EsisteOperatore(um) = True Then
                    c_operazione = "U"
                Else
                    c_operazione = "I"
                End If
                ' The last argument is passed as False for every operator.
                If bravo2020.Bravo2020ScriviOperatori(c_operazione, um, nome, pass, False) = True Then


                Else
                    MsgBox("Errore inserimento um " + um)
                End If

            End If

        Next
    End Sub
    ''' <summary>
    ''' Upserts units of measure into BDE_04_UoM. The unit code is reused as its short description,
    ''' and an empty price calculation type is sent.
    ''' </summary>
    Private Sub BravoEsportaUM(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim um As String = ""
        Dim DescrizioneUM As String = ""
        Dim Descrizione As String = ""
        Dim TipoCalcoloPrezzo As String = ""
        Dim c_operazione As String = ""

        sql = "Select * from Umisura where Descrizione>'0'  order by codice"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        For Each riga As DataRow In rs1.Rows
            um = riga("codice").ToString
            Descrizione = riga("descrizione").ToString

            DescrizioneUM = um
            If bravo2020.Bravo2020EsisteCodiceinTabella("BDE_04_UoM", um) = True Then
                c_operazione = "U"
            Else
                c_operazione = "I"
            End If
            If bravo2020.Bravo2020ScriviBDE_04_UoM(c_operazione, um, DescrizioneUM, Descrizione, TipoCalcoloPrezzo) = True Then
            Else
                MsgBox("Errore inserimento um " + um)
            End If


        Next
    End Sub
    ''' <summary>
    ''' Upserts carriers with their address, VAT number and registration number. NumIscrizione is
    ''' passed in the fiscal code position, and an empty string is passed between address and city.
    ''' </summary>
    Private Sub BravoEsportaVettori(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim codice As String
        Dim RagSoc As String = ""
        Dim indirizzo As String = ""
        Dim nomecitta As String = ""
        Dim sigla_provincia As String = ""
        Dim PartitaIva As String = ""
        Dim CodFiscale As String = ""
        Dim E_Mail As String = ""
        Dim Telefono1 As String = ""
        Dim Telefono2 As String = ""
        Dim fax As String = ""
        Dim conteggio As Long = 0
        Dim c_operazione As String = ""
        ' Ragionesoc>'0' keeps carriers with a non-empty company name that sorts after "0".
        sql = "Select * from Vettori where Ragionesoc>'0'  order by codice"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        Dim tot As Long
        tot = rs1.Rows.Count
        ProgressBar7.Maximum = tot
        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            ProgressBar7.Value = conteggio
            codice = riga("codice").ToString
            RagSoc = riga("RagioneSoc").ToString
            indirizzo = riga("Indirizzo").ToString
            nomecitta = riga("Citta").ToString
            sigla_provincia = riga("Prov").ToString
            PartitaIva = riga("PartitaIva").ToString
            CodFiscale = riga("NumIscrizione").ToString
            'si dovrebbe operare come aggiornamento
            If bravo2020.Bravo2020EsisteCodiceinTabella("Vettori", codice) = True Then
                c_operazione = "U"
            Else
                c_operazione = "I"
            End If
            If bravo2020.Bravo2020ScriviVettori(c_operazione, codice, RagSoc, indirizzo, "", nomecitta, sigla_provincia, PartitaIva, CodFiscale) = True Then

            Else
                MsgBox("Errore inserimento vettore " + codice)
            End If
            ProgressBar7.Refresh()


        Next
        ProgressBar7.Refresh()
    End Sub

    ''' <summary>
    ''' Upserts merchandise categories into BDE_02_ItemCategories, using the description for both
    ''' description fields and Default_MacroCategory as the macro category.
    ''' </summary>
    Private Sub BravoEsportaCatme(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim codice As String = ""
        Dim descrizione As String = ""
        Dim desagg As String = ""
        Dim Reparto As String = ""
        Dim c_operazione As String = ""

        sql = "Select * from [Categorie Merceologiche] where Descrizione>'0'  order by codice"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        For Each riga As DataRow In rs1.Rows
            codice = riga("codice").ToString
            descrizione = riga("descrizione").ToString


            Reparto = codice
            If bravo2020.Bravo2020EsisteCodiceinTabella("BDE_02_ItemCategories", codice) = True Then
                c_operazione = "U"
            Else
                c_operazione = "I"
            End If
            If bravo2020.Bravo2020ScriviBDE_02_ItemCategories(c_operazione, codice, descrizione, descrizione, Default_MacroCategory) = True Then
            Else
                MsgBox("Errore inserimento categ.merc." + codice)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Exports customers and suppliers from the chart of accounts (flag 'B'). Account 0104 becomes
    ''' CLI_ plus code with transfer flag 0, and any other account becomes FOR_ plus code with flag
    ''' 1.
    ''' </summary>
    Private Sub BravoEsporta_Clifor(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim conto As String
        Dim codice, C_Codsogg As String
        Dim c_denominazione As String
        Dim ragsoc As String
        Dim indirizzo As String
        Dim nomecitta As String
        Dim sigla_provincia As String
        Dim Cap As String
        Dim C_flagtrasfe As Integer
        Dim c_operazione As String
        Dim c_IdERPSupplierNumber As String = ""

        Dim c_soggetto As Boolean

        Dim c_denominazione2 As String = ""
        Dim Partitaiva As String = ""
        Dim CodFiscale As String = ""
        Dim c_email As String = ""
        Dim c_fax As String = ""
        Dim c_telefono1 As String = ""
        Dim c_telefono2 As String = ""
        Dim Disattivato As Boolean
        Dim c_descrart As String = ""

        sql = "Select * from piacon where ragsoc>'0'  and flag='B' order by ragsoc"

        rs1 = LeggiTabellaAccess(nomedb, sql)
        Dim Tot As Long = rs1.Rows.Count
        ProgressBar1.Maximum = Tot
        Dim conteggio = 0
        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            C_flagtrasfe = 0
            ProgressBar1.Value = conteggio
            conto = riga("mastro").ToString
            codice = riga("codice").ToString
            ragsoc = riga("ragsoc").ToString
            c_denominazione2 = riga("denominazione").ToString
            indirizzo = riga("indirizzo").ToString

            Cap = riga("cap").ToString
            nomecitta = riga("citta").ToString
            sigla_provincia = riga("provincia").ToString

            Partitaiva = riga("PartitaIva").ToString
            CodFiscale = riga("codfisc").ToString
            c_telefono1 = riga("telefono1").ToString
            c_telefono2 = riga("telefono2").ToString
            c_fax = riga("fax").ToString
            c_email = riga("Email").ToString
            ' CBool fails on a null Disattivato, so every row must carry a value for the export to
            ' continue.
            Disattivato = CBool(riga("Disattivato"))
            ' For example, mastro "0104" with codice "0012" gives "CLI_0012", while any other
            ' mastro with the same code gives "FOR_0012".
            If conto = "0104" Then
                C_flagtrasfe = 0
                C_Codsogg = "CLI_" + codice
            Else
                C_flagtrasfe = 1
                C_Codsogg = "FOR_" + codice
            End If


            ' The existence check runs even for deactivated subjects, but only active ones reach
            ' the write below.
            If bravo2020.Bravo2020EsisteSoggetto(C_Codsogg) = True Then
                c_operazione = "U"
            Else
                c_operazione = "I"
            End If


            ' Both parts are trimmed before joining. For example, "Rossi " and " Srl" give "Rossi
            ' Srl". An empty second name leaves a trailing space.
            c_descrart = Trim(ragsoc) + " " + Trim(c_denominazione2)
            If Disattivato = False Then
                c_soggetto = bravo2020.Bravo2020ScriviSoggetto(c_operazione, C_Codsogg, C_flagtrasfe, c_descrart, indirizzo, Cap, nomecitta, sigla_provincia, Partitaiva, CodFiscale)
            End If
            ProgressBar1.Refresh()


        Next
        ProgressBar1.Refresh()


    End Sub

    ''' <summary>
    ''' Exports delivery destinations, keyed as CLI_ plus the customer code without its account
    ''' prefix, a dash, and the destination number padded to five digits.
    ''' </summary>
    Private Sub BravoEsportaDestinazioni(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim c_deposito As String
        Dim c_destinazione As String
        Dim desagg As String
        Dim attiva As String
        Dim desagg2 As String
        Dim c_operazione As String
        Dim v_IDERPCustomer As String = ""
        Dim c_dest As String
        Dim c_conto As String

        Dim c_codfor As Long = 0
        sql = "Select * from Destinazioni WHERE [conto]>'0'   order by [Conto] "
        Dim conteggio As Integer
        rs1 = LeggiTabellaAccess(nomedb, sql)
        ProgressBar9.Maximum = rs1.Rows.Count
        conteggio = 0
        Dim IdErpItemcategory As Integer = 0
        Dim Descrizione As String = ""
        Dim c_operazione2 As String = ""
        Dim c_esito As Boolean = False
        Dim desag3 As String
        Dim idmagazzino As Long = 0

        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            ProgressBar9.Value = conteggio

            If IsDBNull(riga("conto")) = False Then
                c_conto = CType(riga("conto"), String)
            Else
                c_conto = ""
            End If


            If IsDBNull(riga("codice")) = False Then
                ' CType to Long requires codice to be numeric. A null codice gives 0, which the
                ' filter below then excludes.
                c_codfor = CType(riga("codice"), Long)
            Else
                c_codfor = 0
            End If

            ' For example, conto "01040012" with codice 3 gives "CLI_0012-00003". conto needs at
            ' least four characters, or Substring(4) throws.
            v_IDERPCustomer = "CLI_" + c_conto.Substring(4) + "-" + Format(c_codfor, "00000")
            If IsDBNull(riga("Descrizione1")) = False Then
                desagg = riga("Descrizione1").ToString
            Else
                desagg = ""
            End If

            If IsDBNull(riga("Descrizione2")) = False Then
                desagg2 = riga("Descrizione2").ToString
            Else
                desagg2 = ""
            End If

            If IsDBNull(riga("Descrizione3")) = False Then
                desag3 = riga("Descrizione3").ToString
            Else
                desag3 = ""
            End If


            ' A destination is written only when at least one of its three description lines has
            ' text and its number is positive.
            If (desagg.Length + desagg2.Length + desag3.Length) > 0 And c_codfor > 0 Then
                If bravo2020.Bravo2020EsisteCodiceinTabella("DESTINAZIONI", v_IDERPCustomer) = True Then
                    c_operazione2 = "U"
                Else
                    c_operazione2 = "I"
                End If

                c_esito = bravo2020.Bravo2020ScriviDestinazioni(c_operazione2, v_IDERPCustomer, desagg, desagg2, desag3)
                ProgressBar9.Refresh()
            End If
        Next

        ProgressBar9.Refresh()
    End Sub

    ''' <summary>
    ''' Writes one order header per OC document dated up to DataLimite and not flagged 9. The
    ''' insert-only operation relies on CmdExport_Click having emptied the orders table beforehand.
    ''' </summary>
    Private Sub BravoEsporta_TestaConferme(ByVal nomedb As String, DataLimite As String)
        'Legge il database di dream e scrive l'ordine su bravo

        Dim Sql As String
        Dim rs1 As DataTable
        Dim C_tipodoc As String
        Dim C_rifdoc As String
        Dim c_codclifor As String
        Dim c_codcliforB As String
        Dim C_utente As String
        Dim v_Articolo As String
        Dim v_numdoc As String
        Dim DataDoc As Date
        Dim data_consegna As Date
        Dim codcliDream As String = ""
        Dim c_operazione As String
        'Codice azienda mettere una condizione sulle date e operazioni gestite
        'Primo passaggio per contratti
        Dim v_Condizione As String = "where tipdoc='OC' and datdoc <= CDate('" + Replace(DataLimite, "'", "''") + "') and Flag<>9"
        Sql = "Select Anndoc, datdoc, tipdoc , numdoc, codcf , ragsoc, rifdoc,  Rifdoc  from tabfat01 " + v_Condizione + " order by Rifdoc"

        Dim ConteggioRecord As Long = 0
        rs1 = LeggiTabellaAccess(nomedb, Sql)
        Dim Tot As Long
        Tot = rs1.Rows.Count
        ProgressBar3.Maximum = Tot

        For Each riga As DataRow In rs1.Rows
            ConteggioRecord = ConteggioRecord + 1
            ProgressBar3.Value = ConteggioRecord
            C_tipodoc = riga("Tipdoc").ToString()
            C_rifdoc = riga("Rifdoc").ToString()
            codcliDream = riga("Codcf").ToString()
            ' Takes characters 5 to 8 of codcf. For example, "01040012" gives "CLI_0012", the same
            ' key form used for customers. codcf must have at least eight characters.
            c_codclifor = "CLI_" + codcliDream.Substring(4, 4)
            ' Document number and year are joined with a slash. For example, Numdoc 57 gives "57/"
            ' followed by Anndoc.
            v_numdoc = riga("Numdoc").ToString() + "/" + riga("Anndoc").ToString()
            DataDoc = CType(riga("Datdoc"), Date)

            ' The header has no separate delivery date, so the document date is reused for it.
            data_consegna = DataDoc

            c_operazione = "I"


            If bravo2020.Bravo2020ScriviOrdine(c_operazione, C_rifdoc, c_codclifor, v_numdoc, DataDoc, data_consegna) = False Then
                MsgBox("Scrittura " + C_rifdoc + " non riuscita ")
            Else
            End If
            ProgressBar3.Refresh()
        Next
        ProgressBar3.Refresh()
    End Sub

    ''' <summary>
    ''' Writes order lines for the same OC documents as the header export, joining each line to its
    ''' head to apply the flag filter. Quantities are converted to cartons when a pieces-per-carton
    ''' value is present.
    ''' </summary>
    Private Sub BravoEsporta_RigheConferme(ByVal nomedb As String, DataLimite As String)
        Dim Sql As String
        Dim rs1 As DataTable
        Dim C_tipodoc As String
        Dim c_riga As Long = 0
        Dim c_articolo As String
        Dim c_num_doc As String
        Dim DataConsegna As Date
        Dim C_unmisura As String
        Dim Qta As Single
        Dim Qtaevasa As Single
        Dim DUET_StepRifDoc As String
        Dim DUET_RIFDOCES As String
        Dim DUET_StepNumrig As String
        Dim DUET_CodArtES As String
        Dim C_operazione As String

        Dim Qta3 As Single
        Dim FlagANN As Boolean
        'Codice azienda mettere una condizione sulle date e operazioni gestite
        Dim v_Condizione As String = "where tabfat02.tipdoc='OC' And tabfat02.Codart<>'.' and tabfat02.Quanti>0 and tabfat02.datdoc <= CDate('" + Replace(DataLimite, "'", "''") + "') And tabfat01.Flag<>9"
        Dim ConteggioRecord As Long = 0

        Sql = "SELECT tabfat02.Anndoc, tabfat02.Datdoc, tabfat02.Tipdoc,  tabfat02.NUMDOC,  tabfat02.NUMRIG,  TABFAT02.rifdoc," _
        & " TABFAT02.quanti , TABFAT02.codart, TABFAT02.datacons, TABFAT02.desart, TABFAT02.desart2," _
        & "TABFAT02.Unmis, TABFAT02.QtaCons, TABFAT01.FLAG , " _
        & " TABFAT02.qta3, TABFAT02.flg_Annullato " _
        & " FROM tabfat02 INNER JOIN TABFAT01 ON tabfat02.RIFDOC = TABFAT01.RIFDOC " _
        & v_Condizione + " order by numrig"

        Dim qtatemp As Single = 0
        rs1 = LeggiTabellaAccess(nomedb, Sql)
        ProgressBar4.Maximum = rs1.Rows.Count
        For Each riga As DataRow In rs1.Rows
            ConteggioRecord = ConteggioRecord + 1
            ProgressBar4.Value = ConteggioRecord

            C_tipodoc = riga("Tipdoc").ToString
            DUET_StepRifDoc = riga("Rifdoc").ToString()
            c_riga = CType(riga("Numrig"), Long)
            c_articolo = riga("Codart").ToString
            c_num_doc = riga("Numdoc").ToString() + "/" + riga("Anndoc").ToString()
            ' Unmis and DataCons are cast without a DBNull check, so a line missing either stops
            ' the export with a conversion error.
            C_unmisura = CType(riga("Unmis"), String)
            Qta = CType(riga("Quanti"), Single)
            DataConsegna = CType(riga("DataCons"), Date)
            If IsDBNull(riga("Qtacons")) = False Then
                qtatemp = CType(riga("QtaCons"), Single)
            Else
                qtatemp = 0
            End If

            If IsDBNull(riga("Qta3")) = False Then
                Qta3 = CType(riga("Qta3"), Single)
            Else
                Qta3 = 0
            End If
            If IsDBNull(riga("Flg_Annullato")) = False Then
                FlagANN = CType(riga("Flg_Annullato"), Boolean)
            Else
                FlagANN = False
            End If

            C_operazione = "I"
            'Converto dai pezzi ai cartoni se serve.
            If C_unmisura <> "CT" Then
                If Qta3 > 0 Then
                    C_unmisura = "CT"
                    Qta = Qta / Qta3
                    qtatemp = qtatemp / Qta3
                End If
            End If

            ' The delivery date fills both date arguments, and qtatemp carries the delivered
            ' quantity in the same unit as Qta.
            If bravo2020.Bravo2020ScriviOrdineRighe(C_operazione, DUET_StepRifDoc, c_riga, c_articolo, c_num_doc, DataConsegna, DataConsegna, C_unmisura, Qta, qtatemp, FlagANN) = False Then
                MsgBox("Scrittura " + DUET_StepRifDoc + " non riuscita ")
            Else
            End If
            ProgressBar4.Refresh()

        Next
        ProgressBar4.Refresh()
    End Sub

    ''' <summary>
    ''' Upserts goods-appearance codes and descriptions into the ASPBENI table.
    ''' </summary>
    Private Sub BravoEsportaAspettoBeni(ByVal nomedb As String)
        Dim rs1 As DataTable
        Dim sql As String
        Dim TipoAspetto As String = ""
        Dim descrizione As String = ""
        Dim c_operazione As String = ""
        Dim conteggio As Long = 0
        sql = "Select * from [AspBeni] where Descrizione>'0'  order by codice"
        rs1 = LeggiTabellaAccess(nomedb, sql)
        Dim Tot As Long = rs1.Rows.Count
        ProgressBar8.Maximum = Tot

        For Each riga As DataRow In rs1.Rows
            conteggio = conteggio + 1
            ProgressBar8.Value = conteggio

            TipoAspetto = riga("codice").ToString
            descrizione = riga("descrizione").ToString

            If bravo2020.Bravo2020EsisteCodiceinTabella("ASPBENI", TipoAspetto) = True Then
                c_operazione = "U"
            Else
                c_operazione = "I"
            End If

            If bravo2020.Bravo2020ScriviAspettoBeni(c_operazione, TipoAspetto, descrizione) = True Then

            Else
                MsgBox("Errore inserimento aspbene." + TipoAspetto)

            End If
            ProgressBar8.Refresh()
        Next
        ' Forces the bar to full at the end, which also covers an empty result set.
        ProgressBar8.Value = Tot
        ProgressBar8.Refresh()
    End Sub

    ''' <summary>
    ''' Sets up the form before any export: date limit, Access path, SQL connection string read via
    ''' the bravo.ini path, a server check, then table creation.
    ''' </summary>
    Private Sub FrmBravoExport_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Bravo Export Versione " + Versione
        ' The short date in the current culture becomes the DataLimite text later inserted into
        ' the Access CDate filter.
        lblDATASYS.Text = Date.Now.ToShortDateString
        lbldreamdatabase.Text = GetPathFileDream("")
        dichiarazioni.Fwstrconn = GetPathFileDream("c:\dream2000\bravo.ini")
        lblbravostrconn.Text = dichiarazioni.Fwstrconn
        Module1.VerificaConnessioneServer(dichiarazioni.Fwstrconn)
        CreaTabelle()


    End Sub

    ''' <summary>
    ''' viene creato un'indice della tabella sql sulle entry di riferimento
    '''
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AggiornaDatabase()
        Dim sql As String
        ' Indexes the macro category column of the item category table, the column that receives
        ' Default_MacroCategory.
        sql = "CREATE INDEX idx_IdERPItemMacroCategory ON BDE_02_ItemCategories(IdERPItemMacroCategory)"
        Call FenSql.FWEseguiQuerySql(dichiarazioni.Fwstrconn, sql)
    End Sub

    ''' <summary>
    ''' Sends one cost row per purchase movement (CODMOV 'ACQ') of MP or SL items, ordered by
    ''' document date. Each movement total is used as the last, standard and FIFO cost alike.
    ''' </summary>
    Private Sub BravoAggiorna_Costi2020(ByVal nomedb As String)
        Dim Sql, SqlBravo As String
        Dim rs1 As DataTable
        Dim c_Articolo As String = ""
        Dim c_Data As String = ""
        Dim c_datadoc As String
        Dim c_costo As Single
        Dim c_tobmp_costoUC_locale, c_costoSTD_locale, c_costoFIFO_locale As Single

        Dim Conteggio As Long = 0
        Sql = "SELECT movmag.DATREG, movmag.CODMOV, movmag.CODMAG, movmag.DATDOC, movmag.CODART, movmag.DESART, movmag.TOTALE, ARTICOLI.CATMERCE " _
            & "FROM movmag INNER JOIN ARTICOLI ON movmag.CODART = ARTICOLI.CODART " _
            & " where CODMOV='ACQ' AND ( ARTICOLI.CATMERCE= 'MP' OR ARTICOLI.CATMERCE='SL') " _
            & "ORDER BY  MOVMAG.DATDOC "


        Dim c_primaVolta As Boolean = True

        rs1 = LeggiTabellaAccess(nomedb, Sql)

        ProgressBar5.Maximum = rs1.Rows.Count
        For Each riga As DataRow In rs1.Rows
            Conteggio = Conteggio + 1
            c_primaVolta = True
            c_Articolo = riga("Codart").ToString
            c_datadoc = riga("datdoc").ToString
            ' Format rounds the total to five decimals before CSng reads it back. For example,
            ' 12.3456789 becomes "12.34568" and then 12.34568. Both steps use the current culture,
            ' so the decimal separator matches.
            c_costo = CSng(Format(riga("totale"), "#####.####0"))
            ' Keeps the first ten characters of the date text, such as "15/03/2023" from
            ' "15/03/2023 00:00:00". The date text must be at least ten characters long.
            c_Data = c_datadoc.Substring(0, 10)
            c_tobmp_costoUC_locale = c_costo
            c_costoSTD_locale = c_costo
            c_costoFIFO_locale = c_costo
            ProgressBar5.Value = Conteggio
            ProgressBar5.Refresh()

            ' Always uses "I", which is why CmdExport_Click clears BDE_12_ItemsCosts before
            ' calling this.
            bravo2020.BravoScriviCosto2020("I", c_Articolo, c_Data, c_tobmp_costoUC_locale, c_costoSTD_locale, c_costoFIFO_locale, False)

        Next
        rs1.Clear()
        ProgressBar5.Refresh()


    End Sub
    ''' <summary>
    ''' Issues the creation of the operators, parameters and customer-items tables, and adds
    ''' QtaEvasa to the order entries table. These statements run on every form load, whether or not
    ''' the objects already exist.
    ''' </summary>
    Private Sub CreaTabelle()
        Dim sql As String


        'Utenti o Opwratori…
        sql = "CREATE TABLE Operatori (Codice nvarchar(5) PRIMARY KEY not null," _
        & "Utente  nvarchar(30) not null,Passw  nvarchar(30) not null, Disabilitato  bit null)"

        Call FenSql.EseguiQuerySQL(dichiarazioni.Fwstrconn, sql)
        sql = "CREATE TABLE Parametri (Chiave nvarchar(25) PRIMARY KEY not null,Valore nvarchar(255) not null)"
        Call FenSql.EseguiQuerySQL(dichiarazioni.Fwstrconn, sql)
        sql = "CREATE TABLE Clienti_Articoli (CODCLI nvarchar(8)  not null, CODART nvarchar(25) not null, CODEAN nvarchar(25)  null , DESCR1 nvarchar(125) null , DESCR2 nvarchar(125) null ,  DESCR3 nvarchar(125) null, CODARTF nvarchar(25) null, FLAGECR nvarchar(5) null)"

        Call FenSql.EseguiQuerySQL(dichiarazioni.Fwstrconn, sql)

        ' Adds the column that stores the delivered quantity next to each order entry.
        sql = "ALTER TABLE dbo.BDE_36_CUstomerOrderEntries ADD QtaEvasa Real NULL"

        Call FenSql.EseguiQuerySQL(dichiarazioni.Fwstrconn, sql)

    End Sub

    Private Sub RichTextBox1_TextChanged(sender As Object, e As EventArgs) Handles RichTextBox1.TextChanged

    End Sub

    Private Sub ProgressBar7_Click(sender As Object, e As EventArgs) Handles ProgressBar7.Click

    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click

    End Sub
End Class
