using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.DB;
using Sybase.PowerBuilder.Web;
using Step = System.Action<Sybase.PowerBuilder.Web.PBSession, Sybase.PowerBuilder.Web.PBWindow>;

// Shared fixture: the program as the host starts it (IClassFixture<PBProgram>). It brings up the SQL Server
// stand-in, creates fresh databases pbtest<process id>_<server> from 001_computer/src/db/*.sql (stubs/pbhost/db.sh;
// dropped again by Dispose), adds the users of User/OtherDept, and Run(steps) runs the page PBWebApp._Default as
// the web runtime does, with a ScriptedHost that plays the steps in RunModal.
public sealed class PBProgram : IDisposable
{
    public const string User = "1001", OtherDept = "1002", Password = "pw168", UserName = "张三";
    public static readonly string Prefix = $"pbtest{Process.GetCurrentProcess().Id}_";
    public static readonly string Root = FindRoot();
    public static readonly string[] Servers = { "gyfront", "gyback", "lgfront", "lgback" };

    public PBProgram()
    {
        Bash("stubs/sqlserver/start.sh");
        Bash("stubs/pbhost/db.sh", "--fresh", Prefix);
        SqlConnection.ClearAllPools();   // connections to the databases of an earlier fixture are gone
        string key = (string)Sql("gyfront", "EXEC ENCR_PASSWD @psw = @p0, @encrpsw = null output", Password);
        Sql("gyfront", "INSERT INTO EMP (EMPNO, PSWKEY, EMPNAME, DEPNO) VALUES (@p0, @p1, @p2, @p3)", User, key, UserName, "168");
        Sql("gyfront", "INSERT INTO EMP (EMPNO, PSWKEY, EMPNAME, DEPNO) VALUES (@p0, @p1, @p2, @p3)", OtherDept, key, "李四", "100");
    }

    public void Dispose()
    {
        SqlConnection.ClearAllPools();
        Bash("stubs/pbhost/db.sh", "--drop", Prefix);
    }

    /// <summary>The connection string of a server's test database (what the host's .config maps it to).</summary>
    public static string ConnectionString(string db) => $"Data Source=127.0.0.1,1433;Initial Catalog={Prefix}{db};User ID={{LogID}};Password={{LogPass}}";

    /// <summary>Starts the program with the steps (and the servers' connection strings changed by mend), returns the host when it has ended.</summary>
    public ScriptedHost Run(IEnumerable<Step> steps, Action<IDictionary<string, string>> mend = null)
    {
        PBSQL.ConnectionStrings.Clear();
        foreach (var s in Servers) PBSQL.ConnectionStrings[s] = ConnectionString(s);
        PBSQL.ConnectionStrings["Powersoft Demo DB V6"] = $"Data Source=127.0.0.1,1433;Initial Catalog={Prefix}demo;User ID=dba";
        mend?.Invoke(PBSQL.ConnectionStrings);
        var host = new ScriptedHost(steps);
        PBSessionBase.Host = host;
        string folder = Environment.CurrentDirectory;   // a file dialog makes the chosen file's folder current
        try { new PBWebApp._Default().Run(); }
        finally { Environment.CurrentDirectory = folder; }
        return host;
    }

    /// <summary>Runs SQL on a server's test database through the stand-in, as login shop; values are @p0, @p1 ...</summary>
    public static object Sql(string server, string sql, params object[] args)
    {
        using (var c = new SqlConnection(ConnectionString(server).Replace("{LogID}", "shop").Replace("{LogPass}", "")))
        using (var cmd = new SqlCommand(sql, c))
        {
            for (int i = 0; i < args.Length; i++) cmd.Parameters.AddWithValue("@p" + i, args[i]);
            c.Open();
            return cmd.ExecuteScalar();
        }
    }

    // ---- steps (the user's actions, on the active window or the one being played) ----
    public static PBGraphicObject Find(PBSession s, PBWindow w, string name) =>
        PBSession.Find(s.ActiveWindow, name) ?? PBSession.Find(w, name) ?? throw new ArgumentException("no control " + name);
    public static Step Type(string name, string text) => (s, w) => s.SetText(Find(s, w, name), text);
    public static Step Click(string name) => (s, w) => s.Click(Find(s, w, name));
    public static Step Key(string name, PBKeyCode key) => (s, w) => s.Key(Find(s, w, name), key);
    public static Step Menu(string item) => (s, w) => Xunit.Assert.True(s.PickMenu(s.ActiveWindow.MenuID != null ? s.ActiveWindow : s.ActiveWindow.Frame, item), item);
    /// <summary>Logs in on w_logo1 as the user of department 168.</summary>
    public static Step[] LogIn(string user = User, string password = Password) => new[] { Type("sle_1", user), Type("sle_2", password), Click("cb_1") };

    static string FindRoot()
    {
        var dir = Path.GetDirectoryName(new Uri(typeof(PBProgram).Assembly.CodeBase).LocalPath);
        while (!File.Exists(Path.Combine(dir, "stubs/pbhost/db.sh"))) dir = Path.GetDirectoryName(dir);
        return dir;
    }
    static void Bash(params string[] args)
    {
        var p = Process.Start(new ProcessStartInfo("bash", string.Join(" ", args)) { WorkingDirectory = Root, UseShellExecute = false, RedirectStandardError = true });
        string err = p.StandardError.ReadToEnd();
        p.WaitForExit();
        if (p.ExitCode != 0) throw new InvalidOperationException(string.Join(" ", args) + ": " + err);
    }
}

/// <summary>The user of a test: RunModal plays the steps, one at a time, while the window is open; when none is left
/// it gives up (the run ends). Message boxes get the Answers (else their default), file dialogs the Files (null:
/// cancel), the Retrieve prompt the Arguments (by "name type"; else none); what was shown, printed and mailed is written down.</summary>
public sealed class ScriptedHost : IPBHost
{
    public readonly Queue<Step> Steps;
    public readonly Queue<int> Answers = new Queue<int>();
    public readonly Queue<string> Files = new Queue<string>();
    public readonly Dictionary<string, string> Arguments = new Dictionary<string, string>();
    public readonly List<string> Shown = new List<string>(), Printed = new List<string>(), Mailed = new List<string>();
    /// <summary>The classes of the open windows (c__ left off) when the steps ran out; null if they never did.</summary>
    public List<string> OpenAtEnd;
    public ScriptedHost(IEnumerable<Step> steps) { Steps = new Queue<Step>(steps); }

    public void RunModal(PBWindow w)
    {
        var s = PBSession.CurrentSession;
        while (!w.IsDestroyed && s.Windows.Contains(w))
        {
            if (Steps.Count == 0) { OpenAtEnd = OpenAtEnd ?? s.Windows.Select(x => x.ClassName().Value).ToList(); return; }
            Steps.Dequeue()(s, w);
        }
    }
    public int MessageBox(string title, string text, PBIcon icon, PBButton buttons, int defaultButton)
    {
        Shown.Add(title + ": " + text);
        return Answers.Count > 0 ? Answers.Dequeue() : defaultButton;
    }
    public int GetFileName(bool save, string title, ref string path, ref string file, string ext, string filter, string dir)
    {
        string f = Files.Count > 0 ? Files.Dequeue() : null;
        if (f == null) return 0;
        path = f; file = Path.GetFileName(f);
        return 1;
    }
    public string RetrieveArgument(string name, string type) => Arguments.TryGetValue(name + " " + type, out var v) ? v : null;
    public void Print(string document, string text) => Printed.Add(document + "\n" + text);
    public bool PrintSetup() => true;
    public PBMailReturnCode Mail(string action, PBMailMessage message)
    {
        if (action == "address") message.Recipients.Add("it@example.com");
        if (action == "send") Mailed.Add(message.Subject.Value + "\n" + message.NoteText.Value);
        return PBMailReturnCode.Success;
    }
}
