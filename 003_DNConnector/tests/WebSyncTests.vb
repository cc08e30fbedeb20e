Imports System.IO
Imports System.Threading

' The web sync: started with no keyword, the program opens the window of the Access file's
' DRWEB_ACTION (configurazione) and moves the data between the Access file and the web database.
Public Class WebSyncTests
    ''' <summary>
    ''' The shared opening of an insert into configurazione, giving user, password, deposit '02' and
    ''' DRWEB_DB 'RistoWeb'. It ends with a comma, so each test must append at least the
    ''' DRWEB_ACTION tuple and a closing semicolon.
    ''' </summary>
    Private Const Credenziali As String = "insert into configurazione values ('DRWEB_USER','sa'),('DRWEB_PWD','x'),('DRWEB_DEPOSITO','02'),('DRWEB_DB','RistoWeb'),"

    ''' <summary>
    ''' Each article gets the same fixed fields and Id_Codart 11, so only code, description, last
    ''' cost and the disabled flag vary. ultimocosto is spliced in unquoted, so it must be numeric
    ''' text with a dot, such as "2.25".
    ''' </summary>
    Private Shared Function Articolo(codart As String, desart As String, ultimocosto As String, disattivato As Integer) As String
        Return "insert into articoli (codart,desart,unmis,aliva,catmerce,codean,ragsta,note,marca,prezzo1,ultimocosto,flg_attivoweb,Flg_Disattivato,Id_Codart) values ('" &
            codart & "','" & desart & "','PZ','22','C1','800','R1','n','M',7.5," & ultimocosto & ",1," & disattivato & ",11);"
    End Function

    ''' <summary>
    ''' Polls every half second for up to 30 seconds, then asserts the condition once more. A
    ''' condition that turns true right at the deadline still passes, and one that is still false
    ''' fails the test.
    ''' </summary>
    Private Shared Sub Eventually(condition As Func(Of Boolean))
        Dim deadline = DateTime.Now.AddSeconds(30)
        Do Until condition() OrElse DateTime.Now > deadline
            Thread.Sleep(500)
        Loop
        Assert.True(condition())
    End Sub

    ' UPDATE (AUTOUPDATE opens the same window): Articoli, the first button, sends the active articles.
    <Fact>
    Public Sub UpdateSendsTheActiveArticlesToZenreRel()
        Using sql As New SqlStandIn(), run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            sql.CreateDatabase("ZenreRel")
            run.SetSetting("SqlServer", "127.0.0.1," & sql.Port)
            ' C3 has Flg_Disattivato 1, so only A1 and B2 count as active. Waiting for exactly two
            ' rows checks that C3 is left out.
            AccessFile.Create(run, "azienda.az", Credenziali & "('DRWEB_ACTION','UPDATE');" & Articolo("A1", "Pizza", "2.25", 0) & Articolo("B2", "Birra", "1", 0) & Articolo("C3", "Vecchio", "1", 1))
            run.Start()
            ' The space key goes to the window found by its title; the test relies on it pressing
            ' Articoli.
            ProgramRun.Xdo("key --window " & run.WaitWindow("^DreamWeb$") & " space")
            Eventually(Function() sql.Query("ZenreRel", "select codart from Articoli").Rows.Count = 2)
            ' Ordering by codart makes row 0 A1. Values are turned to invariant text, so 2.25 is
            ' never read as "2,25", and 11 is the Id_Codart that Articolo gives every article.
            Dim row = sql.Query("ZenreRel", "select codart, desart, ultimocosto, ID_codart from Articoli order by codart").Rows(0)
            Assert.Equal({"A1", "Pizza", "2.25", "11"}, row.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        End Using
    End Sub

    ' RICEVI: Importa brings the web tables, articles, supplier codes and the deposit's transfers into
    ' the Access file (and the CSV files), sends the deposit's own movements back, and ends. The
    ' local supplier codes are replaced; the customers' (0104...) stay.
    <Fact>
    Public Sub RiceviImportsFromZenreRelSendsTheDepositMovementsAndEnds()
        Using sql As New SqlStandIn(), run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            sql.CreateDatabase("ZenreRel")
            ' The web side holds categories C1 and C7, a full A1 and a bare B2, a supplier code
            ' for A1, and one CAMAG transfer with CODMAG '02' created by deposit '01'.
            sql.Execute("ZenreRel", "insert into Catmerce values ('C1','Pizze web'),('C7','Dolci');" &
                "insert into Articoli (codart,desart,codean,unmis,aliva,catmerce,ragsta,note,marca,prezzo1,prezzo2,prezzo3,prezzo4,prezzo5,prezzo6,prezzo7,prezzo8,prezzo9,ID_codart,ultimocosto,fornitore) " &
                "values ('A1','Pizza web','800','PZ','22','C1','R1','n','M',8,0,0,0,0,0,0,0,0,11,2.25,'F9');" &
                "insert into Articoli (codart,desart,ID_codart) values ('B2','Birra web',12);" &
                "insert into ARTFORN values ('A1','BC1','0104001');" &
                "insert into MOVMAG (DATREG,CODMOV,CODMAG,CODCF,NUMDOC,DATDOC,CODART,DESART,SEGNO,QUANTI,COSTOUN,SCONTO,SCONTO2,SCONTO3,TOTALE,RIFDOC,ORE,MIN,DEPCREAZIONE) " &
                "values ('2026-12-01','CAMAG','02','','7','2026-12-01','A1','Pizza',1,3,2,0,0,0,6,'R',0,0,'01')")
            run.SetSetting("SqlServer", "127.0.0.1," & sql.Port)
            ' The Access side starts with the older 'Pizze' category, supplier codes OLD (0105…)
            ' and CLI (0104…), and a local VEN movement dated now in store '01'.
            Dim az = AccessFile.Create(run, "azienda.az", Credenziali & "('DRWEB_ACTION','RICEVI');" & Articolo("A1", "Pizza", "2.25", 0) &
                "insert into [Categorie Merceologiche] values ('C1','Pizze');insert into Artforn (codartf,[Codice per Fornitore],[Codice Forn]) values ('OLD','X1','0105001'),('CLI','X5','0104005');" &
                "insert into MOVMAG (DATREG,CODMOV,CODMAG,CODART,DESART,NUMDOC,QUANTI,SEGNO) values (datetime('now','localtime'),'VEN','01','A1','Pizza','1',2,-1);")
            run.Start()
            ProgramRun.Xdo("key --window " & run.WaitWindow("^FrmDreamWEB_Ricevi$") & " space")
            ' RICEVI ends the program by itself, with no message to answer.
            Assert.True(run.WaitExit())

            ' The web categories replace the local 'Pizze'. AccessFile.Query joins columns with |
            ' and rows with a line feed.
            Assert.Equal("C1|Pizze web" & vbLf & "C7|Dolci", AccessFile.Query(az, "select * from [Categorie Merceologiche] order by codice"))
            ' The CSV is compared in file order, C7 before C1, so the program's write order is
            ' part of what is checked.
            Assert.Equal({"C7;Dolci", "C1;Pizze web"}, File.ReadAllLines(Path.Combine(run.WorkDir, "c:\dream2000\DRWEB_catmerce.csv")))
            Assert.Equal("Pizza web|8.0|2.25|F9", AccessFile.Query(az, "select desart, prezzo1, ultimocosto, codultf from articoli where codart='A1'"))
            ' An article with no prices, note or brand comes too, its prices 0.
            Assert.Equal("Birra web|0.0", AccessFile.Query(az, "select desart, prezzo1 from articoli where codart='B2'"))
            ' OLD is gone and replaced by A1's web code, while CLI, with a 0104 supplier code, is
            ' kept.
            Assert.Equal("A1|BC1|0104001" & vbLf & "CLI|X5|0104005", AccessFile.Query(az, "select codartf, [Codice per Fornitore], [Codice Forn] from Artforn order by codartf"))
            ' Ordered by NUMREG, the local VEN comes first, then the imported CAMAG, which is
            ' stored with CODMAG '01' although the web row had '02'.
            Assert.Equal("VEN|01|-1" & vbLf & "CAMAG|01|1", AccessFile.Query(az, "select CODMOV, CODMAG, SEGNO from MOVMAG order by NUMREG"))
            Dim sent = sql.Query("ZenreRel", "select CODMOV, CODMAG, DEPCREAZIONE from MOVMAG where CODMOV='VEN'").Rows
            ' The sent VEN arrives with CODMAG and DEPCREAZIONE both '02', the DRWEB_DEPOSITO
            ' value, though it was '01' locally.
            Assert.Equal({"VEN", "02", "02"}, sent(0).ItemArray.Select(Function(v) CStr(v)))
        End Using
    End Sub

    ' RISTOWEB: Invia dati sends the articles (insert or update), the sector-1 categories, the rooms
    ' and the tables to the database named by DRWEB_DB, then says how long it took.
    <Fact>
    Public Sub RistoWebSendsArticlesCategoriesRoomsAndTables()
        Using sql As New SqlStandIn(), run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            sql.CreateDatabase("RistoWeb")
            ' A1 'Vecchia' already exists, so the send must update it rather than add a second
            ' row. Room S0 must be gone, since only S1 is expected afterwards.
            sql.Execute("RistoWeb", "insert into Articoli (codart, desart) values ('A1','Vecchia'); insert into Sale values ('S0','Chiusa')")
            run.SetSetting("SqlServer", "127.0.0.1," & sql.Port)
            ' C9 has sector 0 and is left out. M1's type MAR makes it neither a room nor a table.
            ' T1's parent S1 becomes its Idsala.
            AccessFile.Create(run, "azienda.az", Credenziali & "('DRWEB_ACTION','RISTOWEB');" & Articolo("A1", "Pizza", "2.25", 0) & Articolo("B2", "Birra", "1", 0) &
                "update articoli set dataultcar = '2024-03-05 00:00:00', codultf = 'F9' where codart = 'A1';" &
                "insert into RISTO_CATEG values ('C1','Pizze',1),('C9','Magazzino',0);" &
                "insert into MULTICODICI values ('S1','Sala grande','SAL',NULL),('T1','Tavolo 1','TAV','S1'),('M1','Marca','MAR',NULL);")
            run.Start()
            ProgramRun.Xdo("key --window " & run.WaitWindow("^FrmRistoWeb$") & " space")
            ' Waits for the message box titled DNConnector that reports the elapsed time.
            Assert.Contains("fatto! in", run.Answer("^DNConnector$"))
            ' B2 has no dataultcar, and its web value reads back as 1/1/1900, which is shown empty
            ' here. A1's date is shown day first, so "05/03/2024" is 5 March.
            Assert.Equal({"A1 Pizza 05/03/2024 F9", "B2 Birra  "}, sql.Query("RistoWeb", "select codart, desart, dataultcar, fornitore from Articoli order by codart").Rows.Cast(Of Data.DataRow).Select(Function(r) r(0) & " " & r(1) & " " & If(r(2).Equals(#1/1/1900#), "", Format(r(2), "dd/MM/yyyy")) & " " & r(3)))
            Assert.Equal("C1 Pizze", String.Join(",", sql.Query("RistoWeb", "select codice, descrizione from Catmerce").Rows.Cast(Of Data.DataRow).Select(Function(r) r(0) & " " & r(1))))
            Assert.Equal("S1 Sala grande", String.Join(",", sql.Query("RistoWeb", "select codice, descrizione from Sale").Rows.Cast(Of Data.DataRow).Select(Function(r) r(0) & " " & r(1))))
            Assert.Equal("T1 S1", String.Join(",", sql.Query("RistoWeb", "select codice, Idsala from TAVOLI").Rows.Cast(Of Data.DataRow).Select(Function(r) r(0) & " " & r(1))))
        End Using
    End Sub

    ' Without user, password and action, or with an action it does not know, it says so and ends.
    <Theory>
    <InlineData("('DRWEB_ACTION','BOH');", "Azione di DRWEB non riconosciuta : BOH")>
    <InlineData("('DRWEB_ACTION','');", "Nome utente , password o azione non indicati per l'accesso a DRWEB")>
    Public Sub AnUnknownOrMissingActionIsToldAndTheProgramEnds(action As String, message As String)
        Using run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            ' The action tuple closes the insert that Credenziali opened. With the empty action,
            ' user and password are still set, yet the message names all three.
            AccessFile.Create(run, "azienda.az", Credenziali & action)
            run.Start()
            Assert.Contains(message, run.Answer("^Attenzione!$"))
            Assert.True(run.WaitExit())
        End Using
    End Sub
End Class
