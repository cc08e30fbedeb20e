Imports System.IO

Public Class AttachTests
    ''' <summary>
    ''' The smallest invoice the tests use, with an empty header and body; later checks compare file
    ''' text against this exact string, so any rewrite of the untouched file shows up.
    ''' </summary>
    Private Const Invoice As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" &
        "<p:FatturaElettronica xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"">" &
        "<FatturaElettronicaHeader><DatiTrasmissione/></FatturaElettronicaHeader>" &
        "<FatturaElettronicaBody><DatiGenerali/></FatturaElettronicaBody></p:FatturaElettronica>"

    Private Function NewRun() As ProgramRun
        Dim run As New ProgramRun(ProgramRun.BuiltFolder("002_AllegaPdfFatturaElettronica"), "AllegaPdfFatturaElettronica.exe")
        ' Arguments are passed as bare names, so they resolve against the working folder where the
        ' invoice is written.
        File.WriteAllText(Path.Combine(run.WorkDir, "fattura.xml"), Invoice)
        Return run
    End Function

    <Fact>
    Public Sub AttachesThePdfUnderTheBodyAndKeepsABackup()
        Using run = NewRun()
            ' The bytes include a zero and a 255, so the base64 round trip shows the attachment
            ' was kept as binary.
            Dim pdf = New Byte() {&H25, &H50, &H44, &H46, &H2D, &H31, &H2E, &H34, 0, 255}
            File.WriteAllBytes(Path.Combine(run.WorkDir, "allegato.pdf"), pdf)
            ' The XML file comes first and the PDF second, separated by a space.
            run.Start("fattura.xml allegato.pdf")
            Assert.Contains("PDF allegato correttamente", run.Answer("^AllegaPdf"))
            Assert.True(run.WaitExit())

            Dim doc = XDocument.Load(Path.Combine(run.WorkDir, "fattura.xml"))
            Dim allegati = doc.Root.Element("FatturaElettronicaBody").Element("Allegati")
            Assert.Equal("allegato.pdf", allegati.Element("NomeAttachment").Value)
            Assert.Equal("pdf", allegati.Element("FormatoAttachment").Value)
            ' Attachment holds the PDF as base64, so decoding it must give back exactly the bytes
            ' written above.
            Assert.Equal(pdf, Convert.FromBase64String(allegati.Element("Attachment").Value))
            ' Allegati must appear only under the body; finding one under the header would fail
            ' the test.
            Assert.Null(doc.Root.Element("FatturaElettronicaHeader").Element("Allegati"))
            ' The backup sits beside the invoice with the suffix _backup and holds its text from
            ' before the attachment was added.
            Assert.Equal(Invoice, File.ReadAllText(Path.Combine(run.WorkDir, "fattura.xml_backup")))
        End Using
    End Sub

    <Fact>
    Public Sub WrongArgumentsShowUsageAndChangeNothing()
        Using run = NewRun()
            ' A single argument gets the usage message.
            run.Start("fattura.xml")
            Assert.Contains("Inserire un file (.xml) e il file PDF", run.Answer("^AllegaPdf"))
            Assert.True(run.WaitExit())
            Assert.Equal(Invoice, File.ReadAllText(Path.Combine(run.WorkDir, "fattura.xml")))
            ' No backup means the program stopped before writing anything.
            Assert.False(File.Exists(Path.Combine(run.WorkDir, "fattura.xml_backup")))
        End Using
    End Sub

    <Fact>
    Public Sub MissingPdfLeavesTheInvoiceAsItWas()
        Using run = NewRun()
            ' The PDF named here is never created.
            run.Start("fattura.xml manca.pdf")
            Assert.Contains("File input XML inesistente o file PDF inesistente", run.Answer("^AllegaPdf"))
            Assert.True(run.WaitExit())
            Assert.Equal(Invoice, File.ReadAllText(Path.Combine(run.WorkDir, "fattura.xml")))
            Assert.False(File.Exists(Path.Combine(run.WorkDir, "fattura.xml_backup")))
        End Using
    End Sub
End Class
