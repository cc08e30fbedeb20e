using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Xunit;

// Runs the built program under Mono in a working folder of its own, with the hub stand-in started on a
// free port of 127.0.0.1, and answers its message boxes as a user would (xdotool under the test's Xvfb
// display; a Mono message box copies its text to the clipboard on Ctrl+C, read with xclip).
class ProgramRun : IDisposable
{
    public readonly string WorkDir, HubDir, HubUrl;
    public readonly StringBuilder Output = new StringBuilder();
    public Process Proc;
    string[] before;
    readonly Process hub;
    readonly string root = AppDomain.CurrentDomain.BaseDirectory;

    public ProgramRun()
    {
        while (!Directory.Exists(Path.Combine(root, "stubs"))) root = Path.GetDirectoryName(root.TrimEnd('/'));
        string cfg = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).Parent.Name;
        WorkDir = Path.Combine(Path.GetTempPath(), "run-" + Guid.NewGuid().ToString("N").Substring(0, 10));
        HubDir = Path.Combine(WorkDir, "hub");
        Directory.CreateDirectory(HubDir);
        foreach (string f in Directory.GetFiles(Path.Combine(root, "005_InviaFatturaTest", "src", "bin", cfg, "net48")))
            File.Copy(f, Path.Combine(WorkDir, Path.GetFileName(f)));
        File.WriteAllText(Path.Combine(HubDir, "clienti.txt"), "C001=segreta\n");

        var free = new TcpListener(System.Net.IPAddress.Loopback, 0);
        free.Start();
        int port = ((System.Net.IPEndPoint)free.LocalEndpoint).Port;
        free.Stop();
        HubUrl = "http://127.0.0.1:" + port + "/";
        hub = Process.Start(new ProcessStartInfo("dotnet", "\"" + Path.Combine(root, "stubs", "HubFE", "bin", cfg, "net10.0", "HubFE.dll") + "\" " + port + " \"" + HubDir + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
        for (int i = 0; ; i++)
            try { new TcpClient("127.0.0.1", port).Close(); break; }
            catch (SocketException) { if (i > 100) throw; Thread.Sleep(200); }
    }

    // InviaFatturaTest.exe <cliente> <password> <url hub> errori.txt <job and its arguments>
    public void Start(string args, string password = "segreta")
    {
        var psi = new ProcessStartInfo("mono", "InviaFatturaTest.exe C001 " + password + " " + HubUrl + " errori.txt " + args)
        { WorkingDirectory = WorkDir, UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
        before = Windows();
        Proc = Process.Start(psi);
        Proc.OutputDataReceived += (s, e) => { if (e.Data != null) lock (Output) Output.AppendLine(e.Data); };
        Proc.ErrorDataReceived += (s, e) => { };
        Proc.BeginOutputReadLine();
        Proc.BeginErrorReadLine();
    }

    static string Tool(string name, string args)
    {
        using (var p = Process.Start(new ProcessStartInfo(name, args) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true }))
        {
            string output = p.StandardOutput.ReadToEnd();
            p.WaitForExit();
            return output.Trim();
        }
    }

    static string[] Windows() => Tool("xdotool", "search --onlyvisible --name \"^$\"").Split('\n').Where(w => w != "").ToArray();

    // Waits for the program's message box (it has no caption), reads its text and answers it with Return.
    public string Answer()
    {
        for (DateTime deadline = DateTime.Now.AddSeconds(60); DateTime.Now < deadline && !Proc.HasExited; Thread.Sleep(300))
        {
            string w = Windows().Except(before).LastOrDefault();
            if (w == null) continue;
            Thread.Sleep(700);
            Tool("xdotool", "key --window " + w + " ctrl+c");
            Thread.Sleep(500);
            string text = Tool("xclip", "-o -selection clipboard");
            Tool("xdotool", "key --window " + w + " Return");
            return text;
        }
        throw new TimeoutException("no message box");
    }

    public int ExitCode()
    {
        Assert.True(Proc.WaitForExit(60000));
        return Proc.ExitCode;
    }

    public void Dispose()
    {
        if (Proc != null && !Proc.HasExited) Proc.Kill();
        hub.Kill();
        hub.WaitForExit();
        Directory.Delete(WorkDir, true);
    }
}
