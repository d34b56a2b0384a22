// Stand-in for the PowerBuilder .NET runtime: the Web side's system functions (opening and closing
// windows, file dialogs, Send/Handle) and the ASP.NET classes PBWebApp derives from. The page renders
// nothing: it creates the session and runs the application (see Session.cs).
using System;
using System.Collections.Generic;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace Sybase.PowerBuilder.Web
{
    /// <summary>The Web system functions; the core ones are inherited, so both names reach them.</summary>
    public class PBSystemFunctions : Sybase.PowerBuilder.PBSystemFunctions
    {
        protected PBSystemFunctions() { }
        static PBSessionBase S => PBSessionBase.Current;

        public static PBInt Open<T>(ref T w) where T : PBWindow, new() { S.OpenWindow(ref w, null, null); return 1; }
        public static PBInt OpenWithParm<T>(ref T w, PBAny parm) where T : PBWindow, new() { S.OpenWindow(ref w, parm, null); return 1; }
        public static PBInt OpenSheet<T>(ref T w, PBWindow frame) where T : PBWindow, new() { S.OpenWindow(ref w, null, frame); return 1; }
        /// <summary>Closes the window and returns a value in Message: a window in PowerObjectParm, a string in
        /// StringParm, a number in DoubleParm (the other two of StringParm/DoubleParm are reset).</summary>
        public static PBInt CloseWithReturn(PBWindow w, PBAny value) => S.CloseWindow(w, m =>
        {
            object v = value.Value;
            if (v is PBPowerObject po) { m.PowerObjectParm = po; return; }
            bool str = v is PBString || v is string;
            m.StringParm = str ? PBValues.ToPBString(v) : PBString.DefaultValue;
            m.DoubleParm = str ? PBDouble.DefaultValue : (PBDouble)PBValues.ToDouble(v);
        }) ? 1 : -1;

        /// <summary>As Windows' file dialog: once a file is chosen, its folder becomes the current directory,
        /// unless the flags hold 8 (OFN_NOCHANGEDIR).</summary>
        static PBInt FileName(bool save, PBString title, ref PBString path, ref PBString file, PBString ext, PBString filter, PBString dir, long flags = 0)
        {
            string p = path.Value ?? "", f = file.Value ?? "";
            int r = PBSessionBase.Host.GetFileName(save, title.Value, ref p, ref f, ext.Value, filter.Value, dir.Value);
            if (r == 1)
            {
                path = p; file = f;
                if ((flags & 8) == 0) Environment.CurrentDirectory = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(p));
            }
            return r;
        }
        public static PBInt GetFileSaveName(PBString title, ref PBString path, ref PBString file, PBString ext, PBString filter) => FileName(true, title, ref path, ref file, ext, filter, "");
        public static PBInt GetFileSaveName(PBString title, ref PBString path, ref PBString file, PBString ext, PBString filter, PBString dir, PBLong flags) => FileName(true, title, ref path, ref file, ext, filter, dir, flags.Value);
        public static PBInt GetFileSaveName(PBString title, ref PBString path, ref PBString file, PBString ext, PBString filter, PBString dir, PBULong flags) => FileName(true, title, ref path, ref file, ext, filter, dir, flags.Value);
        public static PBInt GetFileOpenName(PBString title, ref PBString path, ref PBString file, PBString ext, PBString filter) => FileName(false, title, ref path, ref file, ext, filter, "");

        /// <summary>Runs the posted events.</summary>
        public static PBBoolean Yield() { S.DoEvents(); return false; }
        public static PBInt PrintSetUp() => PrintSetup();

        // Handles: a number per object; Send knows WM_KEYDOWN Tab (256, 9) on a DataWindow: the next column.
        static readonly List<object> handles = new List<object>();
        public static PBLong Handle(PBPowerObject o)
        {
            int i = handles.IndexOf(o);
            if (i < 0) { handles.Add(o); i = handles.Count - 1; }
            return i + 1;
        }
        public static PBLong Send(PBLong handle, PBUInt message, PBLong wparam, PBLong lparam)
        {
            if (handle.Value < 1 || handle.Value > handles.Count) return 0;
            var dw = handles[handle.Value - 1] as PBDataWindow;
            if (dw != null && message.Value == 256 && wparam.Value == 9 && dw.GetColumn().Value < dw.ColumnCount) dw.SetColumn(dw.GetColumn() + 1);
            return 0;
        }
        public static PBLong Send(PBLong handle, int message, int wparam, PBLong lparam) => Send(handle, (PBUInt)message, wparam, lparam);
    }

    /// <summary>The page: creates the session (CreateSession of the program's page) and runs the application.</summary>
    public class PBMainPage : Page
    {
        protected virtual PBSession CreateSession() => null;
        public virtual PlaceHolder GetPlaceHolder() => null;
        protected virtual bool IsAjaxPage() => false;
        public virtual UpdatePanel GetTopUpdatePanel() => null;
        /// <summary>Starts the application of this page's session and returns when it has ended.</summary>
        public PBSession Run(string commandLine = "")
        {
            var s = CreateSession();
            s.Run(commandLine);
            return s;
        }
        protected override void OnLoad(EventArgs e) { base.OnLoad(e); Run(); }
    }
    public class WebGlobal : System.Web.HttpApplication { }
    public class OpenFilePage : Page { }
    public class UploadFilePage : Page { }
}
