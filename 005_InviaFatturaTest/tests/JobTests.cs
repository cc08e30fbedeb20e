using System;
using System.IO;
using Mono.Data.Sqlite;
using Xunit;

public class JobTests : IDisposable
{
    const string Invoice = "<?xml version=\"1.0\" encoding=\"UTF-8\"?><p:FatturaElettronica xmlns:p=\"http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2\"><FatturaElettronicaHeader/><FatturaElettronicaBody/></p:FatturaElettronica>";
    // the user's connection string and SQL, with + for each space and # for IdSdi or the outcome
    const string Conn = "\"Provider=Microsoft.Jet.OLEDB.4.0;Data+Source=fatture.mdb;Jet+OLEDB:Database+Password=x\"";
    const string SetIdSdi = "\"UPDATE+Fatture+SET+IdSdi='#'+WHERE+Numero=7\"";

    readonly ProgramRun run = new ProgramRun();

    public JobTests()
    {
        Sql("CREATE TABLE Fatture (Numero INTEGER, IdSdi TEXT, Esito TEXT); INSERT INTO Fatture (Numero) VALUES (7)");
    }

    public void Dispose() { run.Dispose(); }

    string Sql(string sql)
    {
        using (var c = new SqliteConnection("Data Source=" + Path.Combine(run.WorkDir, "fatture.mdb")))
        {
            c.Open();
            return Convert.ToString(new SqliteCommand(sql, c).ExecuteScalar());
        }
    }

    void Send(string file)
    {
        run.Start("invia " + file + " " + Conn + " " + SetIdSdi + " no");
    }

    void SendHeldInvoice()
    {
        Directory.CreateDirectory(Path.Combine(run.HubDir, "C001"));
        File.WriteAllText(Path.Combine(run.HubDir, "C001", "IT01234567890_00001.xml"), Invoice);
        Send("IT01234567890_00001.xml");
        Assert.Contains("INVIATA --- IdSdi[1] Data[", run.Answer());
        Assert.Equal(0, run.ExitCode());
    }

    [Fact]
    public void SendRecordsTheIdSdiTheHubGives()
    {
        SendHeldInvoice();
        Assert.Equal("1", Sql("SELECT IdSdi FROM Fatture WHERE Numero = 7"));
    }

    [Fact]
    public void OutcomeOfAnIdSdiIsRecorded()
    {
        SendHeldInvoice();
        run.Start("esito 1 " + Conn + " \"UPDATE+Fatture+SET+Esito='#'+WHERE+IdSdi='1'\"");
        Assert.Equal(0, run.ExitCode());
        Assert.Equal("RC", Sql("SELECT Esito FROM Fatture WHERE Numero = 7"));
    }

    [Fact]
    public void UploadWritesTheWholeFileOnTheHub()
    {
        var content = new byte[50000];
        new Random(5).NextBytes(content);
        File.WriteAllBytes(Path.Combine(run.WorkDir, "IT01234567890_00002.zip"), content);
        run.Start("upload IT01234567890_00002.zip");
        Assert.Equal(0, run.ExitCode());
        Assert.Equal(content, File.ReadAllBytes(Path.Combine(run.HubDir, "C001", "IT01234567890_00002.zip")));
    }

    [Fact]
    public void ZipNameIsPrinted()
    {
        run.Start("nomezip");
        Assert.Equal(0, run.ExitCode());
        Assert.Equal("C001_00001.zip", run.Output.ToString().Trim());
    }

    [Fact]
    public void WrongPasswordWritesTheHubAnswerToTheErrorFileAndExitsWith1()
    {
        run.Start("nomezip", "sbagliata");
        Assert.Contains("Codice cliente o password errati", run.Answer());
        Assert.Equal(1, run.ExitCode());
        Assert.Equal("Codice cliente o password errati", File.ReadAllText(Path.Combine(run.WorkDir, "errori.txt")));
        Assert.Equal("", run.Output.ToString());
    }

    [Fact]
    public void SendOfAFileTheHubDoesNotHoldRecordsMinus1()
    {
        Send("manca.xml");
        Assert.Contains("Errore invio", run.Answer());
        Assert.NotEqual(0, run.ExitCode());
        Assert.Equal("-1", Sql("SELECT IdSdi FROM Fatture WHERE Numero = 7"));
    }
}
