/*
 * Wraps a SolutionDOC_Hub web-service client for electronic invoicing, and every call
 * authenticates with the customer code and password held by the instance. The constructor sets the
 * hub URL and stops the process unless the hub answers "0". From there the class can check the
 * customer, upload a file in adaptively sized chunks, send an invoice, or read an invoice outcome.
 * Send and outcome calls finish by running a caller-supplied OleDb SQL template, after putting the
 * returned SDI id or message type in place of '#'.
 */
using TelreTo.com.welretec.hubfe;
using System;
using System.Text;
using System.IO;


namespace InviaFatturaTest
{
    class UniTestDev
    {
        
        readonly string codiceCliente;
        /// <summary>
        /// Holds the password as raw bytes; every hub call sends these same bytes.
        /// </summary>
        readonly Byte[] password;
        /// <summary>
        /// The one client shared by all methods, so its Url set in the constructor applies to every
        /// later call.
        /// </summary>
        SolutionDOC_Hub hub;
        readonly string urlHub;
        /// <summary>
        /// Path of the text file that gets the hub's reply when a contact or customer check fails.
        /// </summary>
        readonly string errortxt;

        #region Constructor
        /// <summary>
        /// Any reply other than "0" from ContattoHub writes the reply to errortxt, shows it, and
        /// ends the process with exit code 1. In that case the constructor never returns to the
        /// caller.
        /// </summary>
        public UniTestDev(string codcli, string pass, string url,string errortxt)
        {

            this.errortxt = errortxt;
            codiceCliente = codcli;
            // Encoding.Default uses the system's default code page on .NET Framework, so non-ASCII
            // characters in the password depend on the machine.
            password = Encoding.Default.GetBytes(pass);

            hub = new SolutionDOC_Hub();
            hub.Url = url;
            string risposta = hub.ContattoHub();
            if (risposta != "0")
            {
                File.WriteAllText(errortxt, risposta);
                System.Windows.Forms.MessageBox.Show(risposta);
                Environment.Exit(1);
            }
        }

        #endregion

        #region Fattura PA

        
        /// <summary>
        /// Checks the customer first, with the same exit-on-failure handling as the constructor,
        /// and only then asks the hub for the zip file name.
        /// </summary>
        internal string GetNomeFileZipFatturaPA()
        {
            try
            {
                string risposta = hub.CheckClienteFatturaPA(codiceCliente, password);
                if (risposta != "0")
                {
                    File.WriteAllText(errortxt, risposta);
                    System.Windows.Forms.MessageBox.Show(risposta);
                    Environment.Exit(1);
                }

                // Reached only when CheckClienteFatturaPA returned "0".
                return hub.GetNomeFileZipFatturaPA(codiceCliente, password);
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {

            }
        }

        /// <summary>
        /// Streams the file to the hub one chunk at a time, each sent with its byte offset. Chunk
        /// size starts at 16384 and is recomputed from measured throughput.
        /// </summary>
        internal void UploadFileFatturaPA(string path)
        {
            try
            {

                if (!File.Exists(path))
                {
                    throw new Exception(string.Format("Impossibile trovare il file [{0}]", path));
                }

                // deadletter counts failures over the whole upload, not per chunk. Failures 1 to
                // 50 are retried, and the 51st throws.
                const int retryAttempts = 50;
                int deadletter = 0;

                // Every 15 successful chunks the timer restarts, and the chunk after it sets the
                // new size.
                const int recalcAfterChunks = 15;
                long bytesMoved = 0;
                int totalChunks = 0;

                DateTime startTimeChunk = DateTime.Now;

                int chunkSize = 16384;
                long contentLength = new FileInfo(path).Length;
                byte[] chunk = new byte[chunkSize];



                using (FileStream ufs = new FileStream(path, FileMode.Open, FileAccess.Read))
                {

                    ufs.Position = bytesMoved;

                    int bytesRead;

                    do
                    {

                        bytesRead = ufs.Read(chunk, 0, chunkSize);
                        // A short read, normally the file's tail, shrinks the buffer to exactly
                        // bytesRead so that no stale bytes are uploaded.
                        if (bytesRead != chunk.Length)
                        {
                            chunkSize = bytesRead;
                            byte[] temp = new byte[bytesRead];
                            System.Array.Copy(chunk, temp, bytesRead);
                            chunk = temp;
                        }
                        // An empty read means end of file and ends the loop before any empty chunk
                        // is sent.
                        if (chunk.Length == 0)
                        {
                            break;
                        }

                        try
                        {
                            // bytesMoved is the offset of this chunk in the file, and it advances
                            // only after a successful send.
                            string retVal = hub.UploadFileFatturaPA(codiceCliente, password, Path.GetFileName(path), chunk, bytesMoved);
                            // A reply beginning with "error", in any letter case, is turned into
                            // an exception so that it takes the retry path below.
                            if (retVal.ToLower().StartsWith("error", StringComparison.Ordinal))
                            {
                                throw new Exception(retVal);
                            }

                            // totalChunks counts only successes. At 0, 15, 30 and so on the timer
                            // starts; at 1, 16, 31 and so on the elapsed time since then sets a
                            // new chunkSize and a new buffer for the next read.
                            int chunkSizeCheck = (totalChunks % recalcAfterChunks);
                            if (chunkSizeCheck == 0)
                                startTimeChunk = DateTime.Now;
                            else if (chunkSizeCheck == 1)
                            {
                                chunkSize = CalcAndGetChunkSize(chunkSize, startTimeChunk);
                                chunk = new byte[chunkSize];
                            }
                            bytesMoved += bytesRead;
                        }
                        catch (Exception ex)
                        {
                            // Rewinds the stream over the failed chunk so that the next pass
                            // rereads the same bytes. continue goes to the while test, which holds
                            // because bytesRead is above 0.
                            ufs.Position = ufs.Position - bytesRead;
                            if (deadletter++ < retryAttempts)
                            {
                                continue;
                            }
                            else
                            {
                                ufs.Close();
                                throw new Exception(string.Format("Error occurred during upload, too many retries. \n{0}", ex.ToString()));
                            }

                        }
                        totalChunks++;
                    } while (bytesRead > 0);

                }

            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {

            }
        }


        /// <summary>
        /// Estimates throughput as chunkSize bytes over the time since startTime, and aims for
        /// about 800 ms of transfer, clamped to the range 4096 to 30240 bytes.
        /// </summary>
        private int CalcAndGetChunkSize(int chunkSize, DateTime startTime)
        {

            try
            {
                long threshold;

                try
                {
                    // The upper bound on the chunk size.
                    threshold = 30240;
                }
                catch (Exception exParse)
                {
                    threshold = 4 * 1024L;
                    throw exParse;
                }

                double milliseconds = DateTime.Now.Subtract(startTime).TotalMilliseconds;
                // If no time has passed, the division gives positive infinity, which is then
                // clamped to the threshold.
                double byteRate = chunkSize / milliseconds; // bytes / millisecond
                double chunkBase = byteRate * 800;


                // For example, 16384 bytes in 200 ms gives 81.92 bytes per ms and 65536 as the
                // base, clamped to 30240. 16384 bytes in 4000 ms gives 3276.8, raised to 4096.
                chunkSize = (int)Math.Min(threshold, Math.Max(4 * 1024D, chunkBase));

                return chunkSize;
            }
            catch (Exception e)
            {
                throw e;
            }

        }


        /// <summary>
        /// Fetches the outcomes for one SDI id and writes the first outcome's message type into the
        /// database through the SQL template.
        /// </summary>
        internal void GetElectronicInvoice(long idsdi, string connectiondb, string stringasql)
        {
            try
            {
                Auth auth = new Auth { CustomerCode = codiceCliente, Password = password };
                ElectronicInvoiceOutcomeFilter filter = new ElectronicInvoiceOutcomeFilter
                {
                    IdSdi = idsdi,
                    DataFullOutcomes = true
                };
                ElectronicInvoiceOutcomeResponse result = hub.GetElectronicInvoiceOutcomes(auth, filter);
                string estratto = string.Empty;
                if (result.ResultCode == ResultCode.Success)
                {
                    string value = "";
                    try
                    {
                        // Takes only the first outcome. An empty list or a null value throws here
                        // and falls back to "AT".
                        value = result.ElectronicInvoiceOutcomes[0].TipoMessaggio.ToString();
                    }
                    catch
                    {
                        value = "AT";
                    }
                    // Two message types are stored under short codes, and every other type is
                    // stored by its enum name.
                    if (value == "NE_RIFIUTO") value = "NS";
                    if (value == "NE_ACCETTAZIONE") value = "RC";
                    // '#' is filled first and then every '+' becomes a space. For example,
                    // "UPDATE+T+SET+S='#'" with "RC" becomes "UPDATE T SET S='RC'", and no literal
                    // '+' can survive.
                    string stringasqla = stringasql.Replace("#", value);
                    //scambio + in spazio
                    stringasqla = stringasqla.Replace("+", " ");
                    //recupero connection string
                    string connectiondba = connectiondb.Replace("+", " ");
                    //inserimento estrattoconto in database query						 
                    try
                    {
                        using (System.Data.OleDb.OleDbConnection c = new System.Data.OleDb.OleDbConnection(connectiondba))
                        {
                            System.Data.OleDb.OleDbCommand cm = new System.Data.OleDb.OleDbCommand(stringasqla, c);
                            c.Open();
                            cm.ExecuteNonQuery();
                            c.Close();
                        }
                    }
                    catch
                    {
                        // Shows the final query and connection string, then rethrows, so a
                        // database failure reaches the caller.
                        System.Windows.Forms.MessageBox.Show("Errore stringa Database: query=" + stringasqla + "--- conn=" + connectiondba);
                        throw;
                    }
                }
                else
                {
                    // A non-success result code becomes an exception carrying the hub's message.
                    throw new Exception(string.Join(", ", new string[] { result.ResultMessage }));
                }
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
            }

        }
        /// <summary>
        /// Sends a stored file for signing and delivery, then records the returned SDI id, or -1 on
        /// failure, through the SQL template.
        /// </summary>
        internal void SendElectronicInvoice(string nomeFile, string connectiondb, string stringasql, string email)
        {
            try
            {
                Auth auth = new Auth { CustomerCode = codiceCliente, Password = password };

                SendInvoice sendInvoice = new SendInvoice
                {
                    Filename = nomeFile,
                    ToSign = true,
                    paramInfo =
                    new Info
                    {
                        IdUser = "123",
                        FiscalCode = "RSSMRA80A01G224W",
                        Application = "CLIENT TEST v1.0.0"
                    }
                };
                // The exact string "no" turns off e-mail notification, and any other value is used
                // as the one recipient address.
                if (email != "no")
                {
                    sendInvoice.paramEmail = new SendEmail
                    {
                        Send = true,
                            Address = new[] {email}//recupero indirizzo email mandare comunicazioni esiti fattura elettroica
                    };
                }

                    SendInvoiceResponse result = hub.SendElectronicInvoice(auth, sendInvoice);
                    string estratto = string.Empty;
                    if (result.ResultCode == ResultCode.Success)
                    {

                        //creo la stringa sql
                        //recupero stringa sql
                        string stringasqlsend = stringasql.Replace("+", " ");
                        // sostituzione idsdi     
                        string strsenda = string.Format("IdSdi[{0}]", result.IdSdi);
                        // Removing the wrapper leaves just the text form of result.IdSdi for the
                        // '#' placeholder.
                        strsenda = strsenda.Replace("IdSdi[", "");
                        strsenda = strsenda.Replace("]", "");
                        stringasqlsend = stringasqlsend.Replace("#", strsenda);
                        //recupero connection string
                        string connectiondbsend = connectiondb.Replace("+", " ");
                        //inserimento estrattoconto in database query						 
                        try
                        {
                            using (System.Data.OleDb.OleDbConnection c = new System.Data.OleDb.OleDbConnection(connectiondbsend))
                            {
                                System.Data.OleDb.OleDbCommand cm = new System.Data.OleDb.OleDbCommand(stringasqlsend, c);
                                c.Open();
                                cm.ExecuteNonQuery();
                                c.Close();
                            }
                        }
                        catch
                        {
                            System.Windows.Forms.MessageBox.Show("Errore stringa Database: query=" + stringasqlsend + "--- conn=" + connectiondbsend);
                            throw;
                        }

                        estratto = string.Format("IdSdi[{0}] Data[{1}]", result.IdSdi, result.DateSdi);
                        System.Windows.Forms.MessageBox.Show("INVIATA --- " + estratto);
                        // An e-mail delivery error is only reported. The invoice counts as sent.
                        if (result.StatusEmail == StatusEmail.Error)
                        {
                            System.Windows.Forms.MessageBox.Show("STATUS EMAIL ERROR");
                        }
                    }
                    else
                    {
                        //creo la stringa sql
                        //recupero stringa sql
                        string stringasqlsend = stringasql.Replace("+", " ");
                        // sostituzione idsdi     
                        stringasqlsend = stringasqlsend.Replace("#", "-1");
                        //recupero connection string
                        string connectiondbsend = connectiondb.Replace("+", " ");
                        //inserimento estrattoconto in database query						 
                        try
                        {
                            // On a hub failure the row is still written, with -1 as the SDI id.
                            using (System.Data.OleDb.OleDbConnection c = new System.Data.OleDb.OleDbConnection(connectiondbsend))
                            {
                                System.Data.OleDb.OleDbCommand cm = new System.Data.OleDb.OleDbCommand(stringasqlsend, c);
                                c.Open();
                                cm.ExecuteNonQuery();
                                c.Close();
                            }
                        }
                        catch
                        {
                            // Unlike the success path, a database error here is only shown and not
                            // rethrown, so the exception that follows is always the hub's message.
                            System.Windows.Forms.MessageBox.Show("Errore stringa Database: query=" + stringasqlsend + "--- conn=" + connectiondbsend);
                        }
                        throw new Exception(string.Join(", ", result.ResultMessage));
                    }
                }

            catch (Exception e)
            {
                // Every failure in this method, database errors from the success path included,
                // shows this notice before it is rethrown.
                System.Windows.Forms.MessageBox.Show("Errore invio");
                throw e;
            }
            finally
            {
            }
           
            
        }
        #endregion

     }
    
 }
