Imports System.Configuration

''' <summary>
''' The program's shared values. The addresses and connection strings come from the settings in
''' DNConnector.exe.config; the user, deposit and mastro values shared with DreamCoupon are in its
''' module common, linked into this program.
''' </summary>
Module dichiarazioni
    ' Address of the SQL Server that the web connection strings name in Data Source.
    Public SqlServer As String = ConfigurationSettings.AppSettings("SqlServer")
    Public SDoc_Conn As String = ConfigurationSettings.AppSettings("SDoc_Conn")
    Public ZalridexConn As String = ConfigurationSettings.AppSettings("ZalridexConn")
    Public ECstrConn As String = ConfigurationSettings.AppSettings("ECstrConn")
    Public FtpServer As String = ConfigurationSettings.AppSettings("FtpServer")
    Public FtpUser As String = ConfigurationSettings.AppSettings("FtpUser")
    Public FtpPassword As String = ConfigurationSettings.AppSettings("FtpPassword")
    ' Web credentials for a ZenreRel company file, and the password of the Access file, as RICEVI uses them.
    Public ZenreRelUser As String = ConfigurationSettings.AppSettings("ZenreRelUser")
    Public ZenreRelPassword As String = ConfigurationSettings.AppSettings("ZenreRelPassword")
    Public AccessPassword As String = ConfigurationSettings.AppSettings("AccessPassword")

    Public Fwstrconn As String
    Public Nomefilelog As String
    Public Verificatierrori As Boolean
    Public selnoto_paraaz As String = ""
    Public parametro As String
    Public Versione As String = My.Application.Info.Version.ToString
    Public Cybenia_ApplicationID As String = "<CYBENIA_APPLICATION_ID>"
    Public Amaretti_ApplicationID As String = "<AMARETTI_APPLICATION_ID>"

    ' Today, day first as on the Italian system the program was written for, and year first (the
    ' form ConvertidatainformatoUSA gives) for the date filters; the export cut-off is today.
    Public DataSys As String = Format(Now, "dd/MM/yyyy")
    Public DataUs As String = Format(Now, "yyyy/MM/dd")
    Public DataLimite As String = DataSys

    ' Defaults written into a new customer's sales data (AnagrafeVen).
    Public fwvensotto As Integer
    Public fwvencontrop As Integer
    Public FwVenCategoria As Integer
    Public FwVenAgente As Integer
    Public FwListino As Integer

    Public tabStatiOrd(11) As String
    Public tabNazioni(13) As String
End Module
