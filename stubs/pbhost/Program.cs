// Host example of the PowerBuilder program 电脑部应用系统 (001_computer/src): stands in for the PowerBuilder
// .NET web runtime's part, loading the page PBWebApp._Default (its CreateSession: c__computer.InitSession,
// PBSession.CreateSession; then the application's create, InitUnInitedVariables and open through
// PBSession.Run), and for the browser, on the console. After each action it prints the open windows (the
// active one with its controls and DataWindow rows); it reads the user's actions from standard input, one a line:
//   type NAME TEXT      text into an edit (then modified)      click NAME   a button, check box, radio button
//   key NAME KEY        a key (Enter, Escape, Tab, F3 ...) on a control, or on "window"
//   focus NAME          menu ITEM (its name m_... or its text)   fire NAME EVENT (any event, e.g. ue_query)
//   row DW N [COL]      click a DataWindow row (dclick: double-click)   edit DW ROW COL TEXT   type into a cell
//   tab NAME N          select a tab page     select NAME N   a drop-down list item
//   activate TITLE      bring a sheet to the front   close   the active window, as its close box
//   show                everything again, all rows and the menus   quit
// NAME is a control's name (sle_1) in the active window, else in the other open windows.
// Dialogs read their answer the same way (quit ends there too): "answer N" (or N; empty = the default) for a message box, "file PATH"
// or "cancel" for a file dialog, "ok" or "cancel" for the printer setup, "to ADDR[,ADDR]" for mail addresses, "arg VALUE"
// (or VALUE; empty = none; a list's values separated by commas) for each retrieval argument that a Retrieve leaves out.
// Printing and sent mail become text files in the folder of the setting "outbox" (pbhost.exe.config).
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

class UserError : Exception { public UserError(string m) : base(m) { } }

class Host : IPBHost
{
    static readonly TextReader In = new StreamReader(Console.OpenStandardInput(), new UTF8Encoding(false));
    static readonly TextWriter Out = new StreamWriter(Console.OpenStandardOutput(), new UTF8Encoding(false)) { AutoFlush = true };
    readonly string outbox = ConfigurationManager.AppSettings["outbox"] ?? "outbox";
    readonly HashSet<string> menusShown = new HashSet<string>();
    bool quit;
    static PBSessionBase S => PBSessionBase.Current;

    static void Main(string[] args)
    {
        Console.SetOut(Out);
        PBSessionBase.Host = new Host();
        new PBWebApp._Default().Run(string.Join(" ", args));
        Out.WriteLine("(the application has ended)");
    }

    // ---- the console ----
    string Ask(string prompt)
    {
        if (quit) return null;
        Out.Write(prompt + "> ");
        string line = In.ReadLine();
        if (line == null) Out.WriteLine();
        else if (Console.IsInputRedirected) Out.WriteLine(line);
        if (line == null || line.Trim() == "quit") { quit = true; return null; }
        return line.Trim();
    }
    static string[] Args(string s, int n) => s.Split(new[] { ' ' }, n, StringSplitOptions.RemoveEmptyEntries).Select(x => x.Trim()).ToArray();
    static string Name(PBGraphicObject c) => (c as PBWindowObject)?.ID ?? c.ClassName().Value;
    static string Title(PBWindow w) => string.IsNullOrEmpty(w.Title.Value) ? w.ClassName().Value : w.Title.Value;

    /// <summary>The open windows: the active one (*) with its controls, a menu when new (all: every window, all rows, the menus).</summary>
    void Show(bool all = false)
    {
        int maxRows = all ? int.MaxValue : 20;
        foreach (var w in S.Windows.ToList())
        {
            Out.WriteLine($"== {Title(w)} ({w.ClassName()}){(w.Frame != null ? " sheet" : "")}{(w == S.ActiveWindow ? " *" : "")}");
            if (!all && w != S.ActiveWindow) continue;
            string menu = w.MenuID == null ? "" : string.Concat(w.MenuID.Item.Cast<object>().OfType<PBMenu>()
                .Select(m => $"   menu {Label(m)}: " + string.Join(", ", m.Item.Cast<object>().OfType<PBMenu>().Select(Label)) + "\n"));
            if (all || menusShown.Add(menu)) Out.Write(menu);
            foreach (var c in PBSession.Controls(w))
            {
                if (c is PBDrawObject || c is PBMDIClient) continue;
                int depth = 0;
                for (var p = c.Parent; p != null && p != w; p = p.Parent) depth++;
                Out.WriteLine(new string(' ', 3 + 2 * depth) + Name(c) + " " + Describe(c, maxRows) + ((bool)c.Visible ? "" : " (hidden)") + (w.Focused == c ? " <focus>" : ""));
            }
        }
    }
    static string Label(PBMenu m) => m.ClassName().Value + (string.IsNullOrEmpty(m.Text.Value) || m.Text.Value == m.ClassName().Value ? "" : " " + m.Text.Value);
    static string Describe(PBGraphicObject c, int maxRows)
    {
        switch (c)
        {
            case PBDataWindow dw:
                long n = dw.RowCount().Value;
                string Row(long r) => string.Join(" | ", dw.Columns.Select(c => PBValues.ToPBString(dw.Item(r, c.Name)).Value ?? ""));
                return $"[DataWindow {dw.DataObject.Value}] {n} rows" + (dw.Columns.Count > 0 ? "\n       " + string.Join(" | ", dw.Columns.Select(c => c.Name)) : "")
                    + string.Concat(Enumerable.Range(1, (int)Math.Min(n, maxRows)).Select(r => $"\n       {r}: {Row(r)}"))
                    + (n > maxRows ? $"\n       ... ({n - maxRows} more: show)" : "");
            case PBCheckBox cb: return ((bool)cb.Checked ? "[x] " : "[ ] ") + cb.Text.Value;
            case PBRadioButton rb: return ((bool)rb.Checked ? "(o) " : "( ) ") + rb.Text.Value;
            case PBCommandButton b: return "<" + b.Text.Value + ">";
            case PBSingleLineEdit e: return "= \"" + ((bool)e.Password ? new string('*', e.Text.Length) : e.Text.Value) + "\"";
            case PBDropDownListBox d: return "= \"" + d.Text.Value + "\" of {" + string.Join(", ", Enumerable.Range(1, d.TotalItems().Value).Select(i => d.Item[i].Value)) + "}";
            case PBDatePicker p: return "= " + p.Value.Value.ToString("yyyy-MM-dd HH:mm:ss");
            case PBTab t: return "[tab] page " + t.SelectedTab.Value + " selected";
            case PBUserObject u: return "[" + u.Text.Value + "]";
            case PBPicture p: return "[picture " + p.PictureName.Value + "]";
            case PBTextControl t: return ": " + t.Text.Value;
            default: return "";
        }
    }

    // ---- playing the user ----
    public void RunModal(PBWindow w)
    {
        bool Open() => !w.IsDestroyed && S.Windows.Contains(w);
        Show();
        while (Open())
        {
            string line = Ask(Title(S.ActiveWindow ?? w));
            if (line == null) return;
            if (line.Length == 0) continue;
            try { if (Do(line, w) && Open() && !quit) Show(); }
            catch (UserError e) { Out.WriteLine(e.Message); }
            catch (Exception e) when (!(e is PBHaltException)) { Out.WriteLine("error: " + e.GetType().Name + ": " + e.Message); }
        }
    }

    PBGraphicObject Control(string name, PBWindow modal)
    {
        if (name == "window") return S.ActiveWindow;
        foreach (var w in new[] { S.ActiveWindow, modal }.Concat(Enumerable.Reverse(S.Windows)).Where(x => x != null).Distinct())
            if (PBSession.Find(w, name) is PBGraphicObject c)
                return !(bool)c.Visible ? throw new UserError(name + " is hidden") : !(bool)c.Enabled ? throw new UserError(name + " is disabled") : c;
        throw new UserError("no control " + name);
    }
    T Control<T>(string name, PBWindow modal) where T : class => Control(name, modal) as T ?? throw new UserError(name + " is no " + typeof(T).Name.Substring(2));

    bool Do(string line, PBWindow modal)
    {
        var a = Args(line, 2);
        string cmd = a[0].ToLowerInvariant(), rest = a.Length > 1 ? a[1] : "";
        var x = Args(rest, 4);
        string Arg(int i) => i < x.Length ? x[i] : throw new UserError("missing argument: " + Help);
        switch (cmd)
        {
            case "type": S.SetText(Control(Arg(0), modal), Args(rest, 2).ElementAtOrDefault(1) ?? ""); break;
            case "click": case "check": S.Click(Control(Arg(0), modal)); break;
            case "key":
                string k = Arg(1);
                if (!Enum.TryParse(k, true, out PBKeyCode key) && !Enum.TryParse("Key" + k, true, out key)) throw new UserError("no key " + k);
                S.Key(Control(Arg(0), modal), key); break;
            case "focus": S.Focus(Control<PBDragObject>(Arg(0), modal)); break;
            case "menu":
                var owner = new[] { S.ActiveWindow, S.ActiveWindow?.Frame, modal }.FirstOrDefault(w => w?.MenuID != null && PBMenu.Find(w.MenuID, rest) != null);
                if (owner == null || !S.PickMenu(owner, rest)) throw new UserError("no menu item " + rest + " (or disabled)");
                break;
            case "row": case "dclick": Control<PBDataWindow>(Arg(0), modal).UserClick(long.Parse(Arg(1)), x.ElementAtOrDefault(2), cmd == "dclick"); break;
            case "edit": Control<PBDataWindow>(Arg(0), modal).UserEdit(long.Parse(Arg(1)), Arg(2), x.ElementAtOrDefault(3) ?? ""); break;
            case "tab": var tab = Control<PBTab>(Arg(0), modal); S.Guard(() => tab.SelectTab(int.Parse(Arg(1)))); break;
            case "select":
                var dd = Control<PBDropDownListBox>(Arg(0), modal); int n = int.Parse(Arg(1));
                S.Guard(() => dd.SelectItem(n)); S.Fire(dd, "selectionchanged", new PBInt(n)); break;
            case "fire": var target = Control(Arg(0), modal); S.Guard(() => target.TriggerEvent(Arg(1))); break;
            case "activate":
                var sheet = S.Windows.FirstOrDefault(w => Title(w) == rest || w.ClassName().Value == rest) ?? throw new UserError("no window " + rest);
                S.Guard(() => S.Activate(sheet)); break;
            case "close": S.Guard(() => S.CloseWindow(S.ActiveWindow, null)); break;
            case "show": Show(true); return false;
            default: throw new UserError(Help);
        }
        return true;
    }
    const string Help = "actions: type NAME TEXT | click NAME | key NAME KEY | focus NAME | menu ITEM | row DW N [COL] | dclick DW N [COL]"
        + " | edit DW ROW COL TEXT | tab NAME N | select NAME N | fire NAME EVENT | activate TITLE | close | show | quit";

    // ---- dialogs ----
    public int MessageBox(string title, string text, PBIcon icon, PBButton buttons, int defaultButton)
    {
        string[] names = Regex.Matches(buttons.ToString(), "OK|[A-Z][a-z]+").Cast<Match>().Select(m => m.Value).ToArray();
        int def = Math.Max(1, Math.Min(names.Length, defaultButton));
        Out.WriteLine($"[MessageBox {icon}] {title}: {text}");
        Out.WriteLine("   buttons: " + string.Join(", ", names.Select((b, i) => $"{i + 1} {b}" + (i + 1 == def ? " (default)" : ""))));
        while (true)
        {
            string line = Ask("answer");
            if (string.IsNullOrEmpty(line)) return def;
            var m = Regex.Match(line, @"^(?:answer\s+)?(\d+)$");
            if (m.Success && int.Parse(m.Groups[1].Value) is int b && b >= 1 && b <= names.Length) return b;
            Out.WriteLine("   answer N (a button number)");
        }
    }
    public int GetFileName(bool save, string title, ref string path, ref string file, string ext, string filter, string dir)
    {
        Out.WriteLine($"[{(save ? "Save" : "Open")} file] {title} ({filter}; .{ext})");
        string line = Ask("file PATH or cancel");
        if (string.IsNullOrEmpty(line) || line == "cancel") return 0;
        path = Path.GetFullPath(Regex.Replace(line, @"^file\s+", ""));
        file = Path.GetFileName(path);
        return 1;
    }
    public string RetrieveArgument(string name, string type)
    {
        Out.WriteLine($"[Retrieve argument] {name} ({type})");
        string line = Ask("arg VALUE");
        return string.IsNullOrEmpty(line) ? null : Regex.Replace(line, @"^arg\s+", "");
    }
    public bool PrintSetup()
    {
        Out.WriteLine("[Printer setup]");
        return Ask("ok or cancel") != "cancel";
    }

    // ---- printer and mail: text files in the outbox ----
    string Outbox(string kind, string name, string text)
    {
        Directory.CreateDirectory(outbox);
        string file = Path.Combine(outbox, $"{DateTime.Now:yyyyMMdd-HHmmss-fff}-{kind}-{Regex.Replace(name, @"[^\w.-]", "_")}.txt");
        File.WriteAllText(file, text, new UTF8Encoding(false));
        return Path.GetFullPath(file);
    }
    public void Print(string document, string text) => Out.WriteLine($"[Printed] {document} -> {Outbox("print", document, text)}");
    public PBMailReturnCode Mail(string action, PBMailMessage message)
    {
        if (action == "address")
        {
            Out.WriteLine("[Mail address]");
            string line = Ask("to ADDR[,ADDR] or cancel");
            if (string.IsNullOrEmpty(line) || line == "cancel") return PBMailReturnCode.UserAbort;
            message.Recipients.AddRange(Regex.Replace(line, @"^to\s+", "").Split(',').Select(s => s.Trim()).Where(s => s.Length > 0));
        }
        if (action == "send")
            Out.WriteLine($"[Mail sent] -> " + Outbox("mail", message.Subject.Value ?? "",
                $"To: {string.Join(", ", message.Recipients)}\nSubject: {message.Subject}\n\n{message.NoteText}\n"));
        return PBMailReturnCode.Success;
    }
}
