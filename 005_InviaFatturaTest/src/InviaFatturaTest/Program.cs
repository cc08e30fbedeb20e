using System;

namespace InviaFatturaTest
{
    static class Program
    {
        // InviaFatturaTest.exe cliente password urlhub fileerrori invia nomefile connessione sql email|no
        //                                                          esito idsdi connessione sql
        //                                                          upload percorsofile
        //                                                          nomezip
        [STAThread]
        static void Main(string[] args)
        {
            UniTestDev hub = new UniTestDev(args[0], args[1], args[2], args[3]);
            switch (args[4])
            {
                case "invia": hub.SendElectronicInvoice(args[5], args[6], args[7], args[8]); break;
                case "esito": hub.GetElectronicInvoice(long.Parse(args[5]), args[6], args[7]); break;
                case "upload": hub.UploadFileFatturaPA(args[5]); break;
                case "nomezip": Console.WriteLine(hub.GetNomeFileZipFatturaPA()); break;
            }
        }
    }
}
