// Stand-in for the PowerBuilder .NET runtime: the session and its host.
//
// The host (Sybase.PowerBuilder.Web.IPBHost, set with PBSessionBase.Host by the host program or a test)
// does what needs a person or a device:
//   int  MessageBox(string title, string text, PBIcon icon, PBButton buttons, int defaultButton)
//        -> the number of the button pressed (1 = first).
//   int  GetFileName(bool save, string title, ref string path, ref string file, string ext, string filter, string dir)
//        -> 1 with path (full name) and file (name only) set, 0 when cancelled.
//   void RunModal(PBWindow window)
//        -> plays the user while the window is open (the nested modal loop of Open); returns when the
//           window is closed, or earlier to give up. The host reads the session to do this:
//           session.Windows (open windows, the active last), PBSession.Controls(window) (its controls,
//           nested user objects and tab pages included), PBSession.Find(window, "name"), and acts through
//           session.SetText(control, text) (the text, then its modified event; on a date picker the date), session.Click(control)
//           (check boxes toggle, radio buttons check, then clicked), session.Key(target, PBKeyCode),
//           session.Focus(control) (losefocus of the control that had it, getfocus),
//           session.PickMenu(window, "m_item" or its text) (clicked), session.Fire(target, "event", args...)
//           for any other mapped event, and on a DataWindow dw.UserClick(row, column) / dw.UserEdit(row,
//           column, text). Exceptions of type PBHaltException must be let through.
//   void Print(string document, string text)   -> a finished print job (DataWindow Print, PrintOpen..PrintClose).
//   bool PrintSetup()                           -> the printer setup dialog; false when cancelled.
//   PBMailReturnCode Mail(string action, PBMailMessage message)
//        -> action "logon", "address" (set message.Recipients), "send", "logoff".
// Without a host: MessageBox writes to stderr and answers the default button, file dialogs cancel,
// RunModal returns at once, printing is discarded, mail fails to log on.
//
// Opening: Open/OpenWithParm/OpenSheet create the window (constructor -> _init), call create(), set
// Message for ...WithParm, raise its open event (then resize), and, unless it is an MDI frame (a
// PBMDIClient in its Control array) or a sheet, run the host's RunModal until it closes. Close raises
// closequery (1 keeps the window open), close, then destroy(). Posted events run after the event script
// that posted them (after each host action and before RunModal). Timer() only records a window's interval:
// the host draws nothing and raises no timer events (so the error window's auto-scroll timer does not run).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text;
using Sybase.PowerBuilder.Web;

namespace Sybase.PowerBuilder.Web
{
    public interface IPBHost
    {
        int MessageBox(string title, string text, PBIcon icon, PBButton buttons, int defaultButton);
        int GetFileName(bool save, string title, ref string path, ref string file, string ext, string filter, string dir);
        /// <summary>The Retrieve prompt: the value of a retrieval argument that a Retrieve leaves out (a list's
        /// values separated by commas); null for none.</summary>
        string RetrieveArgument(string name, string type);
        void RunModal(PBWindow window);
        void Print(string document, string text);
        bool PrintSetup();
        PBMailReturnCode Mail(string action, PBMailMessage message);
    }

    class DefaultHost : IPBHost
    {
        public int MessageBox(string title, string text, PBIcon icon, PBButton buttons, int defaultButton)
        {
            Console.Error.WriteLine("[MessageBox] " + title + ": " + text);
            return defaultButton;
        }
        public int GetFileName(bool save, string title, ref string path, ref string file, string ext, string filter, string dir) => 0;
        public string RetrieveArgument(string name, string type) => null;
        public void RunModal(PBWindow window) { }
        public void Print(string document, string text) { }
        public bool PrintSetup() => false;
        public PBMailReturnCode Mail(string action, PBMailMessage message) => PBMailReturnCode.LogonFailure;
    }

    public class PBSession : PBSessionBase
    {
        public static string SLibraryList { get; set; }
        public static PBSession CurrentSession => (PBSession)Current;
        /// <summary>Makes the process's session with a new application object of that type.</summary>
        public static PBSession CreateSession(Type applicationType)
        {
            var s = new PBSession();
            Current = s;
            s.Application = (PBApplication)Activator.CreateInstance(applicationType);
            return s;
        }
    }
}

namespace Sybase.PowerBuilder
{
    public interface IPBSession
    {
        void DestroyObject(object o);
        object CreateInstance(Type type);
    }

    public abstract class PBSessionBase : IPBSession
    {
        public static bool HasPBExtensions { get; set; }
        public static Assembly MainAssembly { get; set; }
        static IPBHost host;
        public static IPBHost Host { get => host ?? (host = new DefaultHost()); set => host = value; }
        public static PBSessionBase Current { get; protected set; }
        public static PBSessionBase GetCurrentSession() => Current;
        public PBSessionBase rtthis => this;
        public PBApplication Application { get; protected set; }
        /// <summary>The open windows, in the order opened; Activate moves one to the end.</summary>
        public List<PBWindow> Windows { get; } = new List<PBWindow>();
        public PBWindow ActiveWindow => Windows.LastOrDefault();

        public object CreateInstance(Type type) => CreateInstance(type, null);
        /// <summary>Creates an object (constructor, then Parent, then its create event).</summary>
        public object CreateInstance(Type type, PBPowerObject parent)
        {
            object o = Activator.CreateInstance(type, true);
            if (o is PBGraphicObject g) g.Parent = parent as PBGraphicObject;
            if (o is PBPowerObject p) p.create();
            return o;
        }
        /// <summary>Runs the object's destroy event once; IsValid is false afterwards.</summary>
        public void DestroyObject(object o)
        {
            if (!(o is PBPowerObject p) || p.IsDestroyed) return;
            p.IsDestroyed = true;
            p.destroy();
            if (p is PBWindow w) Windows.Remove(w);
        }

        // ---- posted events and methods ----
        readonly Queue<Action> posted = new Queue<Action>();
        internal void Post(Action a) => posted.Enqueue(a);
        public void PostMethod(object target, string method, PBArgument[] args)
        {
            var m = target.GetType().GetMethod(method, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance);
            if (m != null) posted.Enqueue(() => PBPowerObject.Call(m, target, new object[0]));
        }
        /// <summary>Runs the posted events and methods (Yield, and after each event the runtime or the host raises).</summary>
        public void DoEvents() { while (posted.Count > 0) posted.Dequeue()(); }

        // ---- the keyboard state seen by KeyDown ----
        readonly HashSet<PBKeyCode> keysDown = new HashSet<PBKeyCode>();
        public bool KeyIsDown(PBKeyCode k) => keysDown.Contains(k);

        // ---- windows ----
        public void Activate(PBWindow w)
        {
            Windows.Remove(w); Windows.Add(w);
            w.Raise("activate");
        }
        /// <summary>Opens a window of type T into w (or activates w when it is a valid open window).</summary>
        public void OpenWindow<T>(ref T w, PBAny? parm, PBWindow frame) where T : PBWindow, new()
        {
            if (w != null && !w.IsDestroyed && Windows.Contains(w)) { Activate(w); return; }
            w = new T();
            var win = w;
            win.Frame = frame;
            win.create();
            Windows.Add(win);
            var msg = Application?.Message;
            if (msg != null && parm.HasValue)
            {
                object v = parm.Value.Value;
                if (v is PBPowerObject po) msg.PowerObjectParm = po;
                else if (v is PBString || v is string) msg.StringParm = PBValues.ToPBString(v);
                else msg.DoubleParm = PBValues.ToDouble(v);
            }
            // a tab control shows its first selection
            foreach (var tab in Controls(win).OfType<PBTab>()) tab.Raise("selectionchanged", new PBInt(0), tab.SelectedTab);
            win.Raise("open");
            if (!win.IsDestroyed) win.Raise("resize", new PBULong(0), win.WorkSpaceWidth(), win.WorkSpaceHeight());
            DoEvents();
            if (frame == null && !win.IsFrame) RunModal(win);
        }
        void RunModal(PBWindow w) { if (!w.IsDestroyed && Windows.Contains(w)) Host.RunModal(w); }
        /// <summary>Closes a window: closequery (1 keeps it open), close, destroy; a frame closes its sheets first.</summary>
        public bool CloseWindow(PBWindow w, Action<PBMessage> setReturn)
        {
            if (w == null || w.IsDestroyed) return false;
            foreach (var sheet in w.Sheets.ToList()) if (!CloseWindow(sheet, null)) return false;
            if (w.Raise("closequery") is PBLong r && r.Value == 1) return false;
            w.Raise("close");
            var msg = Application?.Message;
            if (msg != null && setReturn != null) setReturn(msg);
            DestroyObject(w);
            return true;
        }

        // ---- the application ----
        /// <summary>Runs the application: create, InitUnInitedVariables, open; then the host plays the user
        /// while windows are open; then close and destroy, and the session's database connections end
        /// (rolled back). Halt ends it at any point.</summary>
        public void Run(string commandLine)
        {
            var app = Application;
            bool runClose = true;
            try
            {
                app.create();
                app.InitUnInitedVariables();
                Guard(() => app.open(commandLine));
                while (Windows.Count > 0)
                {
                    var w = Windows[0];
                    Host.RunModal(w);
                    if (Windows.Contains(w)) break;   // the host gave up
                }
            }
            catch (PBHaltException h) { runClose = h.RunClose; }
            try { if (runClose) app.close(); } catch (PBHaltException) { }
            foreach (var w in Windows.ToList()) DestroyObject(w);
            DestroyObject(app);
            DB.PBSQL.DisconnectAll();
        }
        /// <summary>Runs a script as the runtime does: a runtime error goes to the application's SystemError
        /// event, or, when it has none, to a message box and Halt; posted events run afterwards.</summary>
        public void Guard(Action script)
        {
            try { script(); }
            catch (PBRuntimeException re)
            {
                var err = Application?.Error;
                if (err != null) { err.Number = (int)re.Code + 1; err.Text = re.Message; }
                if (Application == null || Application.TriggerEvent("systemerror") != 1)
                {
                    Host.MessageBox("System Error", re.Message, PBIcon.StopSign, PBButton.OK, 1);
                    throw new PBHaltException(false);
                }
            }
            DoEvents();
        }

        // ---- playing the user (for hosts) ----
        /// <summary>Raises a mapped event as the user's action would (hooked handlers only); returns its result or null.</summary>
        public object Fire(PBPowerObject target, string eventName, params object[] args)
        {
            object r = null;
            Guard(() => r = target.Raise(eventName, args));
            return r;
        }
        public void SetText(PBGraphicObject c, string text)
        {
            // on a date picker the user picks a date
            if (c is PBDatePicker dp && DateTime.TryParse(text, out DateTime d)) { dp.Value = d; return; }
            if (c is PBTextControl t) t.Text = text;
            Fire(c, "modified");
        }
        public void Click(PBGraphicObject c)
        {
            if (c is PBCheckBox cb) cb.Checked = !(bool)cb.Checked;
            if (c is PBRadioButton rb && c.Parent != null)
            {
                // radio buttons are grouped by the group box that holds them (or by none)
                var box = GroupBox(rb);
                foreach (var o in Controls(c.Parent, false).OfType<PBRadioButton>()) if (GroupBox(o) == box) o.Checked = false;
                rb.Checked = true;
            }
            Fire(c, "clicked");
        }
        static PBGroupBox GroupBox(PBWindowObject c)
        {
            int V(PBInt i) => i.Null ? 0 : i.Value;
            return Controls(c.Parent, false).OfType<PBGroupBox>().FirstOrDefault(g => V(c.X) >= V(g.X) && V(c.Y) >= V(g.Y)
                && V(c.X) + V(c.Width) <= V(g.X) + V(g.Width) && V(c.Y) + V(c.Height) <= V(g.Y) + V(g.Height));
        }
        public void Focus(PBDragObject c) => Guard(() => c.SetFocus());
        public void Key(PBPowerObject target, PBKeyCode key)
        {
            keysDown.Add(key);
            try { Fire(target, "key", new PBKeyCodeValue(key), new PBULong(0)); } finally { keysDown.Remove(key); }
        }
        /// <summary>Picks a menu item by name (its class name without c__, e.g. "m_refresh", or its text) in a window's menu.</summary>
        public bool PickMenu(PBWindow w, string item)
        {
            var m = w.MenuID == null ? null : PBMenu.Find(w.MenuID, item);
            if (m == null || !(bool)m.Enabled) return false;
            Fire(m, "clicked");
            return true;
        }
        /// <summary>A window's (or user object's, or tab's) controls; deep includes those of nested user objects and tab pages.</summary>
        public static IEnumerable<PBGraphicObject> Controls(PBGraphicObject parent, bool deep = true)
        {
            var arr = (parent as PBWindow)?.Control ?? (parent as PBUserObject)?.Control ?? (parent as PBTab)?.Control;
            if (arr == null) yield break;
            foreach (var o in arr)
            {
                if (!(PBValues.Unwrap(o) is PBGraphicObject c)) continue;
                yield return c;
                if (deep) foreach (var d in Controls(c)) yield return d;
            }
        }
        /// <summary>A control by its name (ID or class name) anywhere in the window.</summary>
        public static PBGraphicObject Find(PBGraphicObject parent, string name) =>
            Controls(parent).FirstOrDefault(c => (c as PBWindowObject)?.ID == name || c.ClassName().Value == name);

        // ---- printing ----
        readonly Dictionary<int, (string name, StringBuilder text)> jobs = new Dictionary<int, (string, StringBuilder)>();
        public int PrintOpen(string name) { int j = jobs.Count == 0 ? 1 : jobs.Keys.Max() + 1; jobs[j] = (name, new StringBuilder()); return j; }
        public bool PrintAppend(int job, string text) { if (!jobs.TryGetValue(job, out var j)) return false; j.text.Append(text); return true; }
        public bool PrintClose(int job)
        {
            if (!jobs.TryGetValue(job, out var j)) return false;
            jobs.Remove(job); Host.Print(j.name, j.text.ToString()); return true;
        }
    }
}
