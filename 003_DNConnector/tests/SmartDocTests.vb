Imports System.Data
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

' The SmartDoc, terminal and Zalridex jobs, each run from its keyword against the SQL Server
' stand-in and an Access file of the test's own.
Public Class SmartDocTests
    Private Const Readings As String = "INSERT INTO Letture (chiave, rigo, Data, time, codart, codean, desart, Qta) VALUES " &
        "('DOC20261201090000', 1, '2026-12-01 00:00:00', '09:00', 'A2', '8002', 'Dado', 1.5), " &
        "('DOC20261201090000', 0, '2026-12-01 00:00:00', '09:00', 'A1', '8001', 'Vite', 3), " &
        "('DOC20261205090000', 0, '2026-12-05 00:00:00', '09:00', 'B1', '8003', 'Bullone', 2), " &
        "('DOC20261210100000', 0, '2026-12-10 00:00:00', '10:00', 'C1', '8004', 'Rondella', 7)"

    Private Shared Function Run(sql As SqlStandIn) As ProgramRun
        Dim r As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
        r.SetSetting("SDoc_Conn", sql.ConnectionString("SmartDoc"))
        r.SetSetting("ZalridexConn", sql.ConnectionString("Zalridex"))
        r.SetSetting("SqlServer", "127.0.0.1," & sql.Port)
        Return r
    End Function

    ' Clicks the point (x, y) of the form's designer, whose ClientSize is width x height: Mono
    ' scales the form to its font, so the point is scaled by the window's size over the designer's.
    Private Shared Sub ClickAt(r As ProgramRun, w As String, x As Integer, y As Integer, width As Integer, height As Integer)
        Dim g = ProgramRun.Xdo("getwindowgeometry --shell " & w)
        r.Click(w, x * CInt(Regex.Match(g, "WIDTH=(\d+)").Groups(1).Value) \ width,
                y * CInt(Regex.Match(g, "HEIGHT=(\d+)").Groups(1).Value) \ height)
    End Sub

    Private Shared Function Exported(r As ProgramRun) As String
        Return File.ReadAllText(Path.Combine(r.WorkDir, "c:\dream2000\smartdoc.txt")).Replace(vbCrLf, vbLf)
    End Function

    ' The readings (rigo 0, newest key first): Elimina, confirmed, deletes the one chosen (the
    ' second); Importa writes the lines of the one then chosen (again the second), in rigo order.
    <Theory>
    <InlineData("SMARTDOC_L")>
    <InlineData("SELNOTO_L")>
    Public Sub ReadingsAreDeletedAndExported(keyword As String)
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings)
            r.Start(keyword)
            Dim w = r.WaitWindow("^Lettura SmartDOC$")
            ClickAt(r, w, 80, 79, 812, 393)
            ClickAt(r, w, 50, 350, 812, 393)
            Assert.Contains("Confermi eliminazione", r.Answer("^Attenzione!$"))
            Thread.Sleep(1000)
            Assert.Equal("DOC20261201090000 DOC20261210100000", Keys(sql))
            ClickAt(r, w, 80, 79, 812, 393)
            ClickAt(r, w, 762, 350, 812, 393)
            Assert.True(r.WaitExit())
            Assert.Equal("DOC20261201090000|A1|Vite|3" & vbLf & "DOC20261201090000|A2|Dado|1,5" & vbLf, Exported(r))
        End Using
    End Sub

    ' The inventory readings (keys INV...): Elimina deletes the first, then Importa writes the next
    ' one's lines as codean|qta|date|.
    <Fact>
    Public Sub InventoryReadingsAreDeletedAndExported()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings.Replace("DOC20261205", "INV20261205").Replace("DOC20261210", "INV20261210"))
            r.Start("SMARTINV")
            Dim w = r.WaitWindow("^Smart INV$")
            ClickAt(r, w, 50, 350, 1221, 552)
            Assert.Contains("Confermi eliminazione", r.Answer("^Attenzione!$"))
            Thread.Sleep(1000)
            ' Importa lies beyond the screen's right edge: the window is moved left first.
            ProgramRun.Xdo("windowmove " & w & " -400 0")
            ClickAt(r, w, 1171, 493, 1221, 552)
            Assert.True(r.WaitExit())
            Assert.Equal("8003|2|05/12/2026|" & vbLf, Exported(r))
            Assert.Equal("DOC20261201090000 INV20261205090000", Keys(sql))
        End Using
    End Sub

    ' Deleting the only inventory reading leaves the window open on an empty list.
    <Fact>
    Public Sub DeletingTheOnlyInventoryReadingKeepsTheWindow()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings.Replace("DOC20261210", "INV20261210"))
            r.Start("SMARTINV")
            ClickAt(r, r.WaitWindow("^Smart INV$"), 50, 350, 1221, 552)
            Assert.Contains("Confermi eliminazione", r.Answer("^Attenzione!$"))
            Thread.Sleep(1000)
            r.WaitWindow("^Smart INV$", 5)
            Assert.Equal("DOC20261201090000 DOC20261205090000", Keys(sql))
        End Using
    End Sub

    <Fact>
    Public Sub SmartdocDDeletesTheReadingOfItsKey()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings)
            r.Start("SMARTDOC_D=DOC20261201090000")
            r.WaitWindow("^Dr-Connector Start$")
            Assert.Equal("DOC20261205090000 DOC20261210100000", Keys(sql))
        End Using
    End Sub

    ' Without a key there is nothing to delete: a reading whose key is the keyword itself stays.
    <Fact>
    Public Sub SmartdocDWithoutAKeySaysSoAndDeletesNothing()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings.Replace("DOC20261210100000", "SMARTDOC_D"))
            r.Start("SMARTDOC_D")
            Assert.Contains("Nessun parametro valido ricevuto", r.Answer("^DNConnector$"))
            Assert.True(r.WaitExit())
            Assert.Equal("DOC20261201090000 DOC20261205090000 SMARTDOC_D", Keys(sql))
        End Using
    End Sub

    ' From the start window (left open by SMARTDOC_D), SelnoTo_letture, Smart_Inv and Terminale
    ' open the windows of SELNOTO_L, SMARTINV and TERMINALE_EXP.
    <Theory>
    <InlineData(151, "^Lettura SmartDOC$")>
    <InlineData(180, "^Smart INV$")>
    <InlineData(268, "^FrmAppoggioSQL$")>
    Public Sub StartButtonsOpenTheirWindows(buttonY As Integer, title As String)
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", Readings.Replace("DOC20261205", "INV20261205"))
            sql.CreateDatabase("Terminale")
            File.Copy(Path.Combine(sql.Folder, "Terminale.db"), Path.Combine(sql.Folder, "SvilSelnoTo_Velrania.db"))
            AccessFile.Create(r, "azienda.az")
            r.Start("SMARTDOC_D=DOC1")
            ClickAt(r, r.WaitWindow("^Dr-Connector Start$"), 170, buttonY, 340, 340)
            r.WaitWindow(title)
        End Using
    End Sub

    ' The SmartDoc articles are emptied, then the Access articles with an EAN longer than 5 are
    ' walked in code order, each code shown (the last shown is A2: A3's EAN is short).
    <Fact>
    Public Sub SmartdocSEmptiesTheArticlesAndWalksTheAccessOnes()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("SmartDoc")
            sql.Execute("SmartDoc", "INSERT INTO Articoli (codart, desart) VALUES ('OLD', 'Vecchio')")
            AccessFile.Create(r, "azienda.az", "INSERT INTO piacon (RIFCONTO, Ragsoc) VALUES ('F01', 'Fornitore');" &
                "INSERT INTO ARTICOLI (codart, desart, codean, CodULTF, prezzo1, Dataultcar) VALUES " &
                "('A1', 'Vite', '8001234567890', 'F01', 1.5, '2026-11-02 00:00:00'), ('A2', 'Dado', '800123', NULL, NULL, NULL), ('A3', 'Bullone', '123', NULL, 2, NULL);")
            r.Start("SMARTDOC_S")
            Dim w = r.WaitWindow("^DNConnector$")
            Assert.NotEqual("", ProgramRun.Xdo("search --onlyvisible --name ""^A2$"""))
            Assert.Contains("Fatto!", r.MessageText(w))
            Assert.Equal(0, sql.Query("SmartDoc", "SELECT * FROM Articoli").Rows.Count)
        End Using
    End Sub

    ' Without the SmartDoc server the job says so and ends before touching anything.
    <Fact>
    Public Sub SmartdocSWithoutTheServerSaysSoAndEnds()
        Using r As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            AccessFile.Create(r, "azienda.az")
            r.SetSetting("SDoc_Conn", "Data Source=127.0.0.1,1; Initial Catalog=SmartDoc; Connect Timeout=3; User Id=sa; Password=x;")
            r.Start("SMARTDOC_S")
            Assert.Contains("Errore connessione server", r.Answer("^DNConnector$"))
            Assert.Contains("Non riesco a connettermi al server", r.Answer("^DNConnector$"))
            Assert.True(r.WaitExit())
        End Using
    End Sub

    ' Articoli empties the terminal database's articles (catalog SvilSelnoTo_Velrania).
    <Fact>
    Public Sub TerminaleExpEmptiesTheArticles()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("Terminale")
            File.Copy(Path.Combine(sql.Folder, "Terminale.db"), Path.Combine(sql.Folder, "SvilSelnoTo_Velrania.db"))
            sql.Execute("SvilSelnoTo_Velrania", "INSERT INTO Articoli (codart, desart) VALUES ('A1', 'Vite')")
            AccessFile.Create(r, "azienda.az")
            r.Start("TERMINALE_EXP")
            Dim w = r.WaitWindow("^FrmAppoggioSQL$")
            ClickAt(r, w, 47, 48, 725, 363)
            Thread.Sleep(1000)
            Assert.Equal(0, sql.Query("SvilSelnoTo_Velrania", "SELECT * FROM Articoli").Rows.Count)
        End Using
    End Sub

    ' Aggiorna Tutte replaces ARTICOLI_MARCHE with the brands (marca > '0') and ARTICOLI_CODICI with
    ' the supplier codes (codice forn > '0301', both codes given), numbered from 1.
    <Fact>
    Public Sub ZalridexInviSendsBrandsAndCodes()
        Using sql As New SqlStandIn, r = Run(sql)
            sql.CreateDatabase("Zalridex")
            sql.Execute("Zalridex", "INSERT INTO ARTICOLI_MARCHE VALUES (9, 'OLD', 'OLD'); INSERT INTO ARTICOLI_CODICI VALUES (9, 'OLD', 'OLD')")
            AccessFile.Create(r, "azienda.az", "INSERT INTO Articoli_marche (codart, marca) VALUES ('A2', 'BOSCH'), ('A1', 'MAKITA'), ('A3', ''), ('A1', 'BOSCH');" &
                "INSERT INTO artForn (codartf, [codice forn], [codice per fornitore]) VALUES ('A4', '0500', 'F-A4'), ('A1', '0400', 'F-A1'), ('A2', '0300', 'F-A2'), ('A3', '0500', NULL);")
            r.Start("ZALRIDEX_INVI")
            Dim w = r.WaitWindow("^Export da Zalridex$")
            ClickAt(r, w, 136, 166, 634, 317)
            Assert.Contains("Confermi esecuzione", r.Answer("^DNConnector$"))
            Assert.Contains("Articoli _marche pulito", r.Answer("^DNConnector$"))
            Thread.Sleep(2000)
            Assert.Equal("1 A1 BOSCH|2 A1 MAKITA|3 A2 BOSCH", Rows(sql, "ARTICOLI_MARCHE"))
            Assert.Equal("1 A1 F-A1|2 A4 F-A4", Rows(sql, "ARTICOLI_CODICI"))
        End Using
    End Sub

    Private Shared Function Rows(sql As SqlStandIn, table As String) As String
        Return String.Join("|", sql.Query("Zalridex", "SELECT id, codart, codice FROM " & table & " ORDER BY id").Rows.Cast(Of DataRow).
            Select(Function(x) x(0) & " " & x(1) & " " & x(2)))
    End Function

    Private Shared Function Keys(sql As SqlStandIn) As String
        Return String.Join(" ", sql.Query("SmartDoc", "SELECT DISTINCT chiave FROM Letture ORDER BY chiave").Rows.Cast(Of DataRow).Select(Function(x) x(0)))
    End Function
End Class
