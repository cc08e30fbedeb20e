// Stand-in for the e-invoice hub web service that 005's proxy SolutionDOC_Hub calls (SOAP 1.1,
// namespace http://tempuri.org/), on 127.0.0.1. It does the work itself in a folder of this machine:
// customer codes and passwords come from <folder>/clienti.txt (one "code=password" a line), uploaded
// files are written to <folder>/<code>/, and each invoice sent is recorded in <folder>/invii.txt with
// its IdSdi and outcome. It forwards nothing: the outcome is decided here, RC (delivered) for an
// XML whose root is FatturaElettronica, NS (rejected) for any other XML.
// Usage: dotnet HubFE.dll [port] [folder]      (8080 and the current folder by default)
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;

int port = args.Length > 0 ? int.Parse(args[0]) : 8080;
string folder = Path.GetFullPath(args.Length > 1 ? args[1] : ".");
string registry = Path.Combine(folder, "invii.txt");
XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/", t = "http://tempuri.org/";

var listener = new HttpListener();
listener.Prefixes.Add($"http://127.0.0.1:{port}/");
listener.Start();
Console.WriteLine($"HubFE on http://127.0.0.1:{port}/, folder {folder}");
while (true)
{
    HttpListenerContext ctx = listener.GetContext();
    XElement answer;
    try
    {
        XElement call = XDocument.Load(ctx.Request.InputStream).Root!.Elements().First(e => e.Name.LocalName == "Body").Elements().First();
        string op = call.Name.LocalName;
        answer = new XElement(t + (op + "Response"), new XElement(t + (op + "Result"), Answer(op, call)));
    }
    catch (Exception ex)
    {
        ctx.Response.StatusCode = 500;
        answer = new XElement(soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", ex.Message));
    }
    byte[] bytes = Encoding.UTF8.GetBytes(new XElement(soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", soap), new XElement(soap + "Body", answer)).ToString());
    ctx.Response.ContentType = "text/xml; charset=utf-8";
    ctx.Response.OutputStream.Write(bytes);
    ctx.Response.Close();
}

object Answer(string op, XElement call)
{
    string Value(string name) => call.Descendants().FirstOrDefault(e => string.Equals(e.Name.LocalName, name, StringComparison.OrdinalIgnoreCase))?.Value ?? "";
    XElement E(string name, object? content) => new XElement(t + name, content);
    object[] Failure(string message) => new object[] { E("ResultCode", "Error"), E("ResultMessage", message) };

    string code = Value("CustomerCode");
    bool known = File.ReadLines(Path.Combine(folder, "clienti.txt")).Select(l => l.Split('=', 2)).Any(p => p.Length == 2 && p[0].Trim() == code
        && p[1].Trim() == Encoding.UTF8.GetString(Convert.FromBase64String(Value("Password")))) && code != "";
    const string refused = "Codice cliente o password errati";
    string dir = Path.Combine(folder, code);
    string[][] sent = File.Exists(registry) ? File.ReadLines(registry).Select(l => l.Split('\t')).ToArray() : [];
    switch (op)
    {
        case "ContattoHub":
            return "0";
        case "CheckClienteFatturaPA":
            return known ? "0" : refused;
        case "GetNomeFileZipFatturaPA":
            if (!known) return "Error: " + refused;
            int n = 1;
            while (File.Exists(Path.Combine(dir, $"{code}_{n:00000}.zip"))) n++;
            return $"{code}_{n:00000}.zip";
        case "UploadFileFatturaPA":
            if (!known) return "Error: " + refused;
            Directory.CreateDirectory(dir);
            long offset = long.Parse(Value("offset"));
            using (var file = new FileStream(Path.Combine(dir, Path.GetFileName(Value("fileName"))), offset == 0 ? FileMode.Create : FileMode.OpenOrCreate))
            {
                file.Position = offset;
                file.Write(Convert.FromBase64String(Value("buffer")));
            }
            return "OK";
        case "SendElectronicInvoice":
            if (!known) return Failure(refused);
            string name = Path.GetFileName(Value("Filename"));
            if (!File.Exists(Path.Combine(dir, name))) return Failure($"File {name} non presente sull'hub");
            XDocument invoice;
            try { invoice = XDocument.Load(Path.Combine(dir, name)); }
            catch (XmlException) { return Failure($"Il file {name} non è un XML"); }
            long idSdi = sent.Length + 1;
            DateTime date = DateTime.Now;
            string[] addresses = call.Descendants().Where(e => e.Name.LocalName == "Address").Elements().Select(e => e.Value).ToArray();
            string status = Value("Send") != "true" ? "None" : addresses.Length > 0 && addresses.All(a => a.Contains('@')) ? "Sent" : "Error";
            string outcome = invoice.Root!.Name.LocalName == "FatturaElettronica" ? "RC" : "NS";
            File.AppendAllText(registry, string.Join("\t", idSdi, code, name, date.ToString("s"), outcome, string.Join(",", addresses)) + "\n");
            return new[] { E("ResultCode", "Success"), E("ResultMessage", ""), E("IdSdi", idSdi), E("DateSdi", date), E("StatusEmail", status) };
        case "GetElectronicInvoiceOutcomes":
            if (!known) return Failure(refused);
            string[]? record = sent.FirstOrDefault(r => r[0] == Value("IdSdi") && r[1] == code);
            if (record == null) return Failure($"IdSdi {Value("IdSdi")} sconosciuto");
            return new[] { E("ResultCode", "Success"), E("ResultMessage", ""),
                E("ElectronicInvoiceOutcomes", E("ElectronicInvoiceOutcome", E("TipoMessaggio", record[4]))) };
    }
    throw new InvalidOperationException("Operazione sconosciuta: " + op);
}
