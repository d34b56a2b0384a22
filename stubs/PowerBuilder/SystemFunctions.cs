// Stand-in for the PowerBuilder .NET runtime: the core system functions (Sybase.PowerBuilder.PBSystemFunctions)
// with PowerScript's semantics: 1-based string positions, null in gives null out, the ...A functions count
// bytes of the ANSI code page of this Chinese program (GBK, code page 936), String() with PowerScript
// display formats, Match() with PowerScript's pattern syntax, files through integer handles.
// Sybase.PowerBuilder.Web.PBSystemFunctions derives from this class, so every function here is also there.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using Sybase.PowerBuilder.Web;

namespace Sybase.PowerBuilder
{
    public class PBSystemFunctions
    {
        protected PBSystemFunctions() { }
        static Encoding ansi;
        /// <summary>The ANSI code page of the program: GBK (936).</summary>
        public static Encoding Ansi => ansi ?? (ansi = Encoding.GetEncoding(936));

        // ---- strings ----
        static bool N(params IPBValue[] v) { foreach (var x in v) if (x.Null) return true; return false; }
        static string Sub(string s, long start, long len)
        {
            if (start < 1) start = 1;
            if (start > s.Length || len <= 0) return "";
            return s.Substring((int)start - 1, (int)Math.Min(len, s.Length - start + 1));
        }
        public static PBLong Len(PBString s) => s.Null ? PBLong.NullValue : s.Length;
        public static PBLong LenA(PBString s) => s.Null ? PBLong.NullValue : Ansi.GetByteCount(s.Value);
        public static PBString Mid(PBString s, PBLong start) => Mid(s, start, int.MaxValue);
        public static PBString Mid(PBString s, PBLong start, PBLong len) => N(s, start, len) ? PBString.NullValue : Sub(s.Value, start.Value, len.Value);
        public static PBString Left(PBString s, PBLong n) => Mid(s, 1, n);
        public static PBString Right(PBString s, PBLong n) => N(s, n) ? PBString.NullValue : Sub(s.Value, Math.Max(1, s.Length - n.Value + 1), n.Value);
        public static PBString MidA(PBString s, PBLong start, PBLong len)
        {
            if (N(s, start, len)) return PBString.NullValue;
            byte[] b = Ansi.GetBytes(s.Value);
            long st = Math.Max(1, start.Value);
            if (st > b.Length || len.Value <= 0) return "";
            return Ansi.GetString(b, (int)st - 1, (int)Math.Min(len.Value, b.Length - st + 1));
        }
        public static PBString RightA(PBString s, PBLong n) => N(s, n) ? PBString.NullValue : MidA(s, Math.Max(1, LenA(s).Value - n.Value + 1), n);
        public static PBLong Pos(PBString s, PBString find) => Pos(s, find, 1);
        public static PBLong Pos(PBString s, PBString find, PBLong start)
        {
            if (N(s, find, start)) return PBLong.NullValue;
            if (start.Value < 1 || start.Value > s.Length) return 0;
            return s.Value.IndexOf(find.Value, start.Value - 1, StringComparison.Ordinal) + 1;
        }
        public static PBString Trim(PBString s) => s.Null ? s : s.Value.Trim(' ');
        public static PBString LeftTrim(PBString s) => s.Null ? s : s.Value.TrimStart(' ');
        public static PBString RightTrim(PBString s) => s.Null ? s : s.Value.TrimEnd(' ');
        public static PBString Upper(PBString s) => s.Null ? s : s.Value.ToUpperInvariant();
        public static PBString Lower(PBString s) => s.Null ? s : s.Value.ToLowerInvariant();
        public static PBString Space(PBLong n) => n.Null ? PBString.NullValue : new string(' ', Math.Max(0, n.Value));
        public static PBString Replace(PBString s, PBLong start, PBLong n, PBString with)
        {
            if (N(s, start, n, with)) return PBString.NullValue;
            string v = s.Value; int st = Math.Min(Math.Max(1, start.Value), v.Length + 1) - 1;
            return v.Substring(0, st) + with.Value + v.Substring(Math.Min(v.Length, st + Math.Max(0, n.Value)));
        }
        /// <summary>The character of a code (or the first character of a string).</summary>
        public static PBString Char(PBAny v)
        {
            if (v.Null) return PBString.NullValue;
            object o = PBValues.Unwrap(v);
            return o is string s ? (s.Length > 0 ? s.Substring(0, 1) : "") : ((char)(int)PBValues.ToDouble(o)).ToString();
        }
        /// <summary>PowerScript patterns: ^ $ . [ ] * + ? and backslash escapes; other characters are literal.</summary>
        public static PBBoolean Match(PBString s, PBString pattern)
        {
            if (N(s, pattern)) return PBBoolean.NullValue;
            var re = new StringBuilder();
            string p = pattern.Value;
            for (int i = 0; i < p.Length; i++)
            {
                char c = p[i];
                if (c == '\\' && i + 1 < p.Length) re.Append(Regex.Escape(p[++i].ToString()));
                else if ("(){}|".IndexOf(c) >= 0) re.Append('\\').Append(c);
                else re.Append(c);
            }
            try { return Regex.IsMatch(s.Value, re.ToString()); } catch (ArgumentException) { return false; }
        }

        // ---- conversions and tests ----
        public static PBString String(PBAny v) => String(v, PBString.NullValue);
        public static PBString String(PBAny v, PBString format)
        {
            if (v.Null) return PBString.NullValue;
            object o = v.Value is PBAny a ? a.Value : v.Value;
            string f = format.Null ? null : format.Value;
            // With no format, dates and datetimes come out through PBValues.ToPBString in the
            // fixed layouts yyyy-mm-dd and yyyy-mm-dd hh:mm:ss. PowerBuilder instead uses the
            // short date format of the Windows regional settings when String() gets no format.
            if (string.IsNullOrEmpty(f)) return PBValues.ToPBString(o);
            if (o is PBDate || o is PBTime || o is PBDateTime) return PBFormat.Format(PBValues.ToDateTime(o).Value, f);
            object u = PBValues.Unwrap(o);
            if (u is string str) return PBFormat.ParseDateTime(str, out var d) && PBFormat.IsDateMask(f) ? PBFormat.Format(d.Value, f) : str;
            if (u is DateTime dt) return PBFormat.Format(dt, f);
            return PBFormat.FormatNumber(PBValues.ToDecimal(u), f);
        }
        public static PBInt Integer(PBAny v) => v.Null ? PBInt.NullValue : new PBInt((int)NumberOf(v));
        public static PBLong Long(PBAny v) => v.Null ? PBLong.NullValue : new PBLong((long)NumberOf(v));
        public static PBLong Long(PBInt low, PBInt high) => N(low, high) ? PBLong.NullValue : new PBLong((high.Value << 16) | (ushort)low.Value);
        public static PBDouble Double(PBAny v) => v.Null ? PBDouble.NullValue : PBValues.ToDouble(v);
        /// <summary>Strings convert as far as they are a number (else 0); numbers are truncated.</summary>
        static double NumberOf(PBAny v)
        {
            object o = PBValues.Unwrap(v);
            if (o is string s) { var m = Regex.Match(s.Trim(), @"^[+-]?\d+(\.\d*)?"); return m.Success ? Math.Truncate(double.Parse(m.Value, CultureInfo.InvariantCulture)) : 0; }
            return Math.Truncate(PBValues.ToDouble(o));
        }
        /// <summary>True for the text of a finite number (not NaN or Infinity).</summary>
        public static PBBoolean IsNumber(PBString s) => s.Null ? PBBoolean.NullValue :
            (PBBoolean)(s.Value.Trim().Length > 0 && double.TryParse(s.Value, NumberStyles.Float, CultureInfo.InvariantCulture, out var d) && !double.IsNaN(d) && !double.IsInfinity(d));
        public static PBBoolean IsDate(PBString s) => s.Null ? PBBoolean.NullValue : (PBBoolean)(PBFormat.ParseDateTime(s.Value, out var d) && d.Value.TimeOfDay == TimeSpan.Zero && !PBFormat.IsTimeOnly(s.Value));
        public static PBBoolean IsTime(PBString s) => s.Null ? PBBoolean.NullValue : (PBBoolean)PBFormat.IsTimeOnly(s.Value);
        public static PBBoolean IsNull(PBAny v) => v.Null;
        public static PBBoolean IsValid(object o) => o is PBPowerObject p && !p.IsDestroyed;
        public static PBPowerObject PBCheckNull(PBPowerObject o) => o;
        public static object PBClone(object o) => o is ICloneable c ? c.Clone() : o;

        // ---- numbers ----
        public static PBInt Int(PBDouble d) => d.Null ? PBInt.NullValue : new PBInt((int)Math.Floor(d.Value));
        public static PBDouble Mod(PBDouble a, PBDouble b) { if (!b.Null) Num.DivZero(b.Value); return N(a, b) ? PBDouble.NullValue : a.Value % b.Value; }
        static Random random = new Random();
        public static PBLong Rand(PBLong n) => n.Null ? PBLong.NullValue : random.Next(1, Math.Max(1, n.Value) + 1);
        public static void Randomize(PBLong seed) => random = seed.Value == 0 ? new Random() : new Random(seed.Value);
        public static PBLong RGB(PBInt r, PBInt g, PBInt b) => N(r, g, b) ? PBLong.NullValue : r.Value + g.Value * 256 + b.Value * 65536;

        // ---- dates ----
        public static PBDate Today() => System.DateTime.Today;
        public static PBTime Now() => new PBTime(System.DateTime.Now);
        public static PBDate Date(PBString s) => s.Null ? PBDate.NullValue : PBFormat.ParseDateTime(s.Value, out var d) ? (PBDate)d : new PBDate(1900, 1, 1);
        public static PBTime Time(PBString s) => s.Null ? PBTime.NullValue : PBFormat.ParseDateTime(s.Value, out var d) ? (PBTime)d : default;
        public static PBTime Time(PBDateTime d) => (PBTime)d;
        public static PBDateTime DateTime(PBDate d, PBTime t) => new PBDateTime(d, t);

        // ---- arrays ----
        public static PBLong UpperBound(PBArray a) => a == null ? PBLong.NullValue : a.UpperBound;
        public static PBLong UpperBound(PBAny a) => UpperBound(a.Value as PBArray);

        // ---- files: opened in line mode to append lines (the one way the program opens them) ----
        static readonly Dictionary<int, FileStream> files = new Dictionary<int, FileStream>();
        /// <summary>
        /// The mode, access, lock and writeMode arguments are ignored here: every file is opened
        /// for appending writes, shared for reading and writing, and created when absent.
        /// PowerBuilder honors them, including read access, stream mode, replace mode and locks.
        /// Handles start at 1 and take the lowest number not in use, so a closed handle's number is
        /// handed out again.
        /// </summary>
        public static PBInt FileOpen(PBString name, PBFileModeValue mode, PBFileAccessValue access, PBFileLockValue lck, PBWriteModeValue writeMode)
        {
            try
            {
                var fs = new FileStream(name.Value, FileMode.Append, FileAccess.Write, FileShare.ReadWrite);
                int h = 1; while (files.ContainsKey(h)) h++;
                files[h] = fs;
                return h;
            }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException) { return -1; }
        }
        /// <summary>Writes a string as a line; returns the bytes written (without the line end) or -1.</summary>
        public static PBInt FileWrite(PBInt handle, PBString s)
        {
            if (!files.TryGetValue(handle.Value, out var f) || s.Null) return -1;
            byte[] b = Ansi.GetBytes(s.Value + "\r\n");
            f.Write(b, 0, b.Length); f.Flush();
            return Ansi.GetByteCount(s.Value);
        }
        public static PBInt FileClose(PBInt handle)
        {
            if (!files.TryGetValue(handle.Value, out var f)) return -1;
            f.Dispose(); files.Remove(handle.Value); return 1;
        }
        public static PBBoolean FileDelete(PBString name)
        {
            try { if (!File.Exists(name.Value)) return false; File.Delete(name.Value); return true; }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException) { return false; }
        }

        // ---- environment, application, errors (also called on the Web side) ----
        public static PBInt GetEnvironment(ref PBEnvironment env) { if (env == null) env = new PBEnvironment(); return 1; }
        /// <summary>PowerBuilder units of a pixel count: 32/7 per pixel across, 4 per pixel down.</summary>
        public static PBInt PixelsToUnits(PBInt px, PBConvertTypeValue t) =>
            px.Null ? px : (PBInt)(px.Value * (t.Value == PBConvertType.XPixelsToUnits ? 32.0 / 7 : 4.0));
        public static PBBoolean KeyDown(PBKeyCodeValue key) => PBSessionBase.Current?.KeyIsDown(key.Value) ?? false;
        public static PBApplication GetApplication() => PBApplication.CurrentApplication;
        public static PBInt MessageBox(PBString title, PBString text) => MessageBox(title, text, new PBIconValue(PBIcon.Information), new PBButtonValue(PBButton.OK), 1);
        public static PBInt MessageBox(PBString title, PBString text, PBIconValue icon) => MessageBox(title, text, icon, new PBButtonValue(PBButton.OK), 1);
        public static PBInt MessageBox(PBString title, PBString text, PBIconValue icon, PBButtonValue buttons, PBInt defaultButton) =>
            PBSessionBase.Host.MessageBox(title.Value ?? "", text.Value ?? "", icon.Value, buttons.Value, defaultButton.Value);
        public static PBInt Close(PBWindow w) => PBSessionBase.Current.CloseWindow(w, null) ? 1 : -1;
        /// <summary>Records a window's timer interval (seconds, 0 stops it); nothing raises its Timer event (see Session.cs).</summary>
        public static PBInt Timer(PBDouble seconds) => Timer(seconds, PBSessionBase.Current?.ActiveWindow);
        public static PBInt Timer(PBDouble seconds, PBWindow w) { if (w == null) return -1; w.TimerInterval = seconds.Null ? 0 : seconds.Value; return 1; }
        /// <summary>
        /// Only Number and Text are set here. PowerBuilder's PopulateError also fills in the window
        /// or menu, object, event and line of the script that called it.
        /// </summary>
        public static PBInt PopulateError(PBInt number, PBString text)
        {
            var e = PBApplication.CurrentApplication?.Error;
            if (e == null) return -1;
            e.Number = number; e.Text = text; return 1;
        }
        /// <summary>Raises the application's SystemError event with the populated Error object.</summary>
        public static void SignalError() => PBApplication.CurrentApplication?.TriggerEvent("systemerror");

        // ---- printing: the job's text goes to the host ----
        public static PBLong PrintOpen() => PrintOpen("");
        public static PBLong PrintOpen(PBString name) => PBSessionBase.Current.PrintOpen(name.Value ?? "");
        public static PBInt PrintDataWindow(PBLong job, PBDataWindow dw) => PBSessionBase.Current.PrintAppend(job.Value, dw.PrintText()) ? 1 : -1;
        public static PBInt PrintClose(PBLong job) => PBSessionBase.Current.PrintClose(job.Value) ? 1 : -1;
        public static PBInt PrintSetup() => PBSessionBase.Host.PrintSetup() ? 1 : -1;
    }

    /// <summary>PowerScript display formats and date parsing.</summary>
    public static class PBFormat
    {
        public static bool IsDateMask(string f) => Regex.IsMatch(f, "[yYdDhHsS]|[mM]{1,4}");
        /// <summary>Date/time masks: yyyy yy m mm mmm mmmm d dd ddd dddd h hh mm (minutes after h or before s) s ss fff am/pm; case-insensitive.</summary>
        public static string Format(DateTime d, string mask)
        {
            var sb = new StringBuilder();
            string lm = mask.ToLowerInvariant();
            bool afterHour = false;
            for (int i = 0; i < mask.Length;)
            {
                char c = lm[i]; int n = 1;
                while (i + n < mask.Length && lm[i + n] == c) n++;
                string tok = lm.Substring(i, n);
                switch (c)
                {
                    case 'y': sb.Append(n >= 4 ? d.Year.ToString("0000") : (d.Year % 100).ToString("00")); break;
                    case 'm':
                        bool minutes = n <= 2 && (afterHour || Regex.IsMatch(lm.Substring(i + n), @"^[^a-z]*s"));
                        if (minutes) sb.Append(n == 2 ? d.Minute.ToString("00") : d.Minute.ToString());
                        else sb.Append(n == 1 ? d.Month.ToString() : n == 2 ? d.Month.ToString("00")
                            : d.ToString(n == 3 ? "MMM" : "MMMM", CultureInfo.InvariantCulture));
                        break;
                    case 'd': sb.Append(n == 1 ? d.Day.ToString() : n == 2 ? d.Day.ToString("00") : d.ToString(n == 3 ? "ddd" : "dddd", CultureInfo.InvariantCulture)); break;
                    case 'h': sb.Append(lm.Contains("am/pm") ? ((d.Hour + 11) % 12 + 1).ToString(n == 2 ? "00" : "0") : d.Hour.ToString(n == 2 ? "00" : "0")); afterHour = true; break;
                    case 's': sb.Append(n == 2 ? d.Second.ToString("00") : d.Second.ToString()); break;
                    case 'f': sb.Append((d.Millisecond * 1000 + (int)(d.Ticks / 10 % 1000)).ToString("000000").Substring(0, Math.Min(6, n))); break;
                    case 'a' when lm.Substring(i).StartsWith("am/pm"): sb.Append(d.Hour < 12 ? "am" : "pm"); n = 5; break;
                    default: sb.Append(mask, i, n); break;
                }
                i += n;
            }
            return sb.ToString();
        }
        /// <summary>Number masks as .NET custom numeric formats ("0.00", "#,##0", "positive;negative").</summary>
        public static string FormatNumber(decimal v, string mask)
        {
            if (mask.Equals("[general]", StringComparison.OrdinalIgnoreCase)) return v.ToString(CultureInfo.InvariantCulture);
            return v.ToString(mask, CultureInfo.InvariantCulture);
        }
        static readonly Regex dateRe = new Regex(@"^\s*(\d{4})[-/.](\d{1,2})[-/.](\d{1,2})(?:\s+|T|$)(.*)$");
        static readonly Regex compactRe = new Regex(@"^\s*(\d{4})(\d{2})(\d{2})\s*$");
        static readonly Regex timeRe = new Regex(@"^\s*(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.:](\d{1,6}))?)?\s*(am|pm)?\s*$", RegexOptions.IgnoreCase);
        public static bool IsTimeOnly(string s) => ParseTime(s, out _);
        static bool ParseTime(string s, out TimeSpan t)
        {
            t = TimeSpan.Zero;
            var m = timeRe.Match(s);
            if (!m.Success) return false;
            int h = int.Parse(m.Groups[1].Value), mi = int.Parse(m.Groups[2].Value), se = m.Groups[3].Success ? int.Parse(m.Groups[3].Value) : 0;
            if (m.Groups[5].Success) { if (h > 12) return false; h = h % 12 + (m.Groups[5].Value.ToLowerInvariant() == "pm" ? 12 : 0); }
            if (h > 23 || mi > 59 || se > 59) return false;
            long us = m.Groups[4].Success ? long.Parse(m.Groups[4].Value.PadRight(6, '0')) : 0;
            t = new TimeSpan(0, h, mi, se) + TimeSpan.FromTicks(us * 10);
            return true;
        }
        /// <summary>Reads yyyy-mm-dd (or / .), yyyymmdd, either with a time after it, or a time alone (on 1900-01-01).</summary>
        public static bool ParseDateTime(string s, out PBDateTime result)
        {
            result = PBDateTime.NullValue;
            if (s == null) return false;
            if (ParseTime(s, out var t0)) { result = PBDateTime.Base + t0; return true; }
            var m = dateRe.Match(s);
            if (!m.Success) m = compactRe.Match(s);
            if (!m.Success) return false;
            int y = int.Parse(m.Groups[1].Value), mo = int.Parse(m.Groups[2].Value), d = int.Parse(m.Groups[3].Value);
            if (y < 1 || mo < 1 || mo > 12 || d < 1 || d > System.DateTime.DaysInMonth(y, mo)) return false;
            var t = TimeSpan.Zero;
            if (m.Groups.Count > 4 && m.Groups[4].Value.Trim().Length > 0 && !ParseTime(m.Groups[4].Value, out t)) return false;
            result = new DateTime(y, mo, d) + t;
            return true;
        }
    }
}
