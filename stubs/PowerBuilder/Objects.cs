// Stand-in for the PowerBuilder .NET runtime: the core objects. PBPowerObject carries the event
// machinery every object shares: events are stored by PowerScript name ("clicked", "open" ...) behind
// C# events named <Name>Event, whose add accessor ignores a handler already added (same target and
// method); the runtime raises mapped events only through them, while TriggerEvent/PostEvent by name
// also reach an unhooked public method marked [PBEvent(name)] (the most-derived one).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Runtime.ExceptionServices;
using Sybase.PowerBuilder.Web;

namespace Sybase.PowerBuilder
{
    public class PBPowerObject
    {
        readonly Dictionary<string, Delegate> events = new Dictionary<string, Delegate>(StringComparer.OrdinalIgnoreCase);
        /// <summary>True once DestroyObject (or Close, for a window) has destroyed the object.</summary>
        public bool IsDestroyed { get; internal set; }

        protected void Hook(string name, Delegate d)
        {
            if (d == null) return;
            events.TryGetValue(name, out var cur);
            if (cur != null && cur.GetInvocationList().Contains(d)) return;
            events[name] = Delegate.Combine(cur, d);
        }
        protected void Unhook(string name, Delegate d) { if (events.TryGetValue(name, out var cur)) events[name] = Delegate.Remove(cur, d); }
        public bool IsHooked(string name) => events.TryGetValue(name, out var d) && d != null;

        /// <summary>Raises a hooked event; returns the handler's result, or null when none is hooked.</summary>
        public object Raise(string name, params object[] args)
        {
            if (!events.TryGetValue(name, out var d) || d == null) return null;
            object r = null;
            foreach (var h in d.GetInvocationList()) r = Call(h.Method, h.Target, args);
            return r ?? 0;
        }
        /// <summary>Calls a method with the arguments fitted to its parameters; its exceptions come out unwrapped.</summary>
        internal static object Call(MethodInfo m, object target, object[] args)
        {
            try { return m.Invoke(target, Fit(m.GetParameters(), args)); }
            catch (TargetInvocationException e) { ExceptionDispatchInfo.Capture(e.InnerException).Throw(); throw; }
        }
        /// <summary>The public method marked [PBEvent(name)], most-derived first.</summary>
        public MethodInfo EventMethod(string name) =>
            GetType().GetMethods(BindingFlags.Public | BindingFlags.Instance)
                .Where(m => m.GetCustomAttributes(typeof(PBEventAttribute), true).Cast<PBEventAttribute>().Any(a => string.Equals(a.Name, name, StringComparison.OrdinalIgnoreCase)))
                .OrderByDescending(m => Depth(m.DeclaringType)).FirstOrDefault();
        static int Depth(Type t) { int n = 0; for (; t != null; t = t.BaseType) n++; return n; }
        static object[] Fit(ParameterInfo[] ps, object[] args)
        {
            var r = new object[ps.Length];
            for (int i = 0; i < ps.Length; i++)
            {
                Type t = ps[i].ParameterType.IsByRef ? ps[i].ParameterType.GetElementType() : ps[i].ParameterType;
                r[i] = i < args.Length ? PBArray.Coerce(args[i], t) : t.IsValueType ? Activator.CreateInstance(t) : null;
            }
            return r;
        }

        /// <summary>Runs an event now: the hooked handler, else the [PBEvent] method. Returns 1, or -1 when there is none.</summary>
        public PBInt TriggerEvent(PBString name, params object[] args)
        {
            if (IsHooked(name.Value)) { Raise(name.Value, args); return 1; }
            var m = EventMethod(name.Value);
            if (m == null) return -1;
            Call(m, this, args);
            return 1;
        }
        public PBInt TriggerEvent(PBTrigEventValue e, params object[] args) => TriggerEvent(e.Value.ToString().ToLowerInvariant(), args);
        /// <summary>Queues an event to run after the current event script; an unknown event is ignored.</summary>
        public PBInt PostEvent(PBString name, params object[] args)
        {
            var s = PBSessionBase.Current;
            if (s == null || (!IsHooked(name.Value) && EventMethod(name.Value) == null)) return -1;
            s.Post(() => { if (!IsDestroyed) TriggerEvent(name, args); });
            return 1;
        }

        [PBEvent("create")] public virtual void create() { }
        [PBEvent("destroy")] public virtual void destroy() { }

        /// <summary>The object's PowerScript name: its class name without the c__ prefix, or its [PBName].</summary>
        public virtual PBString ClassName()
        {
            var n = (PBNameAttribute)Attribute.GetCustomAttribute(GetType(), typeof(PBNameAttribute));
            return n?.Name ?? (GetType().Name.StartsWith("c__") ? GetType().Name.Substring(3) : GetType().Name);
        }

        public PBSessionBase _rt => PBSessionBase.Current;
        public PBSessionBase __session => PBSessionBase.Current;
        public object CreateInstance(Type type) => PBSessionBase.Current.CreateInstance(type);
        /// <summary>Builds the most-derived nested class of that name (searched from the parent's class up), with that parent.</summary>
        public object CreateInstance(PBPowerObject parent, string nestedName)
        {
            for (Type t = (parent ?? this).GetType(); t != null; t = t.BaseType)
            {
                var n = t.GetNestedType(nestedName, BindingFlags.Public | BindingFlags.NonPublic);
                if (n != null) return CreateInstance(parent, n);
            }
            PBRuntimeError.Throw(RuntimeErrorCode.ObjectNotFound, new object[] { nestedName });
            return null;
        }
        public object CreateInstance(PBPowerObject parent, Type type) => PBSessionBase.Current.CreateInstance(type, parent);
    }

    /// <summary>Base of the classes that hold global functions.</summary>
    public class PBFunction_Object { }

    /// <summary>Argument of a posted method call (the program posts its methods without any).</summary>
    public class PBArgument { }

    public class PBStructure : ICloneable
    {
        public virtual object Clone() => MemberwiseClone();
        public virtual PBUnboundedAnyArray ToUnboundedAnyArray() => new PBUnboundedAnyArray();
    }

    public class PBMessage : PBPowerObject
    {
        public PBPowerObject PowerObjectParm { get; set; }
        public PBString StringParm { get; set; }
        public PBDouble DoubleParm { get; set; }
        public PBLong LongParm { get; set; }
    }

    public class PBError : PBPowerObject
    {
        public PBInt Number { get; set; }
        public PBString Text { get; set; }
        public PBString WindowMenu { get; set; }
        public PBString Object { get; set; }
        public PBString ObjectEvent { get; set; }
        public PBInt Line { get; set; }
    }

    public class PBEnvironment : PBPowerObject
    {
        public PBLong ScreenWidth { get; set; } = 1024;
        public PBLong ScreenHeight { get; set; } = 768;
    }

    public class PBDynamicDescriptionArea : PBPowerObject { }
    public class PBDynamicStagingArea : PBPowerObject { }

    /// <summary>Thrown by PBRuntimeError.Throw: a PowerScript runtime error (the session turns it into SystemError).</summary>
    public class PBRuntimeException : Exception
    {
        public readonly RuntimeErrorCode Code;
        public PBRuntimeException(RuntimeErrorCode code, object[] args)
            : base(code + (args != null && args.Length > 0 ? ": " + string.Join(", ", args) : "")) { Code = code; }
    }
    public static class PBRuntimeError
    {
        public static void Throw(RuntimeErrorCode code, object[] args) => throw new PBRuntimeException(code, args);
        public static void Throw(RuntimeErrorCode code, string arg) => throw new PBRuntimeException(code, new object[] { arg });
    }
    /// <summary>Thrown by Halt: unwinds every script up to the session, which then ends.</summary>
    public class PBHaltException : Exception { public readonly bool RunClose; public PBHaltException(bool runClose) : base("Halt") { RunClose = runClose; } }

    public class PBApplication : PBPowerObject
    {
        public static string ApplicationName { get; set; }
        public static PBApplication CurrentApplication => PBSessionBase.Current?.Application;
        public PBString AppName { get; set; }
        public PBBoolean FreeDBLibraries { get; set; }
        public PBString ToolbarPopMenuText { get; set; }
        public PBString ToolbarFrameTitle { get; set; }
        public PBString ToolbarSheetTitle { get; set; }
        public PBBoolean ToolbarUserControl { get; set; } = true;
        public PBBoolean ToolbarTips { get; set; } = true;
        public PBBoolean ToolbarText { get; set; }
        public virtual PBError Error => null;
        public virtual PBMessage Message => null;
        public virtual void open(PBString commandline) { }
        public virtual void close() { }
        public virtual void InitUnInitedVariables() { }
        /// <summary>Ends the application: Halt(true) runs its close event first.</summary>
        public void Halt(bool close) => throw new PBHaltException(close);
    }

    /// <summary>The mail session hands logon, addressing and sending to the host (IPBHost.Mail).</summary>
    public class PBMailSession : PBPowerObject
    {
        PBMailReturnCodeValue Do(string action, PBMailMessage m) => new PBMailReturnCodeValue(PBSessionBase.Host.Mail(action, m));
        public PBMailReturnCodeValue MailLogon(PBMailLogonOptionValue option) => Do("logon", null);
        public PBMailReturnCodeValue MailAddress(ref PBMailMessage message) => Do("address", message);
        public PBMailReturnCodeValue MailSend(PBMailMessage message) => Do("send", message);
        public PBMailReturnCodeValue MailLogoff() => Do("logoff", null);
    }
    public class PBMailMessage : PBPowerObject, ICloneable
    {
        public PBString Subject { get; set; }
        public PBString NoteText { get; set; }
        /// <summary>Recipient addresses (set by the host's address step).</summary>
        public List<string> Recipients { get; } = new List<string>();
        public object Clone() => MemberwiseClone();
    }
}
