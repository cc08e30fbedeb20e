Imports System.Diagnostics
Imports System.IO
Imports System.Threading

' Runs a built program under Mono in a working folder of its own, the way a user starts it, and
' answers its windows as a user would (xdotool under the test's Xvfb display; the text of a
' message box is read with Ctrl+C, which copies it to the clipboard, and xclip).
Public Class ProgramRun
    Implements IDisposable

    Public ReadOnly WorkDir As String
    Public Proc As Process
    Private ReadOnly exePath As String

    ' Copies the folder of the built program (exe, config, dlls) into a fresh working folder.
    Public Sub New(programFolder As String, exeName As String)
        WorkDir = Path.Combine(Path.GetTempPath(), "run-" & Guid.NewGuid().ToString("N").Substring(0, 10))
        Directory.CreateDirectory(WorkDir)
        For Each f In Directory.GetFiles(programFolder)
            File.Copy(f, Path.Combine(WorkDir, Path.GetFileName(f)))
        Next
        exePath = Path.Combine(WorkDir, exeName)
    End Sub

    ' The folder of a program built beside the tests: <repo>/<part>/src/bin/<cfg>/net48.
    Public Shared Function BuiltFolder(part As String) As String
        Dim here = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim cfg = here.Parent.Name
        Dim root = here
        Do Until Directory.Exists(Path.Combine(root.FullName, part))
            root = root.Parent
        Loop
        Return Path.Combine(root.FullName, part, "src", "bin", cfg, "net48")
    End Function

    Public Sub SetSetting(key As String, value As String)
        Dim cfg = exePath & ".config"
        Dim doc = XDocument.Load(cfg)
        Dim node = doc.Descendants("add").FirstOrDefault(Function(x) CStr(x.Attribute("key")) = key)
        If node Is Nothing Then
            Dim appSettings = doc.Root.Element("appSettings")
            If appSettings Is Nothing Then appSettings = New XElement("appSettings") : doc.Root.Add(appSettings)
            appSettings.Add(New XElement("add", New XAttribute("key", key), New XAttribute("value", value)))
        Else
            node.SetAttributeValue("value", value)
        End If
        doc.Save(cfg)
    End Sub

    Public Sub Start(Optional args As String = "")
        Dim psi As New ProcessStartInfo("mono", """" & exePath & """ " & args)
        psi.WorkingDirectory = WorkDir
        ' The programs were written for an Italian system: dates day first.
        psi.EnvironmentVariables("LANG") = "it_IT.UTF-8"
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Proc = Process.Start(psi)
        Proc.BeginOutputReadLine()
        Proc.BeginErrorReadLine()
    End Sub

    Public Shared Function Xdo(args As String) As String
        Return Tool("xdotool", args)
    End Function

    Public Shared Function Tool(name As String, args As String) As String
        Dim psi As New ProcessStartInfo(name, args)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Using p = Process.Start(psi)
            Dim output = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ' Waits for a visible window whose title matches the regular expression; returns its id.
    Public Function WaitWindow(titleRegex As String, Optional seconds As Integer = 60) As String
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < deadline
            Dim ids = Xdo("search --onlyvisible --name """ & titleRegex & """")
            If ids.Length > 0 Then Thread.Sleep(700) : Return ids.Split(ControlChars.Lf).Last()
            If Proc IsNot Nothing AndAlso Proc.HasExited Then Exit Do
            Thread.Sleep(300)
        Loop
        Throw New TimeoutException("no window " & titleRegex)
    End Function

    ' The text of a message box (Mono copies caption, text and buttons with Ctrl+C).
    Public Function MessageText(window As String) As String
        Xdo("key --window " & window & " ctrl+c")
        Thread.Sleep(500)
        Return Tool("xclip", "-o -selection clipboard")
    End Function

    ' Waits for a message box of the program, reads it and answers it with a key (Return = default button).
    Public Function Answer(titleRegex As String, Optional key As String = "Return") As String
        Dim w = WaitWindow(titleRegex)
        Dim text = MessageText(w)
        Xdo("key --window " & w & " " & key)
        Return text
    End Function

    Public Sub Click(window As String, x As Integer, y As Integer)
        Xdo("mousemove --window " & window & " " & x & " " & y)
        Thread.Sleep(200)
        Xdo("click 1")
        Thread.Sleep(500)
    End Sub

    ' Types text into the control that has the keyboard focus.
    Public Sub TypeText(text As String)
        Xdo("type --delay 50 """ & text & """")
        Thread.Sleep(300)
    End Sub

    ' A file of the repository, from its path there (stubs/OleDb/dream.sql).
    Public Shared Function RepoFile(relativePath As String) As String
        Dim root = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(root.FullName, relativePath))
            root = root.Parent
        Loop
        Return Path.Combine(root.FullName, relativePath)
    End Function

    Public Function WaitExit(Optional seconds As Integer = 60) As Boolean
        Return Proc.WaitForExit(seconds * 1000)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Proc IsNot Nothing AndAlso Not Proc.HasExited Then Proc.Kill()
    End Sub
End Class
