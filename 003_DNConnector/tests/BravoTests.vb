Imports System.IO

Public Class BravoTests
    ' Two rows of each kind the export reads: A1 is a PF item sorted first, A2 an MP item with
    ' two purchases; OC2's line is 12 pieces, 6 of them shipped, with 6 to a carton.
    Private Const Data As String = "
INSERT INTO Operatori VALUES ('02','Mario','pw1','MR'), ('03','Anna','pw2','AN');
INSERT INTO Umisura VALUES ('PZ','Pezzi'), ('CT','Cartoni');
INSERT INTO Vettori VALUES ('V1','Rapido Srl','Via Roma 1','Bari','BA','0123','R1'), ('V2','Lento Snc','Via Po 2','Lecce','LE','0987','R2');
INSERT INTO AspBeni VALUES ('AB1','Scatola'), ('AB2','Bancale');
INSERT INTO [Categorie Merceologiche] VALUES ('PF','Prodotti finiti'), ('MP','Materie prime');
INSERT INTO piacon (RIFCONTO, Ragsoc, Mastro, Codice, Disattivato, Flag) VALUES ('01040023','Rossi Spa','0104','0023',0,'B'), ('02010007','Verdi Srl','0201','0007',0,'B');
INSERT INTO Articoli (CodArt, DesArt, UnMis, CatMerce, CodEan, Flg_Disattivato) VALUES ('A1','Vite','PZ','PF','8001',0), ('A2','Bullone','PZ','MP','8002',0);
INSERT INTO ArtForn (CodArtF, [Codice Forn], [Codice per fornitore], DescrEstesa, FlagECR) VALUES ('A1','01040023','R-A1','Vite inox','S'), ('A2','01040023','R-A2','Bullone M6','N');
INSERT INTO tabfat01 VALUES ('OC1',2025,'2025-03-10 00:00:00','OC',1,'01040023','Rossi Spa',0), ('OC2',2025,'2025-03-11 00:00:00','OC',2,'01040023','Rossi Spa',0);
INSERT INTO tabfat02 VALUES ('OC1',2025,'2025-03-10 00:00:00','OC',1,1,'A1','Vite','','PZ',10,2,0,'2025-04-01 00:00:00',0),
 ('OC2',2025,'2025-03-11 00:00:00','OC',2,1,'A2','Bullone','','PZ',12,6,6,'2025-04-02 00:00:00',0);
INSERT INTO movmag (DatReg, CodMov, CodMag, DatDoc, CodArt, DesArt, Totale) VALUES ('2025-03-01 00:00:00','ACQ','01','2025-03-01 00:00:00','A2','Bullone',12.5), ('2025-03-05 00:00:00','ACQ','01','2025-03-05 00:00:00','A2','Bullone',13.25);
INSERT INTO Destinazioni VALUES ('01040023',1,'Magazzino','Via Po 9','Bari'), ('01040023',2,'Negozio','','');"

    ' BRAVO_SCRI: the window reads the Bravo database from c:\dream2000\bravo.ini, creates its own
    ' tables there, and "Export vs Bravo" (the focused button) copies the Access data. A pool of
    ' two connections is enough, as each write gives its connection back.
    <Fact>
    Public Sub ExportCopiesTheAccessDataToBravo()
        Using sql As New SqlStandIn(), run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            ' With no script given, the schema comes from stubs/SqlServer/schema/Bravo.sql.
            sql.CreateDatabase("Bravo")
            AccessFile.Create(run, "azienda.az", Data)
            ' On Linux the backslashes are not separators, so this is a single file in the working
            ' folder carrying the Windows name. ConnectionString already ends in ';', so appending
            ' " Max Pool Size=2;" still gives a valid string.
            File.WriteAllText(Path.Combine(run.WorkDir, "c:\dream2000\bravo.ini"), sql.ConnectionString("Bravo") & " Max Pool Size=2;")
            run.Start("BRAVO_SCRI")
            ' A space sent to the window presses whichever button has focus, so no click position
            ' is needed.
            ProgramRun.Xdo("key --window " & run.WaitWindow("^Bravo Export") & " space")
            ' Answering the completion box makes sure every write has finished before the tables
            ' are read.
            Assert.Contains("Esecuzione terminata", run.Answer("^DNConnector$"))

            ' This joins the columns of a row with '|' and the rows with ';'. The invariant
            ' culture makes 12.5 print as 12.5 whatever the machine's locale.
            Dim rows = Function(query As String) String.Join(";", sql.Query("Bravo", query).Select().Select(
                Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))))
            Assert.Equal("AN|Anna;MR|Mario", rows("SELECT Codice, Utente FROM Operatori ORDER BY Codice"))
            Assert.Equal("CT|Cartoni;PZ|Pezzi", rows("SELECT IdERP, Name FROM BDE_04_UoM ORDER BY IdERP"))
            Assert.Equal("V1|Bari;V2|Lecce", rows("SELECT IdERP, Citta FROM Vettori ORDER BY IdERP"))
            Assert.Equal("AB1|Scatola;AB2|Bancale", rows("SELECT IdERP, Descrizione FROM ASPBENI ORDER BY IdERP"))
            ' Both categories, PF and MP, get the same macro category 004.
            Assert.Equal("MP|004;PF|004", rows("SELECT IdERP, IdERPItemMacroCategory FROM BDE_02_ItemCategories ORDER BY IdERP"))
            ' Mastro 0104 gives a customer: 01040023 with Codice 0023 becomes CLI_0023 with False.
            ' Mastro 0201 gives a supplier: 02010007 becomes FOR_0007 with True.
            Assert.Equal("CLI_0023|False;FOR_0007|True", rows("SELECT IdERP, TypeCustSupp FROM BDE_15_CustSupp ORDER BY IdERP"))
            ' Every item is of type 2, whatever its category's nature.
            Assert.Equal("A1|2|2;A2|2|0", rows("SELECT IdERP, PropositionTypeFinalBalance, Nature FROM BDE_10_Items ORDER BY IdERP"))
            ' The supplier account 01040023 of ArtForn appears here as CLI_0023, and each row
            ' keeps its own code for the supplier and its ECR flag.
            Assert.Equal("CLI_0023|A1|R-A1|S;CLI_0023|A2|R-A2|N", rows("SELECT CODCLI, CODART, CODARTF, FLAGECR FROM Clienti_Articoli ORDER BY CODART"))
            ' IdJob is number/year: OC1 has number 1 and year 2025, which gives 1/2025.
            Assert.Equal("OC1|CLI_0023|1/2025;OC2|CLI_0023|2/2025", rows("SELECT OrderNumber, IdCustSupp, IdJob FROM BDE_35_CUstomerOrders ORDER BY OrderNumber"))
            ' OC1 has no carton size (0) and stays in PZ with 10 required and 2 shipped. OC2 has 6
            ' to a carton, so it goes to CT: 12/6 = 2 required and 6/6 = 1 shipped.
            Assert.Equal("OC1|A1|PZ|10|2;OC2|A2|CT|2|1", rows("SELECT OrderNumber, IdItem, IdUnitOfMeasure, RequiredQuantity, QtaEvasa FROM BDE_36_CUstomerOrderEntries ORDER BY OrderNumber"))
            ' Each ACQ movement gives one cost row, so A2 gets two and A1, with no purchases, gets
            ' none.
            Assert.Equal("A2|12.5;A2|13.25", rows("SELECT IdERPItem, LastCost FROM BDE_12_ItemsCosts ORDER BY LastCost"))
            ' A destination id is the CLI_ code, a dash, then the destination number padded to
            ' five digits, so 1 becomes 00001.
            Assert.Equal("CLI_0023-00001|Magazzino;CLI_0023-00002|Negozio", rows("SELECT IdERP, DESCRIZIONE1 FROM DESTINAZIONI ORDER BY IdERP"))
        End Using
    End Sub
End Class
