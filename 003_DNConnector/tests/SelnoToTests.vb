Imports System.IO

' SELNOTO_AUTO, SELNOTO_PARTITE and SELNOTO_S: frmSelnoto copies the company's Access data into its
' SelnoTo database (<COMPANY>_SelnoTo, the company told by the Access file's name).
Public Class SelnoToTests
    ''' <summary>
    ''' One active customer and one disabled customer whose numeric fields are NULL. The Auto test
    ''' expects only the active one to reach Piacon.
    ''' </summary>
    Private Const Clienti = "INSERT INTO piacon (RIFCONTO, mastro, codice, Ragsoc, Indirizzo, Citta, Listino, Sconto1, fido, Disattivato) VALUES " &
        "('01040001', '0104', '0001', 'Rossi Mario', 'Via Roma 1', 'Bari', 2, 10, 5000, 0), ('01040002', '0104', '0002', 'Bianchi Spa', 'Via Po 2', 'Torino', NULL, NULL, NULL, 1);"
    ' Open items of two customers and a supplier: 2025/1 owes 1000 - 400, 2025/2 is settled,
    ' 2025/3 falls due after today, 2024/7 owes 200.
    Private Const Partite = "INSERT INTO Movpar (ANNPAR, PRGPAR, CODCONTO, CLFR, DATDOC, DATSCA, NUMDOCEXT, IMPTOT, IMPRES) VALUES " &
        "(2025, 1, '02010001', 'C', '2025-01-10 00:00:00', '2025-02-10 00:00:00', 'F1', 1000, 0), (2025, 1, '02010001', 'C', '2025-01-10 00:00:00', '2025-02-10 00:00:00', 'F1', 0, 400), " &
        "(2025, 2, '02010001', 'C', '2025-01-11 00:00:00', '2025-02-11 00:00:00', 'F2', 50, 50), (2025, 3, '02010003', 'C', '2025-01-12 00:00:00', '2099-01-01 00:00:00', 'F3', 70, 0), " &
        "(2024, 7, '02010002', 'C', '2024-11-10 00:00:00', '2024-12-10 00:00:00', 'F9', 200, 0), (2025, 4, '04010001', 'F', '2025-01-12 00:00:00', '2025-01-12 00:00:00', 'A1', 90, 0);"

    Private Shared Function Start(run As ProgramRun, sql As SqlStandIn, company As String, data As String) As String
        Dim catalog = company & "_SelnoTo"
        sql.CreateDatabase(catalog, "SelnoTo")
        run.SetSetting("SqlServer", "127.0.0.1," & sql.Port)
        AccessFile.Create(run, company & ".az", data)
        Return catalog
    End Function

    <Fact>
    Public Sub AutoSendsCustomersArticlesTablesSupplierCodesAndOpenItemsThenEnds()
        Using sql As New SqlStandIn, run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            ' The disabled article OLD must not be sent. Of the two artforn rows only the first is
            ' expected: the second has a seven-digit account and an empty supplier code.
            Dim db = Start(run, sql, "CYBENIA", Clienti & Partite &
                "INSERT INTO articoli (codart, desart, prezzo1, pezcon, DataInsVar, Flg_Disattivato) VALUES ('ab-12/x', 'Vite inox', 1.5, 2, '2025-03-04 00:00:00', 0), ('OLD', 'Vecchio', 1, 1, NULL, 1);" &
                "INSERT INTO tipiclifo VALUES ('01', 'Ingrosso con descrizione lunga'); INSERT INTO [Categorie Merceologiche] VALUES ('A', 'Ferramenta');" &
                "INSERT INTO Pagamenti VALUES ('RB', 'Ricevuta bancaria'); INSERT INTO Aspbeni VALUES ('SC', 'Scatola');" &
                "INSERT INTO artforn (codartf, [Codice forn], [Sconto 1], [Sconto 2], Sconto3, [Ultimo prezzo], [Ultimo prezzolis], [Codice per fornitore]) VALUES ('ab-12/x', '01040009', 5, 2, 1, 12.5, 13, 'F-1'), ('ab-12/x', '0104001', 0, 0, 0, 1, 1, '');")
            run.Start("SELNOTO_AUTO")
            ' SELNOTO_AUTO is expected to end on its own once everything has been sent.
            Assert.True(run.WaitExit())

            ' Single() fails if the disabled customer was also written. Values are compared as
            ' text, so 2, 10 and 5000 must come back as "2", "10" and "5000".
            Dim cliente = sql.Query(db, "SELECT codice, ragsoc, listino, sconto1, fido, ApplicationId FROM Piacon").Rows.Cast(Of DataRow).Single()
            Assert.Equal({"0001", "Rossi Mario", "2", "10", "5000", "<CYBENIA_APPLICATION_ID>"}, cliente.ItemArray.Select(Function(v) v.ToString()))
            Dim articolo = sql.Query(db, "SELECT codart, datainsvar FROM Articoli").Rows.Cast(Of DataRow).Single()
            Assert.Equal("ab-12/x", articolo("codart"))
            ' Only the date part of the Access value is compared.
            Assert.Equal(New Date(2025, 3, 4), articolo("datainsvar"))
            ' The image name is the article code upper-cased with '-' and '/' turned into '_':
            ' ab-12/x becomes AB_12_X.jpg.
            Assert.Equal("https://images-a.example/fotoselnoto/AB_12_X.jpg", sql.Query(db, "SELECT url FROM Articoli_immagini").Rows(0)(0))
            ' The description is cut to its first 18 characters.
            Assert.Equal("Ingrosso con descr", sql.Query(db, "SELECT descrizione FROM tipiclifo").Rows(0)(0))
            For Each table In {"Catmerce", "Pagamenti", "Aspbeni"}
                Assert.Equal(1, sql.Query(db, "SELECT * FROM " & table).Rows.Count)
            Next
            Assert.Equal({"01040009", "F-1"}, sql.Query(db, "SELECT codconto, codicealternativo FROM Artforn").Rows.Cast(Of DataRow).Single().ItemArray)
            ' Three rows: 2025/1 and 2024/7 with a balance due, plus the marker row. The settled
            ' item, the item due in 2099 and the supplier's item are not sent.
            Assert.Equal(3, sql.Query(db, "SELECT * FROM Partite").Rows.Count)
            ' The open items write a log of their own whose name contains "partite", so the
            ' customer log is the one other file.
            Dim log = Directory.GetFiles(run.WorkDir, "c:\dream2000\DrConn_*.log").Single(Function(f) Not f.Contains("partite"))
            Assert.Contains("Scrittura cliente Rec. = Rossi Mario -> OK", File.ReadAllText(log))
        End Using
    End Sub

    ' The open items due by today with a balance, in due order, then the marker row; the customers
    ' (mastro 0201) with an open item get CODICEINPANTAWIN '1', the others '0'.
    <Fact>
    Public Sub PartiteSendsTheOpenItemsWithTheirYearAndAMarkerAndFlagsTheCustomers()
        Using sql As New SqlStandIn, run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            Dim db = Start(run, sql, "CYBENIA", Partite)
            ' 02010001 starts at '0' but has an open item, so it should become '1'. 02010003
            ' starts at '1', but its only item falls due in 2099, so it should become '0'. The
            ' VECCHIA row must be gone after the run, which shows Partite is emptied first.
            sql.Execute(db, "INSERT INTO Piacon (mastro, rifconto, CodiceinPantawin) VALUES ('0201', '02010001', '0'), ('0201', '02010003', '1'); INSERT INTO Partite (codconto) VALUES ('VECCHIA')")
            run.Start("SELNOTO_PARTITE")
            Assert.True(run.WaitExit())

            ' Id follows insertion order, which here is due order: 2024/7 falls due 2024-12-10,
            ' before 2025/1 on 2025-02-10.
            Dim rows = sql.Query(db, "SELECT codconto, anno, numdoc, dare, avere, saldo, descrizione FROM Partite ORDER BY Id").Rows
            Assert.Equal(3, rows.Count)
            Assert.Equal({"02010002", 2024, "F9", 200.0, 0.0, 200.0}, rows(0).ItemArray.Take(6))
            ' The two Movpar rows of 2025/1 are merged into one, with dare 1000, avere 400 and
            ' saldo 1000 - 400 = 600.
            Assert.Equal({"02010001", 2025, "F1", 1000.0, 400.0, 600.0}, rows(1).ItemArray.Take(6))
            Assert.Equal("XXXXXXXX", rows(2)("codconto"))
            ' "Scittura" is matched exactly as the program writes it, followed by today's date
            ' with the day first.
            Assert.StartsWith("Scittura " & Format(Now, "dd/MM/yyyy"), rows(2)("descrizione"))
            ' 02010002 has an open item but no Piacon row, so no customer is flagged for it.
            Assert.Equal({"02010001 1", "02010003 0"}, sql.Query(db, "SELECT rifconto, CodiceinPantawin FROM Piacon ORDER BY rifconto").Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
        End Using
    End Sub

    ' An article the server refuses marks the run as failed (the window stays open), but the open
    ' items, all written, still flag their customers.
    <Fact>
    Public Sub AutoWithARefusedArticleStillFlagsTheCustomersOfItsOpenItems()
        Using sql As New SqlStandIn, run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            Dim db = Start(run, sql, "CYBENIA", Partite & "INSERT INTO articoli (codart, desart, Flg_Disattivato) VALUES ('A1', 'Vite', 0);")
            sql.Execute(db, "INSERT INTO Piacon (mastro, rifconto, CodiceinPantawin) VALUES ('0201', '02010001', '0')")
            ProgramRun.Tool("sqlite3", """" & Path.Combine(sql.Folder, db & ".db") & """ ""CREATE TRIGGER rifiuta BEFORE INSERT ON Articoli BEGIN SELECT RAISE(ABORT, 'rifiutato'); END;""")
            run.Start("SELNOTO_AUTO")
            Dim flag = ""
            ' Up to 60 polls 500 ms apart, about 30 seconds, wait for the flag, since the run
            ' never exits on its own here.
            For i = 1 To 60
                flag = sql.Query(db, "SELECT CodiceinPantawin FROM Piacon WHERE rifconto = '02010001'").Rows(0)(0).ToString()
                If flag = "1" Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Assert.Equal("1", flag)
            ' A failed run leaves its window open, so the process must still be alive.
            Assert.False(run.Proc.HasExited)
        End Using
    End Sub

    ' SELNOTO_S: the Agenti button sends the agents with a user name and a password (Targa ADMIN:
    ' administrator); for AMARETTI they also get its ApplicationID.
    <Fact>
    Public Sub AgentiButtonSendsTheAgentsWithAmarettisApplicationID()
        Using sql As New SqlStandIn, run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            ' A1 has Targa ADMIN and A3 has none. A2 has no user name, so it is not expected among
            ' the agents sent.
            Dim db = Start(run, sql, "AMARETTI", "INSERT INTO Agenti VALUES ('A1', 'Verdi', 'verdi', 'pw', 'v@x.it', 'ADMIN'), ('A2', 'Neri', '', 'pw', '', ''), ('A3', 'Gialli', 'gialli', 'pw3', '', '');")
            run.Start("SELNOTO_S")
            ' The button is found as a window by its caption and clicked close to its top-left
            ' corner.
            run.Click(run.WaitWindow("^Agenti$"), 10, 10)
            Dim agenti As DataTable = Nothing
            For i = 1 To 40
                ' Only rows carrying an ApplicationID are counted, so the loop waits, up to about
                ' 20 seconds, until the program has written some.
                agenti = sql.Query(db, "SELECT codage, UserName, IsAdmin, ApplicationID FROM Agenti WHERE ApplicationID IS NOT NULL ORDER BY codage")
                If agenti.Rows.Count > 0 Then Exit For
                Threading.Thread.Sleep(500)
            Next
            Assert.Equal({"A1 verdi True <AMARETTI_APPLICATION_ID>", "A3 gialli False <AMARETTI_APPLICATION_ID>"}, agenti.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)))
        End Using
    End Sub

    <Fact>
    Public Sub AnAccessFileOfNoConfiguredCompanySaysSoAndEnds()
        Using run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            ' altra.az has only the empty tables, and its name matches no configured company.
            AccessFile.Create(run, "altra.az")
            run.Start("SELNOTO_AUTO")
            ' The file name and the message are joined with no space between them, and are matched
            ' exactly as shown.
            Assert.Contains("altra.azNon è un azienda configurata per scrivere in selnoto !", run.Answer("^DNConnector$"))
            Assert.True(run.WaitExit())
        End Using
    End Sub
End Class
