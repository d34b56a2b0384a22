// Stands in for SQLEXPR32_JPN.EXE, the SQL Server Express (Japanese) installer that the setup's
// SQLServerインストール button starts: it brings up the SQL Server stand-in's instance SQLEXPRESS, and nothing
// more, by running $SQLSERVER_STUB_START, stubs/sqlserver/start.sh (which does nothing if it already runs).
using System;
using System.Diagnostics;
using System.IO;

static class Program
{
    static int Main()
    {
        string script = Environment.GetEnvironmentVariable("SQLSERVER_STUB_START");
        if (string.IsNullOrEmpty(script) || !File.Exists(script))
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
}
