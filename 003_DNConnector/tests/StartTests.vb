Imports System.IO

Public Class StartTests
    ' The start reads the Access file's path from the first line of c:\dream_loc\user.txt (one
    ' file name in the working folder); without a usable file it says why and ends.
    <Theory>
    <InlineData("", "Il file azienda non è indicato!")>
    <InlineData("manca.az", "Il file manca.az non esiste o non è raggiungibile!")>
    Public Sub WithoutTheAccessFileTheStartSaysWhyAndEnds(userTxt As String, message As String)
        Using run As New ProgramRun(ProgramRun.BuiltFolder("003_DNConnector"), "DNConnector.exe")
            File.WriteAllText(Path.Combine(run.WorkDir, "c:\dream_loc\user.txt"), userTxt)
            run.Start()
            Assert.Contains(message, run.Answer("^Attenzione!$"))
            Assert.True(run.WaitExit())
        End Using
    End Sub
End Class
