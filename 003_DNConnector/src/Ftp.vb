Imports System.IO
Imports System.Net

''' <summary>
''' File transfers with the FTP server of the settings FtpServer (host:port), FtpUser and
''' FtpPassword. Each shows its outcome in the label it is given, starting with "OK" on success.
''' </summary>
Module Ftp

    Private Function RichiestaFtp(nomefile As String, metodo As String) As FtpWebRequest
        Dim richiesta As FtpWebRequest = WebRequest.Create("ftp://" & FtpServer & "/" & nomefile)
        richiesta.Method = metodo
        richiesta.Credentials = New NetworkCredential(FtpUser, FtpPassword)
        Return richiesta
    End Function

    ''' <summary>
    ''' Puts the local file on the server under its own name; the bar follows the bytes sent.
    ''' </summary>
    Public Sub UploadFtpFile(percorso As String, lblstato As Label, pbar As ProgressBar)
        Dim nomefile As String = percorso.Split("\"c, "/"c).Last()
        Dim buffer(8191) As Byte
        Dim letti As Integer
        Try
            Dim richiesta = RichiestaFtp(nomefile, WebRequestMethods.Ftp.UploadFile)
            Using sorgente = File.OpenRead(percorso), destinazione = richiesta.GetRequestStream()
                pbar.Minimum = 0
                pbar.Maximum = sorgente.Length
                pbar.Value = 0
                letti = sorgente.Read(buffer, 0, buffer.Length)
                Do While letti > 0
                    destinazione.Write(buffer, 0, letti)
                    pbar.Value += letti
                    letti = sorgente.Read(buffer, 0, buffer.Length)
                Loop
            End Using
            richiesta.GetResponse().Close()
            lblstato.Text = "OK " & nomefile & " inviato"
        Catch ex As Exception
            lblstato.Text = "Errore invio " & nomefile & ": " & ex.Message
        End Try
        lblstato.Refresh()
    End Sub

    ''' <summary>
    ''' Gets the file of that name from the server into c:\dream2000\imports\.
    ''' </summary>
    Public Sub FtpDownload(nomefile As String, lblstato As Label)
        Try
            Dim richiesta = RichiestaFtp(nomefile, WebRequestMethods.Ftp.DownloadFile)
            Using risposta = richiesta.GetResponse(), destinazione = File.Create("c:\dream2000\imports\" & nomefile)
                risposta.GetResponseStream().CopyTo(destinazione)
            End Using
            lblstato.Text = "OK " & nomefile & " ricevuto"
        Catch ex As Exception
            lblstato.Text = "Errore ricezione " & nomefile & ": " & ex.Message
        End Try
        lblstato.Refresh()
    End Sub
End Module
