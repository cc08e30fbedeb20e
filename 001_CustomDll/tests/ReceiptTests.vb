Imports System.IO
Imports System.Threading

''' <summary>
''' Each test runs the built CustomDll.exe in a fresh working folder and judges it only by what it
''' leaves on disk and by the message boxes it shows.
''' </summary>
Public Class ReceiptTests
    ' A run whose RecepitPath is a folder of its own, holding the given receipt lines if any.
    Private Function NewRun(ParamArray lines() As String) As ProgramRun
        Dim run As New ProgramRun(ProgramRun.BuiltFolder("001_CustomDll"), "CustomDll.exe")
        Dim folder = Path.Combine(run.WorkDir, "scontrini")
        Directory.CreateDirectory(folder)
        ' With no lines given, no scontrino.txt is written, so the receipt folder is empty: the
        ' no-receipt test depends on this.
        If lines.Length > 0 Then File.WriteAllLines(Path.Combine(folder, "scontrino.txt"), lines)
        run.SetSetting("RecepitPath", folder)
        ' File.Delete does not throw when the journal is absent, so a first run passes here; tests
        ' that assert "no journal" count on this delete.
        File.Delete(Journal(run)) ' left in the build folder by a run of one's own
        Return run
    End Function

    ''' <summary>
    ''' Everything the program prints ends up in this file, one receipt line per line, so the tests
    ''' read it to see what was printed.
    ''' </summary>
    Private Function Journal(run As ProgramRun) As String
        Return Path.Combine(run.WorkDir, "CeFdll_journal.txt")
    End Function

    ' MessageBox.Show(text) gives its box no title: it is the untitled top-level window (after the root).
    Private Function AnswerUntitled(run As ProgramRun) As String
        Dim deadline = DateTime.Now.AddSeconds(60)
        ' Polling ends either at the 60-second deadline or as soon as the program exits, and in
        ' both cases it falls through to the TimeoutException.
        Do While DateTime.Now < deadline AndAlso Not run.Proc.HasExited
            ' Skip(1) drops the first untitled window listed, so while only that one exists w is
            ' Nothing and the loop polls again.
            Dim w = ProgramRun.Xdo("search --onlyvisible --maxdepth 1 --name ""^$""").Split(ControlChars.Lf).Skip(1).LastOrDefault()
            If w IsNot Nothing Then
                Thread.Sleep(700)
                Dim text = run.MessageText(w)
                ' The text is read before Return is sent, because the key closes the box and lets
                ' the program go on.
                ProgramRun.Xdo("key --window " & w & " Return")
                Return text
            End If
            Thread.Sleep(300)
        Loop
        Throw New TimeoutException("no untitled message box")
    End Function

    <Fact>
    Public Sub PrintsEveryLineOfTheReceiptThenDeletesItAndEnds()
        Using run = NewRun("riga uno", "riga due", "riga tre")
            run.Start()
            Assert.True(run.WaitExit())
            ' Comparing the whole array checks both the order and that nothing besides the three
            ' receipt lines was printed.
            Assert.Equal(New String() {"riga uno", "riga due", "riga tre"}, File.ReadAllLines(Journal(run)))
            Assert.False(File.Exists(Path.Combine(run.WorkDir, "scontrini", "scontrino.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub FolderWithoutReceiptSaysSoAndPrintsNothing()
        Using run = NewRun()
            run.Start()
            ' The box must be answered before WaitExit, since the program waits on it and would
            ' not end.
            Assert.Contains("NESSUN FILE NELLA CARTELLA", AnswerUntitled(run))
            Assert.True(run.WaitExit())
            Assert.False(File.Exists(Journal(run)))
        End Using
    End Sub

    <Fact>
    Public Sub PrinterAddressThatIsNotAnAddressSendsNothingAndKeepsTheReceipt()
        Using run = NewRun("riga uno", "riga due")
            run.SetSetting("IpAdress", "stampante")
            run.Start()
            ' This box is titled "Error", so it is answered by title rather than through
            ' AnswerUntitled.
            Assert.Contains("Ip Address format not valid", run.Answer("^Error$"))
            Assert.True(run.WaitExit())
            Assert.False(File.Exists(Journal(run)))
            ' The receipt is kept, while the missing journal shows that nothing reached the
            ' printer.
            Assert.True(File.Exists(Path.Combine(run.WorkDir, "scontrini", "scontrino.txt")))
        End Using
    End Sub
End Class
