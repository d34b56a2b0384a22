// Stands in for SQLEXPR32_JPN.EXE, the SQL Server Express (Japanese) installer that the setup's
// SQLServerインストール button starts: it brings up the SQL Server stand-in's instance SQLEXPRESS, and nothing
// more, by running stubs/sqlserver/start.sh (which does nothing if it already runs). The script is
// $SQLSERVER_STUB_START if set, else stubs/sqlserver/start.sh in this program's folder or a folder above it,
// else the same above the working folder.
using System;
using System.Diagnostics;
using System.IO;

static class Program
{
    static int Main()
    {
        string script = Environment.GetEnvironmentVariable("SQLSERVER_STUB_START");
        if (string.IsNullOrEmpty(script)) script = Find(AppDomain.CurrentDomain.BaseDirectory) ?? Find(Environment.CurrentDirectory);
        if (script == null || !File.Exists(script))
        {
            Console.Error.WriteLine("SQLEXPR32_JPN: stubs/sqlserver/start.sh not found; set SQLSERVER_STUB_START to its path.");
            return 1;
        }
        using (var p = Process.Start(new ProcessStartInfo("/bin/bash", "\"" + script + "\"") { UseShellExecute = false }))
        {
            p.WaitForExit();
            return p.ExitCode;
        }
    }

    static string Find(string dir)
    {
        for (var d = new DirectoryInfo(dir); d != null; d = d.Parent)
        {
            string f = Path.Combine(d.FullName, "stubs", "sqlserver", "start.sh");
            if (File.Exists(f)) return f;
        }
        return null;
    }
}
