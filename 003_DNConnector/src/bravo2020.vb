' Writes master data and order data into a SQL Server database through the connection string in
' Fwstrconn. The tables cover customers and suppliers, item categories, units of measure, items,
' costs, lots, order headers and rows, Vettori, Operatori, customer-item codes and destinations.
' Each Scrivi function takes a mode string and column values, picks an INSERT or an UPDATE keyed
' on the table's code columns, binds the values as named parameters and runs one statement on a
' connection it creates itself, returning True or False. The Esiste functions run a keyed SELECT
' and report whether the code came back. A caller can therefore check existence first and then
' pass "I" or "U" to the matching Scrivi function. Apart from that connection string, no state is
' shared between calls.
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Drawing

''' <summary>
''' Public module, so every function here can be called by name from anywhere in the project. Two
''' mode conventions coexist: the older functions turn an empty Modo into "I" and treat every other
''' value as an update, while the AddWithValue functions treat only "U" as an update and everything
''' else as an insert.
''' </summary>
Module bravo2020
    ''' <summary>
    ''' Writes one row of BDE_15_CustSupp keyed by IdERP. This overload takes TypeCustSupp as
    ''' Integer and has ten parameters; the twelve-parameter overload further down takes it as
    ''' Boolean and also writes tax, country and phone columns. VB picks between them by argument
    ''' count and types at each call site.
    ''' </summary>
    Public Function Bravo2020ScriviSoggetto(ByVal Modo As String, ByVal IdErp As String, ByVal TypeCustSupp As Integer, ByVal Companyname As String, ByVal indirizzo As String, ByVal cap As String, ByVal citta As String, ByVal provincia As String, ByVal PartitaIva As String, ByVal Codfisc As String) As Boolean
        Dim strquery As String
        Dim table As String = "BDE_15_CustSupp"
        ' After this line an empty mode means insert, and the If below sends any string other than
        ' exactly "I" (including "U" or a lowercase "i") to the UPDATE branch.
        If Modo = "" Then Modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        ' Each call builds a fresh SqlConnection from Fwstrconn, so nothing is held open between
        ' calls and connection pooling, not this module, decides reuse.
        conn.ConnectionString = Fwstrconn
        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If Modo = "I" Then
            ' The column list and the VALUES list are matched by position, so a column added to
            ' one must be added to the other in the same place; @codice is the value that lands in
            ' IdERP.
            strquery = "INSERT INTO " & table & " (IdERP,TypeCustSupp,CompanyName,  Address, ZIPCode, City, Province)  VALUES  (@codice , @TypeCustSupp, @CompanyName,  @indirizzo, @cap, @citta, @provincia )"
            cmd.CommandText = strquery
        Else
            ' IdERP appears only in the WHERE, so the key itself is never rewritten. If no row has
            ' that IdERP, zero rows change and the method still returns True, because the count
            ' returned by ExecuteNonQuery is not examined.
            strquery = "UPDATE " & table & "  SET  TypeCustSupp=@TypeCustSupp,  CompanyName=@CompanyName,   Address=@indirizzo, ZIPCode=@cap, City=@citta, Province=@provincia  WHERE IdERP=@codice"
            cmd.CommandText = strquery
        End If
        Try
            ' Every string passed in must be non-Nothing: a parameter whose Value is Nothing is
            ' treated by SqlClient as not supplied, and SQL Server then rejects the statement with
            ' an error that reaches the Catch.
            cmd.Parameters.Add("@codice", SqlDbType.NVarChar).Value = IdErp
            ' The parameter is typed Bit, so the Integer is coerced to a boolean bit value: 0 is
            ' stored as 0 and any nonzero value as 1.
            cmd.Parameters.Add("@TypeCustSupp", SqlDbType.Bit).Value = TypeCustSupp
            cmd.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = Companyname
            cmd.Parameters.Add("@indirizzo", SqlDbType.NVarChar).Value = indirizzo
            cmd.Parameters.Add("@cap", SqlDbType.NVarChar).Value = cap
            cmd.Parameters.Add("@citta", SqlDbType.NVarChar).Value = citta
            cmd.Parameters.Add("@provincia", SqlDbType.NVarChar).Value = provincia
            ' Open and ExecuteNonQuery sit inside the Try, so a failed login and a rejected
            ' statement (for example a duplicate key on an insert) both end in the same handler.
            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            ' Returning from inside Try still runs Finally, so Close runs a second time on an
            ' already closed connection, which SqlConnection accepts without effect.
            Return salvato
        Catch exc As SqlException
            ' The shown text includes the SQL statement, which carries parameter names but not
            ' their values, so the offending IdErp is not visible in this message.
            MsgBox(exc.Message & " in " & strquery)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes an order header into BDE_35_CUstomerOrders keyed by OrderNumber, with the same
    ''' empty-means-insert and non-"I"-means-update rule as the first Bravo2020ScriviSoggetto.
    ''' </summary>
    Public Function Bravo2020ScriviOrdine(ByVal Modo As String, ByVal OrderNumber As String, ByVal IdCustSupp As String, ByVal IdJob As String, ByVal OrderDate As Date, ByVal CreationDate As Date) As Boolean
        Dim strquery As String
        Dim table As String = "BDE_35_CUstomerOrders"
        If Modo = "" Then Modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        conn.ConnectionString = Fwstrconn

        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If Modo = "I" Then
            strquery = "INSERT INTO " & table & " (OrderNumber,IdCustSupp,IdJob,OrderDate,CreationDate) VALUES (@OrderNumber , @IdCustSupp, @IdJob, @OrderDate, @CreationDate )"
            cmd.CommandText = strquery
        Else
            ' OrderNumber is assigned the same parameter that the WHERE filters on, so the
            ' assignment leaves the key unchanged and only the other four columns really change.
            strquery = "UPDATE " & table & "   SET  OrderNumber=@OrderNumber,  IdCustSupp=@IdCustSupp, IdJob=@IdJob, OrderDate=@OrderDate, CreationDate=@Creationdate   WHERE OrderNumber=@OrderNumber"
            cmd.CommandText = strquery
        End If
        Try
            cmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = OrderNumber
            cmd.Parameters.Add("@IdCustSupp", SqlDbType.NVarChar).Value = IdCustSupp
            cmd.Parameters.Add("@IdJob", SqlDbType.NVarChar).Value = IdJob
            ' Both dates go out as SQL datetime, whose range starts in the year 1753, so a Date
            ' left at its default value in year 1 cannot be stored.
            cmd.Parameters.Add("@OrderDate", SqlDbType.DateTime).Value = OrderDate
            cmd.Parameters.Add("@CreationDate", SqlDbType.DateTime).Value = CreationDate
            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            Return salvato
        Catch exc As SqlException
            ' The message carries the table, the mode and the order number, enough to tell which
            ' header failed when many are written in a loop.
            MsgBox(table & " " & exc.Message & " Modo = " & Modo & " OrderNumber = " & OrderNumber)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function
    Public Function Bravo2020ScriviOrdineRighe(ByVal Modo As String, ByVal OrderNumber As String, ByVal OrderRow As Long, ByVal IdItem As String, ByVal IdJob As String, ByVal ExpectedDeliveryDate As Date, ByVal ConfirmedDeliveryDate As Date, ByVal IdUnitOfMeasure As String, ByVal RequiredQuantity As Single, ByVal QtaEvasa As Single, ByVal Annullato As Boolean) As Boolean
        Dim strquery As String
        Dim table As String = "BDE_36_CUstomerOrderEntries"
        If Modo = "" Then Modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        conn.ConnectionString = Fwstrconn

        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If Modo = "I" Then
            strquery = "INSERT INTO " & table & " (OrderNumber,OrderRow,IdItem,IdJob,ExpectedDeliveryDate,ConfirmedDeliveryDate, IdUnitOfMeasure, RequiredQuantity, QtaEvasa, Annullato)  VALUES (@OrderNumber, @OrderRow, @IdItem, @IdJob, @ExpectedDeliveryDate, @ConfirmedDeliveryDate, @IdUnitOfMeasure, @RequiredQuantity , @QtaEvasa, @Annullato)"
            cmd.CommandText = strquery
        Else
            ' Both key columns are assigned the same parameters the WHERE uses, so the row keeps
            ' its identity; zero matching rows still yields True.
            strquery = "UPDATE " & table & "   SET  OrderNumber=@OrderNumber, OrderRow=@OrderRow,  IdItem=@IdItem, ExpectedDeliveryDate=@ExpectedDeliveryDate,ConfirmedDeliveryDate=@ConfirmedDeliveryDate, IdUnitOfMeasure=@IdUnitOfMeasure, RequiredQuantity=@RequiredQuantity, QtaEvasa=@QtaEvasa,   Annullato=@Annullato   WHERE OrderNumber=@OrderNumber AND OrderRow=@OrderRow"
            cmd.CommandText = strquery
        End If
        Try
            cmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = OrderNumber
            ' OrderRow arrives as Long but is bound as Int, so only values inside the 32-bit
            ' signed range can be sent.
            cmd.Parameters.Add("@OrderRow", SqlDbType.Int).Value = OrderRow
            cmd.Parameters.Add("@IdItem", SqlDbType.NVarChar).Value = IdItem
            cmd.Parameters.Add("@IdJob", SqlDbType.NVarChar).Value = IdJob
            cmd.Parameters.Add("@ExpectedDeliveryDate", SqlDbType.DateTime).Value = ExpectedDeliveryDate
            cmd.Parameters.Add("@ConfirmedDeliveryDate", SqlDbType.DateTime).Value = ConfirmedDeliveryDate
            cmd.Parameters.Add("@IdUnitOfMeasure", SqlDbType.NVarChar).Value = IdUnitOfMeasure
            ' Real is SQL Server's single-precision float, matching the Single arguments bit for
            ' bit.
            cmd.Parameters.Add("@RequiredQuantity", SqlDbType.Real).Value = RequiredQuantity
            cmd.Parameters.Add("@QtaEvasa", SqlDbType.Real).Value = QtaEvasa
            ' Annullato is a Boolean bound as Bit: True is stored as 1 and False as 0.
            cmd.Parameters.Add("@Annullato", SqlDbType.Bit).Value = Annullato

            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            Return salvato
        Catch exc As SqlException
            MsgBox(table & " " & exc.Message & " Modo = " & Modo & " OrderNumber = " & OrderNumber)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes an order row into BDE_36_CUstomerOrdersEntries with eight columns, without the
    ''' QtaEvasa and Annullato columns that Bravo2020ScriviOrdineRighe writes. OrderRow is a String
    ''' here. The same rule applies: an empty mode becomes "I", and any other value updates.
    ''' </summary>
    Public Function Bravo2020ScriviVoceOrdine(ByVal Modo As String, ByVal OrderNumber As String, ByVal OrderRow As String, ByVal IdItem As String, ByVal IdJob As String, ByVal ExpectedDeliveryDate As Date, ByVal ConfirmedDeliveryDate As Date, ByVal IdUnitOfMeasure As String, ByVal RequiredQuantity As Single) As Boolean
        Dim strquery As String
        If Modo = "" Then Modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        conn.ConnectionString = Fwstrconn

        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If Modo = "I" Then
            strquery = "INSERT INTO BDE_36_CUstomerOrdersEntries    (OrderNumber,OrderRow,IdItem,IdJob,ExpectedDeliveryDate,ConfirmedDeliveryDate,IdUnitOfMeasure,RequiredQuantity) VALUES (@OrderNumber , @OrderRow, @IdItem, @IdJob, @ExpectedDeliveryDate, @ConfirmedDeliveryDate, @IdUnitOfMeasure, @RequiredQuantity )"
            cmd.CommandText = strquery
        Else
            ' Here the UPDATE also rewrites IdJob, unlike the UPDATE in
            ' Bravo2020ScriviOrdineRighe.
            strquery = "UPDATE BDE_36_CUstomerOrdersEntries SET  OrderNumber=@OrderNumber, OrderRow=@OrderRow, IdItem=@IdItem, IdJob=@IdJob, ExpectedDeliveryDate=@ExpectedDeliveryDate, ConfirmedDeliveryDate=@ConfirmedDeliveryDate, IdUnitOfMeasure=@IdUnitOfMeasure, RequiredQuantity=@RequiredQuantity   WHERE OrderNumber=@OrderNumber AND OrderRow=@OrderRow"
            cmd.CommandText = strquery
        End If
        Try
            cmd.Parameters.Add("@OrderNumber", SqlDbType.NVarChar).Value = OrderNumber
            cmd.Parameters.Add("@OrderRow", SqlDbType.NVarChar).Value = OrderRow
            cmd.Parameters.Add("@IdItem", SqlDbType.NVarChar).Value = IdItem
            cmd.Parameters.Add("@IdJob", SqlDbType.NVarChar).Value = IdJob
            cmd.Parameters.Add("@ExpectedDeliveryDate", SqlDbType.DateTime).Value = ExpectedDeliveryDate
            cmd.Parameters.Add("@ConfirmedDeliveryDate", SqlDbType.DateTime).Value = ConfirmedDeliveryDate
            cmd.Parameters.Add("@IdUnitOfMeasure", SqlDbType.NVarChar).Value = IdUnitOfMeasure
            cmd.Parameters.Add("@RequiredQuantity", SqlDbType.NVarChar).Value = RequiredQuantity
            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            Return salvato
        Catch exc As SqlException
            ' Only the database message is shown, with no table, mode or key, so the caller's
            ' context is needed to tell which row failed.
            MsgBox(exc.Message)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Writes a BDE_02_ItemCategories row whose parent macro category is a String. A Long overload
    ''' further down targets the same table; a String argument selects this one. Only "U" updates;
    ''' "I", an empty string or any other value inserts.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_02_ItemCategories(ByVal modo As String, ByVal IdERP As String, ByVal Name As String, ByVal Description As String, ByVal IdERPItemMacroCategory As String) As Boolean
        Dim table As String = "BDE_02_ItemCategories"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP, Name,  Description, IdERPItemMacroCategory)  VALUES  (@IdERP, @Name, @Description, @IdERPItemMacroCategory)"
        ' The UPDATE sets IdERP to the value its WHERE matches, so the key stays as it is.
        Dim strUpdate As String = "UPDATE " & table & "  SET  IdERP=@IdERP, Name=@Name, Description=@Description, IdERPItemMacroCategory=@IdERPItemMacroCategory   WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            ' AddWithValue infers the SQL type from the .NET type of each argument, so these
            ' strings are sent as NVarChar with a size taken from the value.
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@Name", Name)
            comm.Parameters.AddWithValue("@Description", Description)
            comm.Parameters.AddWithValue("@IdERPItemMacroCategory", IdERPItemMacroCategory)
            conn.Open()
            comm.ExecuteNonQuery()


            conn.Close()
            Return True
        Catch ex As Exception
            ' Close is attempted only if Open got that far; when Open itself threw, the state is
            ' still Closed.
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella" & table & " Modo= " & modo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one ASPBENI row, a code plus its Descrizione, with the "U"-only update rule and the
    ''' catch-all error handling of the AddWithValue functions.
    ''' </summary>
    Public Function Bravo2020ScriviAspettoBeni(ByVal modo As String, ByVal IdERP As String, ByVal Descrizione As String) As Boolean
        Dim table As String = "ASPBENI"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP, Descrizione)  VALUES  (@IdERP, @Descrizione)"
        Dim strUpdate As String = "UPDATE " & table & "  SET  IdERP=@IdERP, Descrizione=@Descrizione   WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@Descrizione", Descrizione)

            conn.Open()
            comm.ExecuteNonQuery()


            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella" & table & " Modo= " & modo, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Twelve-parameter overload for BDE_15_CustSupp that also writes TaxIdNumber, FiscalCode,
    ''' Country and Phone1. Empty modo becomes "I"; any other value that is not exactly "I" updates
    ''' by IdERP.
    ''' </summary>
    Public Function Bravo2020ScriviSoggetto(ByVal modo As String, ByVal IdERP As String, ByVal NameTypeCustSupp As Boolean, ByVal CompanyName As String, ByVal TaxIdNumber As String, ByVal FiscalCode As String, ByVal Address As String, ByVal ZIPCode As String, ByVal City As String, ByVal Province As String, ByVal Country As String, ByVal Phone1 As String) As Boolean
        Dim strquery As String
        Dim table As String = "BDE_15_CustSupp"
        If modo = "" Then modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        conn.ConnectionString = Fwstrconn

        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If modo = "I" Then
            strquery = "INSERT INTO " & table & " (IdERP,TypeCustSupp,CompanyName,TaxIdNumber,Fiscalcode,Address,ZIPCode,City,Province,Country,Phone1) VALUES (@IdERP, @TypeCustSupp, @CompanyName, @TaxIdNumber, @FiscalCode, @Address, @ZIPCode, @City, @Province, @Country, @Phone1 )"
            cmd.CommandText = strquery
        Else
            ' IdERP stays out of the SET list and serves only as the row selector.
            strquery = "UPDATE " & table & "  SET   TypeCustSupp=@TypeCustSupp, CompanyName=@CompanyName, TaxIdNumber=@TaxIdNumber, FiscalCode=@FiscalCode, Address=@Address, ZIPCode=@ZIPCode, City=@City, Province=@Province, Country=@Country, Phone1=@Phone1   WHERE IdERP=@IdERP"
            cmd.CommandText = strquery
        End If
        Try
            cmd.Parameters.Add("@IdERP", SqlDbType.NVarChar).Value = IdERP
            cmd.Parameters.Add("@TypeCustSupp", SqlDbType.NVarChar).Value = NameTypeCustSupp
            cmd.Parameters.Add("@CompanyName", SqlDbType.NVarChar).Value = CompanyName
            cmd.Parameters.Add("@TaxIdNumber", SqlDbType.NVarChar).Value = TaxIdNumber
            cmd.Parameters.Add("@FiscalCode", SqlDbType.NVarChar).Value = FiscalCode
            cmd.Parameters.Add("@Address", SqlDbType.NVarChar).Value = Address
            cmd.Parameters.Add("@ZIPCode", SqlDbType.NVarChar).Value = ZIPCode
            cmd.Parameters.Add("@City", SqlDbType.NVarChar).Value = City
            cmd.Parameters.Add("@Province", SqlDbType.NVarChar).Value = Province
            cmd.Parameters.Add("@Country", SqlDbType.NVarChar).Value = Country
            cmd.Parameters.Add("@Phone1", SqlDbType.NVarChar).Value = Phone1


            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            Return salvato
        Catch exc As SqlException
            ' The message names the table, the mode and the key, so a failing customer or supplier
            ' can be found in the source data.
            MsgBox("Tabella : " & table & "Modo=" & modo & " IDErp " & IdERP & " " & exc.Message)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes BDE_01_ItemMacroCategories, the top level that BDE_02 and BDE_03 rows refer to
    ''' through IdERPItemMacroCategory. Only "U" updates; everything else inserts.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_01_ItemMacroCategories(ByVal modo As String, ByVal IdERP As String, ByVal Name As String, ByVal Description As String) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_01_ItemMacroCategories    (idERP, Name,  Description )  VALUES  (@IdERP, @Name, @Description)"
        Dim strUpdate As String = "UPDATE BDE_01_ItemMacroCategories  SET  idERP=@idERP, Name=@Name, Description=@Description   WHERE IDERP=@idERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@idERP", IdERP)
            comm.Parameters.AddWithValue("@name", Name)
            comm.Parameters.AddWithValue("@description", Description)

            conn.Open()
            comm.ExecuteNonQuery()


            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE02_Itemcategories ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes a BDE_03_ItemSubCategories row that carries both parent codes, the macro category and
    ''' the category, so each subcategory row names its full path upward.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_03_ItemSubCategories(ByVal modo As String, ByVal IdERP As String, ByVal Name As String, ByVal Description As String, ByVal IdERPItemMacroCategory As String, ByVal IdERPItemCategory As String) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_03_ItemSubCategories    (idERP, Name,  Description,  IdERPItemMacroCategory, IdERPItemcategory)  VALUES  (@IdERP, @Name, @Description, @IdERPItemMacroCategory, @IdERPItemCategory)"
        Dim strUpdate As String = "UPDATE BDE_03_ItemSubCategories  SET  IdERP=@IdERP, Name=@Name, Description=@Description, IdERPItemMacroCategory=@IdErpItemMacroCategory, IdERPItemCategory=@IdERPItemCategory   WHERE IDERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@name", Name)
            comm.Parameters.AddWithValue("@description", Description)
            comm.Parameters.AddWithValue("@IdERPItemMacroCategory", IdERPItemMacroCategory)
            comm.Parameters.AddWithValue("@IdERPItemCategory", IdERPItemCategory)

            conn.Open()
            comm.ExecuteNonQuery()


            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE02_Itemcategories ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes a unit of measure into BDE_04_UoM; its IdERP is the code that items and conversion
    ''' rows point at. Only "U" updates, and the SET list leaves IdERP out.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_04_UoM(ByVal modo As String, ByVal IdERP As String, ByVal Symbol As String, ByVal Name As String, ByVal Notes As String) As Boolean
        Dim table As String = "BDE_04_UoM"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP, Symbol, Name, Notes)  VALUES  (@IdERP, @Symbol, @Name, @Notes)"
        Dim strUpdate As String = "UPDATE " & table & "  SET   Symbol=@Symbol, Name=@Name, Notes=@Notes   WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@Symbol", Symbol)
            comm.Parameters.AddWithValue("@Name", Name)
            comm.Parameters.AddWithValue("@Notes", Notes)

            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            ' The caption carries the table, the mode and the key (IdERP) of the failing row.
            MessageBox.Show(ex.Message, table & " Modo = " & modo & " Chiave = " & IdERP, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes a Vettori row keyed by IdERP, with company name, address parts, PARTITAIVA and
    ''' NUMISCRIZIONE. Only "U" updates; other modes insert.
    ''' </summary>
    Public Function Bravo2020ScriviVettori(ByVal modo As String, ByVal IdERP As String, ByVal Ragionesoc As String, ByVal Indirizzo As String, ByVal CAp As String, ByVal Citta As String, ByVal Prov As String, ByVal PARTITAIVA As String, ByVal NUMISCRIZIONE As String) As Boolean
        Dim table As String = "Vettori"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP,  Ragionesoc ,  Indirizzo ,  CAp ,  Citta ,  Prov ,   PARTITAIVA ,  NUMISCRIZIONE )  VALUES  (@IdERP,  @Ragionesoc ,  @Indirizzo , @CAp ,  @Citta ,  @Prov ,  @PARTITAIVA , @NUMISCRIZIONE )"
        Dim strUpdate As String = "UPDATE " & table & "  SET   Ragionesoc=@Ragionesoc ,  Indirizzo=@Indirizzo , CAp=@CAp , Citta=@Citta , Prov=@Prov ,  PARTITAIVA=@PARTITAIVA , NUMISCRIZIONE=@NUMISCRIZIONE   WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@Ragionesoc", Ragionesoc)
            comm.Parameters.AddWithValue("@Indirizzo", Indirizzo)
            comm.Parameters.AddWithValue("@CAp", CAp)
            comm.Parameters.AddWithValue("@Citta", Citta)
            comm.Parameters.AddWithValue("@Prov", Prov)
            comm.Parameters.AddWithValue("@PARTITAIVA", PARTITAIVA)
            comm.Parameters.AddWithValue("@NUMISCRIZIONE", NUMISCRIZIONE)
            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, table & " Modo = " & modo & " Chiave = " & IdERP, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes an Operatori row keyed by Codice, with Utente, Passw and Disabilitato; the values are
    ''' stored as given. Only "U" updates, and the SET list leaves Codice out.
    ''' </summary>
    Public Function Bravo2020ScriviOperatori(ByVal modo As String, ByVal Codice As String, ByVal Utente As String, ByVal passw As String, ByVal disabilitato As Boolean) As Boolean
        Dim table As String = "Operatori"
        Dim strInsert As String = "INSERT INTO " & table & " (Codice,  Utente, Passw, Disabilitato)  VALUES  (@Codice, @Utente, @Passw, @Disabilitato)"
        Dim strUpdate As String = "UPDATE " & table & "  SET   Utente=@Utente, Passw=@Passw, Disabilitato=@Disabilitato   WHERE Codice=@Codice"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@Codice", Codice)
            comm.Parameters.AddWithValue("@Utente", Utente)
            comm.Parameters.AddWithValue("@Passw", passw)
            ' The Boolean is inferred by AddWithValue as Bit, so True is stored as 1.
            comm.Parameters.AddWithValue("@Disabilitato", disabilitato)
            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, table & " Modo = " & modo & " Chiave = " & Codice, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Overload for BDE_02_ItemCategories taking the parent macro category as Long; AddWithValue
    ''' then sends it as BigInt instead of NVarChar. A call whose fourth argument is numeric binds
    ''' here, and one with a String binds to the first version.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_02_ItemCategories(ByVal modo As String, ByVal IdERP As String, ByVal Name As String, ByVal Description As String, ByVal IdERPItemMacroCategory As Long) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_02_ItemCategories    (idERP, Name,  Description, IdERPItemMacroCategory  )  VALUES  (@IdERP, @Name, @Description, @IdERPItemMacroCategory)"
        Dim strUpdate As String = "UPDATE BDE_02_ItemCategories  SET  idERP=@idERP, Name=@Name, Description=@Description, IdERPItemMacroCategory=@IdERPItemMacroCategory   WHERE IDERP=@idERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@idERP", IdERP)
            comm.Parameters.AddWithValue("@name", Name)
            comm.Parameters.AddWithValue("@description", Description)
            comm.Parameters.AddWithValue("@IdERPItemMacroCategory", IdERPItemMacroCategory)
            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE02_Itemcategories ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Inserts a conversion between two units of measure into BDE_05_UoMComparation: BaseQuantity
    ''' of the base unit corresponds to ComparedQuantity of the compared unit. For example,
    ''' BaseQuantity 1 with ComparedQuantity 1000 records that one base unit equals 1000 compared
    ''' units. Only an INSERT statement is defined for this table.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_05_UoMComparation(ByVal modo As String, ByVal BaseQuantity As Single, ByVal ComparedQuantity As Single, ByVal IdERPUnitOfMeasureBase As String, ByVal IdERPUnitOfMeasureCompared As String) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_05_UoMComparation    (Basequantity, ComparedQuantity, IdERPUnitOfMeasureBase, IdERPUnitOfMeasureCompared)  VALUES  (@Basequantity, @ComparedQuantity, @IdERPUnitOfMeasureBase, @IdERPUnitOfMeasureCompared)"

        Dim strquery As String
        If modo = "U" Then
        Else
            ' With the INSERT there is no key check, so calling twice with the same pair adds a
            ' second row unless a constraint on the table refuses it.
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@BaseQuantity", BaseQuantity)
            comm.Parameters.AddWithValue("@ComparedQuantity", ComparedQuantity)
            comm.Parameters.AddWithValue("@IdERPUnitOfMeasureBase", IdERPUnitOfMeasureBase)
            comm.Parameters.AddWithValue("@IdERPUnitOfMeasureCompared", IdERPUnitOfMeasureCompared)
            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE05_UoMComparation ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Inserts an item-specific unit conversion into BDE_11_ItemsUOMComparations, with the same
    ''' base-to-compared meaning as BDE_05 plus DefaultSubstitution, DefaultUse and IdVariant. The
    ''' two Boolean flags reach the database as Bit through AddWithValue.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_11_ItemsUOMCComparations(ByVal modo As String, ByVal IdERPItem As String, ByVal IdERPComparedUnitOfMeasure As String, ByVal BaseQuantity As Single, ByVal ComparedQuantity As Single, ByVal DefaultSubstitution As Boolean, ByVal DefaultUse As Boolean, ByVal IdVariant As String) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_11_ItemsUOMComparations    (IdERPItem, IdERPComparedUnitOfMeasure, BaseQuantity, ComparedQuantity, DefaultSubstitution, DefaultUse, IdVariant )  VALUES  (@IdERPItem, @IdERPComparedUnitOfMeasure, @BaseQuantity, @ComparedQuantity, @DefaultSubstitution, @DefaultUse, @IdVariant)"

        Dim strquery As String
        If modo = "U" Then
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERPItem", IdERPItem)
            comm.Parameters.AddWithValue("@IdERPComparedUnitOfMeasure", IdERPComparedUnitOfMeasure)
            comm.Parameters.AddWithValue("@BaseQuantity", BaseQuantity)
            comm.Parameters.AddWithValue("@ComparedQuantity", ComparedQuantity)
            comm.Parameters.AddWithValue("@DefaultSubstitution", DefaultSubstitution)
            comm.Parameters.AddWithValue("@DefaultUse", DefaultUse)
            comm.Parameters.AddWithValue("@IdVariant", IdVariant)

            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE11_ItemUOMComparations ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Inserts one cost snapshot for an item into BDE_12_ItemsCosts, dated by CostDate.
    ''' BravoScriviCosto2020 below writes the same table and can also update a snapshot keyed by
    ''' item and date.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_12_ItemsCosts(ByVal modo As String, ByVal IdERPItem As String, ByVal CostDate As Date, ByVal LastCost As Single, ByVal StandardCost As Single, ByVal AverageCost As Single) As Boolean
        Dim strInsert As String = "INSERT INTO BDE_12_ItemsCosts    (IdERPItem, CostDate, LastCost, StandardCost, AverageCost )  VALUES  (@IdERPItem, @CostDate, @LastCost, @StandardCost, @AverageCost)"

        Dim strquery As String
        If modo = "U" Then
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERPItem", IdERPItem)
            ' AddWithValue infers DateTime for a Date, so the time part of CostDate is stored too;
            ' BravoScriviCosto2020 instead rounds the date to the minute.
            comm.Parameters.AddWithValue("@CostDate", CostDate)
            comm.Parameters.AddWithValue("@LastCost", LastCost)
            comm.Parameters.AddWithValue("@StandardCost", StandardCost)
            comm.Parameters.AddWithValue("@AverageCost", AverageCost)

            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE12_ItemsCosts ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes a lot into BDE_13_ItemsLots keyed by InternalNumber, linking an item, a supplier and
    ''' that supplier's own stock number with arrival and expiry dates. Only "U" updates; other
    ''' modes insert.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_13_ItemsLots(ByVal modo As String, ByVal InternalNumber As String, ByVal IdERPItem As String, ByVal IdERPSupplier As Single, ByVal SupplierStockNumber As String, ByVal ArrivalDate As Date, ByVal ExpireDate As Date, ByVal Notes As String, ByVal Location As String) As Boolean
        Dim strUpdate As String

        Dim strInsert As String = "INSERT INTO BDE_13_ItemsLots    (InternalNumber,IdERPItem, IdERPSupplier, SupplierStockNumber, Arrivaldate, ExpireDate, Notes, Location )  VALUES  (@InternalNumber, @IdERPItem, @IdERPSupplier, @SupplierStockNumber, @Arrivaldate, @ExpireDate, @Notes, @Location)"
        strUpdate = "UPDATE BDE_13_ItemsLots  SET  InternalNumber=@InternalNumber, IdERPItem=@IdERPItem, IdERPSupplier=@IdERPSupplier, SupplierStockNumber=@SupplierStockNumber, ArrivalDate=@Arrivaldate, ExpireDate=@Expiredate, Notes=@Notes, Location=@location   WHERE InternalNumber=@InternalNumber"
        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@InternalNumber", InternalNumber)
            comm.Parameters.AddWithValue("@IdERPItem", IdERPItem)
            ' IdERPSupplier arrives as Single, so AddWithValue sends it as Real rather than as a
            ' text code.
            comm.Parameters.AddWithValue("@IdERPSupplier", IdERPSupplier)
            comm.Parameters.AddWithValue("@SupplierStockNumber", SupplierStockNumber)
            comm.Parameters.AddWithValue("@ArrivalDate", ArrivalDate)
            comm.Parameters.AddWithValue("@ExpireDate", ExpireDate)
            comm.Parameters.AddWithValue("@Notes", Notes)
            comm.Parameters.AddWithValue("@Location", Location)

            conn.Open()
            comm.ExecuteNonQuery()
            conn.Close()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then conn.Close()
            MessageBox.Show(ex.Message, "Tabella  BDE13ItemsCosts ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes the item master row into BDE_10_Items keyed by IdERP. The INSERT and the UPDATE cover
    ''' the same thirteen columns, including the unit of measure, the three category levels, Codean
    ''' and TestoEtic1 to TestoEtic3. The parameters for weights, stock use, tolerances and
    ''' production settings are not bound to any column here.
    ''' </summary>
    Public Function Bravo2020ScriviBDE_10_Items(ByVal modo As String, ByVal IdERP As String, ByVal Name As String, ByVal Description As String, ByVal PropositionTypeFinalBalance As Long, ByVal Nature As Long, ByVal IdERPUnitOfMeasure As String, ByVal IdERPItemMacroCategory As String, ByVal IdERPItemCategory As String, ByVal IdERPItemSubCategory As String, ByVal NetWeight As Long, ByVal GrossWeight As Single, ByVal Image As Single, ByVal DisableItem As Boolean, ByVal IdVariant As String, ByVal UseStocks As Long, ByVal ProductionLot As Boolean, ByVal RoundExcess As Boolean, ByVal EnableComparedUnitsOfMeasure As Single, ByVal SecondRateMaxTolerance As Boolean, ByVal ScrapMaxTolerance As Single, ByVal CommitmentType As Long, ByVal OverProductionMode As Long, ByVal codean As String, ByVal testoe1 As String, ByVal testoe2 As String, ByVal testoe3 As String) As Boolean
        Dim table As String = "BDE_10_Items"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP,Name,Description,PropositionTypeFinalBalance,Nature,IdERPUnitOfMeasure,IdERPItemMacroCategory,IdERPItemCategory,  IdERPItemSubCategory, Codean , TestoEtic1 , TestoEtic2 , TestoEtic3 )   VALUES  (@IdERP, @Name, @Description, @PropositionTypeFinalBalance, @Nature, @IdERPUnitOfMeasure, @IdERPItemMacroCategory, @IdERPItemCategory,  @IdERPItemSubCategory, @Codean , @TestoEtic1 , @TestoEtic2 , @TestoEtic3)"
        Dim strUpdate As String = "UPDATE " & table & "  SET   Name=@Name, Description=@Description, PropositionTypeFinalBalance=@PropositionTypeFinalBalance, Nature=@Nature, IdERPUnitOfMeasure=@IdERPUnitOfMeasure,   IdERPItemMacroCategory=@IdERPItemMacroCategory, IdERPItemCategory=@IdERPItemCategory, IdERPItemSubCategory=@IdERPItemSubCategory,  Codean=@Codean , TestoEtic1=@TestoEtic1 , TestoEtic2=@TestoEtic2 , TestoEtic3=@TestoEtic3  WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@Name", Name)
            comm.Parameters.AddWithValue("@Description", Description)
            ' Long arguments are inferred as BigInt by AddWithValue.
            comm.Parameters.AddWithValue("@PropositionTypeFinalBalance", PropositionTypeFinalBalance)
            comm.Parameters.AddWithValue("@Nature", Nature)
            comm.Parameters.AddWithValue("@IdERPUnitOfMeasure", IdERPUnitOfMeasure)
            comm.Parameters.AddWithValue("@IdERPItemMacroCategory", IdERPItemMacroCategory)
            comm.Parameters.AddWithValue("@IdERPItemCategory", IdERPItemCategory)
            comm.Parameters.AddWithValue("@IdERPItemSubCategory", IdERPItemSubCategory)
            comm.Parameters.AddWithValue("@Codean", codean)
            comm.Parameters.AddWithValue("@TestoEtic1", testoe1)
            comm.Parameters.AddWithValue("@TestoEtic2", testoe2)
            comm.Parameters.AddWithValue("@TestoEtic3", testoe3)

            conn.Open()
            comm.ExecuteNonQuery()
            ' Unlike the functions above, this one leaves closing to Finally, which runs after
            ' Return True has already fixed the result.
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            MessageBox.Show(ex.Message, "Tabella  BDE10articoli  Modo=" & modo & " chiave=" & IdERP, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            conn.Close()
        End Try


    End Function

    ''' <summary>
    ''' Writes a Clienti_Articoli row, the code a given customer uses for a given item, identified
    ''' by the pair CODCLI and CODART. No return type is declared, so the Boolean result comes back
    ''' boxed as Object.
    ''' </summary>
    Public Function Bravo2020ScriviClientiArticoli(ByVal modo As String, ByVal CODCLI As String, ByVal CODART As String, ByVal CODEAN As String, ByVal DESCR1 As String, ByVal DESCR2 As String, ByVal DESCR3 As String, ByVal CODARTF As String, ByVal FLAGECR As String)

        Dim table As String
        table = "Clienti_Articoli"
        Dim strInsert As String = "INSERT INTO " & table & " (CODCLI,CODART,CODEAN,DESCR1,DESCR2,DESCR3,CODARTF,FLAGECR )   VALUES  (@CODCLI, @CODART, @CODEAN, @DESCR1, @DESCR2, @DESCR3, @CODARTF, @FLAGECR)"
        ' Both key columns are assigned the same values the WHERE uses, so the pair is never
        ' changed by an update.
        Dim strUpdate As String = "UPDATE " & table & "  SET   CODCLI=@CODCLI, CODART=@CODART, CODEAN=@CODEAN, DESCR1=@DESCR1, DESCR2=@DESCR2, DESCR3=@DESCR3, CODARTF=@CODARTF,  FLAGECR=@FLAGECR   WHERE CODCLI=@CODCLI AND CODART=@CODART"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@CODCLI", CODCLI)
            comm.Parameters.AddWithValue("@CODART", CODART)
            comm.Parameters.AddWithValue("@CODEAN", CODEAN)
            comm.Parameters.AddWithValue("@DESCR1", DESCR1)
            comm.Parameters.AddWithValue("@DESCR2", DESCR2)
            comm.Parameters.AddWithValue("@DESCR3", DESCR3)
            comm.Parameters.AddWithValue("@CODARTF", CODARTF)
            comm.Parameters.AddWithValue("@FLAGECR", FLAGECR)

            conn.Open()
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            MessageBox.Show(ex.Message, "Tabella  Clienti_Articoli  Modo=" & modo & " chiave=" & CODCLI, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Tells whether BDE_15_CustSupp holds a row whose IdERP equals codconto. The loop keeps the
    ''' last IdERP read, and the final comparison with codconto gives the answer. Example: for
    ''' "C001" with a matching row, codeout becomes "C001" and the result is True; with no row,
    ''' codeout stays "" and the result is False. An empty codconto therefore returns True even
    ''' without a row.
    ''' </summary>
    Public Function Bravo2020EsisteSoggetto(ByVal codconto As String) As Boolean
        Dim strsql As String
        strsql = "select IdERP from BDE_15_CustSupp where IdERP=@codice"

        Try
            Dim connection As New SqlConnection(Fwstrconn)
            Dim codeout As String = ""
            connection.Open()
            Dim command As New SqlCommand(strsql, connection)
            command.Parameters.AddWithValue("@codice", codconto)
            Dim reader As SqlDataReader = command.ExecuteReader()
            If reader.HasRows Then
                While reader.Read()
                    ' A NULL IdERP would become "0", but the WHERE already requires IdERP to equal
                    ' the argument, so returned rows carry the searched value.
                    If Not IsDBNull(reader(0)) Then
                        codeout = reader(0)
                    Else
                        codeout = "0"
                    End If
                End While

            End If
            reader.Close()
            connection.Close()

            If codeout = codconto Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Any failure, including a failed Open, shows the SQL and the full exception text and
            ' reports the code as absent.
            MsgBox("Errore in Bravo2020EsisteSoggetto " & strsql & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as Bravo2020EsisteSoggetto applied to BDE_10_Items, so
    ''' Bravo2020ScriviBDE_10_Items can be called with "U" when this returns True and with "I"
    ''' otherwise.
    ''' </summary>
    Public Function BravoEsisteArticolo(ByVal codconto As String) As Boolean
        Dim strsql As String
        strsql = "select IdERP from BDE_10_Items where IdERP=@codice"

        Try
            Dim connection As New SqlConnection(Fwstrconn)
            Dim codeout As String = ""
            connection.Open()
            Dim command As New SqlCommand(strsql, connection)
            command.Parameters.AddWithValue("@codice", codconto)
            Dim reader As SqlDataReader = command.ExecuteReader()
            If reader.HasRows Then
                While reader.Read()
                    If Not IsDBNull(reader(0)) Then
                        codeout = reader(0)
                    Else
                        codeout = "0"
                    End If
                End While

            End If
            reader.Close()
            connection.Close()

            If codeout = codconto Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Errore in Bravo2020EsisteArticolo " & strsql & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a Clienti_Articoli row exists for the pair. The WHERE already requires both
    ''' codes, so any returned row has CODCLI equal to codcli, and comparing only the first column
    ''' is enough. Example: ("C1","A9") with a row gives codeout "C1" and True; with no row it gives
    ''' "" and False.
    ''' </summary>
    Public Function BravoEsisteClienteArticolo(ByVal codcli As String, ByVal codart As String) As Boolean
        Dim strsql As String
        strsql = "select CODCLI, CODART from Clienti_Articoli where CODCLI=@codcli and CODART=@Codart"

        Try
            Dim connection As New SqlConnection(Fwstrconn)
            Dim codeout As String = ""
            connection.Open()
            Dim command As New SqlCommand(strsql, connection)
            command.Parameters.AddWithValue("@codcli", codcli)
            command.Parameters.AddWithValue("@Codart", codart)
            Dim reader As SqlDataReader = command.ExecuteReader()
            If reader.HasRows Then
                While reader.Read()
                    If Not IsDBNull(reader(0)) Then
                        codeout = reader(0)
                    Else
                        codeout = "0"
                    End If
                End While

            End If
            reader.Close()
            connection.Close()

            If codeout = codcli Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Errore in Bravo2020EsisteClienteArticolo " & strsql & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Generic existence check for any table that has an IdERP column. Table names cannot be SQL
    ''' parameters, so NomeTabella is placed into the text as given and must be an existing table
    ''' name; otherwise the SELECT fails, the Catch shows it and the result is False.
    ''' </summary>
    Public Function Bravo2020EsisteCodiceinTabella(ByVal NomeTabella As String, ByVal codice As String) As Boolean
        Dim strsql As String
        strsql = "select IdERP from " & NomeTabella & " where IdERP=@codice"

        Try
            Dim connection As New SqlConnection(Fwstrconn)
            Dim codeout As String = ""
            connection.Open()
            Dim command As New SqlCommand(strsql, connection)
            command.Parameters.AddWithValue("@codice", codice)
            Dim reader As SqlDataReader = command.ExecuteReader()
            If reader.HasRows Then
                While reader.Read()
                    If Not IsDBNull(reader(0)) Then
                        codeout = reader(0)
                    Else
                        codeout = "0"
                    End If
                End While

            End If
            reader.Close()
            connection.Close()

            If codeout = codice Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Errore in Bravo2020EsisteCodiceinTabella " & strsql & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same existence pattern applied to Operatori, matching on Codice instead of IdERP, for use
    ''' before Bravo2020ScriviOperatori picks "I" or "U".
    ''' </summary>
    Public Function Bravo2020EsisteOperatore(ByVal codice As String) As Boolean
        Dim strsql As String
        strsql = "select Codice from Operatori where Codice=@codice"

        Try
            Dim connection As New SqlConnection(Fwstrconn)
            Dim codeout As String = ""
            connection.Open()
            Dim command As New SqlCommand(strsql, connection)
            command.Parameters.AddWithValue("@codice", codice)
            Dim reader As SqlDataReader = command.ExecuteReader()
            If reader.HasRows Then
                While reader.Read()
                    If Not IsDBNull(reader(0)) Then
                        codeout = reader(0)
                    Else
                        codeout = "0"
                    End If
                End While

            End If
            reader.Close()
            connection.Close()

            If codeout = codice Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Errore in Bravo2020EsisteOperatore " & strsql & ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts or updates an item cost snapshot in BDE_12_ItemsCosts, with the pair IdERPItem and
    ''' CostDate as key. The parameters have no declared types, so they are Objects and conversions
    ''' happen at run time. An empty Modo becomes "I"; any other value updates the three cost
    ''' columns of the existing snapshot.
    ''' </summary>
    Public Function BravoScriviCosto2020(Modo, IdErp, CostDate, StandardCost, LastCost, AverageCost, Deleted) As Boolean
        Dim strquery As String
        If Modo = "" Then Modo = "I"
        Dim conn As New SqlConnection()
        Dim salvato As Boolean = False
        conn.ConnectionString = Fwstrconn
        Dim cmd As New SqlCommand()
        cmd.Connection = conn
        If Modo = "I" Then
            strquery = " INSERT INTO BDE_12_ItemsCosts ( IdERPItem,  CostDate, StandardCost, LastCost, AverageCost  )  " &
                        " VALUES ( @IdCodart,   @CostDate, @StandardCost, @LastCost, @AverageCost ) "
            cmd.CommandText = strquery
        Else
            strquery = " UPDATE  BDE_12_ItemsCosts  SET StandardCost=@StandardCost, LastCost=@LastCost, AverageCost=@AverageCost  " &
                            " WHERE IdERPItem=@IdCodart AND CostDate=@CostDate"
            cmd.CommandText = strquery
        End If
        Try
            cmd.Parameters.Add("@IdCodart", SqlDbType.NVarChar).Value = IdErp
            ' SmallDateTime keeps minutes only and rounds the seconds: 10:15:29 is stored as
            ' 10:15, and 10:15:40 is stored as 10:16. The UPDATE's WHERE receives the same rounded
            ' value, so it still matches a row inserted by this function with the same CostDate.
            cmd.Parameters.Add("@CostDate", SqlDbType.SmallDateTime).Value = CostDate
            ' Rounds to four decimals with halves going away from zero, so a Decimal 2.34565
            ' becomes 2.3457, where the default banker's rounding would give 2.3456. Real then
            ' keeps about seven significant digits. AverageCost below is passed without this
            ' rounding.
            cmd.Parameters.Add("@StandardCost", SqlDbType.Real).Value = Math.Round(StandardCost, 4, MidpointRounding.AwayFromZero)
            cmd.Parameters.Add("@LastCost", SqlDbType.Real).Value = Math.Round(LastCost, 4, MidpointRounding.AwayFromZero)
            cmd.Parameters.Add("@AverageCost", SqlDbType.Real).Value = AverageCost
            conn.Open()
            cmd.ExecuteNonQuery()
            salvato = True
            conn.Close()
            Return salvato
        Catch exc As SqlException
            MsgBox(exc.Message)
            conn.Close()
            salvato = False
            Return salvato
        Finally
            conn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes a DESTINAZIONI row keyed by IdERP with three description lines. No return type is
    ''' declared, so the Boolean result comes back as Object. Only "U" updates, and the UPDATE
    ''' reassigns IdERP to the value its WHERE matches.
    ''' </summary>
    Public Function Bravo2020ScriviDestinazioni(ByVal modo As String, ByVal IdERP As String, ByVal DESCRIZIONE1 As String, ByVal DESCRIZIONE2 As String, ByVal DESCRIZIONE3 As String)


        Dim table As String
        table = "DESTINAZIONI"
        Dim strInsert As String = "INSERT INTO " & table & " (IdERP,DESCRIZIONE1,DESCRIZIONE2,DESCRIZIONE3 )   VALUES  (@IdERP, @DESCRIZIONE1, @DESCRIZIONE2, @DESCRIZIONE3)"
        Dim strUpdate As String = "UPDATE " & table & "  SET   IdERP=@IdERP,  DESCRIZIONE1=@DESCRIZIONE1, DESCRIZIONE2=@DESCRIZIONE2, DESCRIZIONE3=@DESCRIZIONE3   WHERE IdERP=@IdERP"

        Dim strquery As String
        If modo = "U" Then
            strquery = strUpdate
        Else
            strquery = strInsert
        End If
        Dim conn As New SqlConnection(Fwstrconn)
        Dim comm As New SqlCommand(strquery, conn)
        Try
            comm.Parameters.AddWithValue("@IdERP", IdERP)
            comm.Parameters.AddWithValue("@DESCRIZIONE1", DESCRIZIONE1)
            comm.Parameters.AddWithValue("@DESCRIZIONE2", DESCRIZIONE2)
            comm.Parameters.AddWithValue("@DESCRIZIONE3", DESCRIZIONE3)

            conn.Open()
            comm.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
            ' The caption names the table, the mode and the key IdERP; Finally closes the
            ' connection whether or not the statement succeeded.
            MessageBox.Show(ex.Message, "Tabella  destinazione  Modo=" & modo & " chiave=" & IdERP, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            conn.Close()
        End Try
    End Function

End Module
