Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' Each test runs MAGA_EXPORT with the FTP settings pointing at a local server serving a fresh
''' folder, then judges the run by the files that arrive there.
''' </summary>
Public Class MagaExportTests
    ' MAGA_EXPORT, answered Yes: both files, each closed by its [FINE!] line, reach the FTP server.
    <Fact>
    Public Sub YesWritesBothFilesAndUploadsThem()
        Using ftp As New FtpFolder(), run = Started(ftp, "
INSERT INTO Articoli (CodArt, DesArt, CodEan, UnMis) VALUES ('A1','Vite','8001','PZ'), ('A2','Bullone','8002','PZ');
INSERT INTO ArtForn (CodArtF, [Codice Forn], [Codice per fornitore]) VALUES ('A1','02010007','F-A1'), ('A2','02010007','F-A2');")
            ' Return presses the default button of the confirmation, which is Yes.
            run.Answer("^Confermi\?$", "Return")
            run.WaitWindow("^FrmMaga_Export$")
            Dim articoli = File.ReadAllLines(Path.Combine(ftp.Folder, "articoli.csv"))
            Assert.StartsWith("A1|Vite|8001|PZ|", articoli(0))
            ' Row 0 is A1, row 1 is A2, and row 2 is the closing marker carrying the count 2.
            Assert.StartsWith("[FINE!]|2|", articoli(2))
            ' Each barcode line reads article code, supplier code, supplier account, and ends with
            ' '|'.
            Assert.Equal({"A1|F-A1|02010007|", "A2|F-A2|02010007|"}, File.ReadAllLines(Path.Combine(ftp.Folder, "barcodes.csv")).Take(2))
            Assert.StartsWith("[FINE!]|2|", File.ReadAllLines(Path.Combine(ftp.Folder, "barcodes.csv"))(2))
        End Using
    End Sub

    ' With no articles the export counts none and nothing is uploaded.
    <Fact>
    Public Sub NoArticlesUploadsNothing()
        ' An empty data string leaves only the empty tables from dream.sql.
        Using ftp As New FtpFolder(), run = Started(ftp, "")
            run.Answer("^Confermi\?$", "Return")
            ' The expected text has two spaces, matched exactly as the program writes it.
            Assert.Contains("Valore non  valido di record esportati", run.Answer("^DNConnector$"))
            Assert.Empty(Directory.GetFiles(ftp.Folder))
        End Using
    End Sub

    Private Function Started(ftp As FtpFolder, data As String) As ProgramRun
        Dim run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
        AccessFile.Create(run, "azienda.az", data)
        run.SetSetting("FtpServer", "127.0.0.1:" & ftp.Port)
        run.SetSetting("FtpUser", "maga")
        run.SetSetting("FtpPassword", "segreta")
        run.Start("MAGA_EXPORT")
        Return run
    End Function

    ' Debian's pyftpdlib serving a fresh folder on a free port, user maga, password segreta.
    Private Class FtpFolder
        Implements IDisposable

        ''' <summary>
        ''' Ten hex characters of a new GUID give each server a folder of its own under the temp
        ''' path.
        ''' </summary>
        Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ftp-" & Guid.NewGuid().ToString("N").Substring(0, 10))
        Public ReadOnly Port As Integer
        Private ReadOnly server As Process

        Public Sub New()
            Directory.CreateDirectory(Folder)
            ' Binding to port 0 lets the system pick a free port. The probe is stopped right away
            ' so the FTP server can bind to that port.
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            ' -w allows uploads, -d names the served folder, and -u/-P set the user and password
            ' that Started writes into the program's settings.
            Dim psi As New ProcessStartInfo("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & Port & " -w -d """ & Folder & """ -u maga -P segreta")
            psi.UseShellExecute = False
            psi.RedirectStandardError = True
            server = Process.Start(psi)
            ' Reading stderr asynchronously keeps draining the pipe, so the server cannot stall
            ' once the pipe buffer fills.
            server.BeginErrorReadLine()
            ' Up to 50 tries 200 ms apart, about 10 seconds, wait for the port to accept a
            ' connection. If it never does, the constructor still returns and the upload fails
            ' later.
            For i = 1 To 50
                Try
                    Using c As New TcpClient("127.0.0.1", Port)
                        Exit For
                    End Using
                Catch ex As SocketException
                    Thread.Sleep(200)
                End Try
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Kill is skipped when the server has already exited.
            If Not server.HasExited Then server.Kill()
        End Sub
    End Class
End Class
