Imports System.Data
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO

' The servers a DNConnector job talks to, started by the test: the SQL Server stand-in
' (stubs/SqlServer) on a free port of 127.0.0.1 with its databases in a folder of its own, and
' the local Access file (an SQLite file made from stubs/OleDb/dream.sql).
Public Class SqlStandIn
    Implements IDisposable

    Public ReadOnly Folder As String
    Public ReadOnly Port As Integer
    Private ReadOnly server As Process

    Public Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "sql-" & Guid.NewGuid().ToString("N").Substring(0, 10))
        Directory.CreateDirectory(Folder)
        server = Process.Start(Dotnet("0 """ & Folder & """"))
        Dim first = server.StandardOutput.ReadLine()
        Port = CInt(first.Split(":"c)(1).Split(","c)(0))
    End Sub

    Private Shared Function Dotnet(args As String) As ProcessStartInfo
        Dim psi As New ProcessStartInfo("dotnet", """" & ProgramRun.RepoFile("stubs/SqlServer/bin/" & Configuration() & "/net10.0/SqlServer.dll") & """ " & args)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Return psi
    End Function

    Private Shared Function Configuration() As String
        Return New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Parent.Name
    End Function

    ' Creates a database from its schema script, stubs/SqlServer/schema/<script, or catalog>.sql.
    Public Sub CreateDatabase(catalog As String, Optional script As String = Nothing)
        Dim psi = Dotnet("--run " & catalog & " """ & ProgramRun.RepoFile("stubs/SqlServer/schema/" & If(script, catalog) & ".sql") & """ """ & Folder & """")
        Using p = Process.Start(psi)
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("schema " & catalog)
        End Using
    End Sub

    Public Function ConnectionString(catalog As String) As String
        Return "Data Source=127.0.0.1," & Port & "; Initial Catalog=" & catalog & "; User Id=sa; Password=x;"
    End Function

    Public Function Query(catalog As String, sql As String) As DataTable
        Dim table As New DataTable
        Using da As New SqlDataAdapter(sql, ConnectionString(catalog))
            da.Fill(table)
        End Using
        Return table
    End Function

    Public Sub Execute(catalog As String, sql As String)
        Using con As New SqlConnection(ConnectionString(catalog)), cmd As New SqlCommand(sql, con)
            con.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not server.HasExited Then server.Kill()
    End Sub
End Class

Public Module AccessFile
    ' Makes the Access file named in the working folder's c:\dream_loc\user.txt: the tables of
    ' dream.sql, then the given SQL (sqlite3).
    Public Function Create(run As ProgramRun, name As String, Optional data As String = "") As String
        Dim file = Path.Combine(run.WorkDir, name)
        Dim psi As New ProcessStartInfo("sqlite3", """" & file & """")
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        Using p = Process.Start(psi)
            p.StandardInput.WriteLine(IO.File.ReadAllText(ProgramRun.RepoFile("stubs/OleDb/dream.sql")))
            p.StandardInput.WriteLine(data)
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        IO.File.WriteAllText(Path.Combine(run.WorkDir, "c:\dream_loc\user.txt"), file)
        Return file
    End Function

    Public Function Query(file As String, sql As String) As String
        Return ProgramRun.Tool("sqlite3", """" & file & """ """ & sql.Replace("""", "\""") & """")
    End Function
End Module
