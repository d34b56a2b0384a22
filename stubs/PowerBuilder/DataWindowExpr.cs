// Stand-in for the PowerBuilder .NET runtime: DataWindow expressions, as SetFilter, Find, SetSort keys,
// computed fields (compute objects) and Describe("Evaluate('expr', row)") use them. Parsed once into
// closures, evaluated on a row of a list of rows. An expression that is not valid, or fails on the values
// it meets, makes Filter/Find/Sort return -1, a computed field null and Evaluate "!" (DWExpr.Failed).
// len, upper, lower, trim, lefttrim, righttrim, left, right, mid, pos, replace, space, isnumber and mod are
// PowerScript's (PBSystemFunctions).
//   Operators: or, and, not; = <> != < > <= >=, like (% and _, case-sensitive), in (...), between .. and ..
//   (each with not); + - * / ^ (+ joins strings); ( ). Literals: numbers, 'text' or "text" (~ escapes), true, false.
//   Names: columns (by name or #n), compute objects (their expression, evaluated on the same row).
//   Functions: if, isnull, isnumber, isdate, len, upper, lower, trim, lefttrim, righttrim, left, right, mid, pos,
//   replace, space, fill, string(x[, format]), number, real, dec, long, integer, int, abs, round, truncate, ceiling,
//   mod, sign, date, datetime, time, today, now, year, month, day, hour, minute, second, daysafter, relativedate,
//   getrow, currentrow, rowcount, page, pagecount (DWExpr.RowsPerPage rows a page; page() is the page of the row
//   evaluated), describe, lookupdisplay(col);
//   aggregates sum, count, avg, max, min, first, last (x [for group n | for all | for page] [distinct]).
// Values are CLR values: string, double, DateTime (dates at midnight, times on 1900-01-01), bool, null.
// Null follows SQL: arithmetic and comparisons with null give null, which is not true.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using static Sybase.PowerBuilder.PBValues;
using PBDataWindow = Sybase.PowerBuilder.Web.PBDataWindow;

namespace Sybase.PowerBuilder
{
    /// <summary>Where an expression is evaluated: row Index (0-based) of Rows of a DataWindow.</summary>
    public sealed class DWScope
    {
        public PBDataWindow Dw; public List<DWRow> Rows; public int Index;
        public DWScope(PBDataWindow dw, List<DWRow> rows, int index) { Dw = dw; Rows = rows; Index = index; }
    }

    public sealed class DWExpr
    {
        /// <summary>
        /// A page here is a fixed block of 50 rows. PowerBuilder instead paginates by layout: how
        /// many rows a page holds depends on band heights and the print or display area, so it
        /// varies between DataWindows and pages.
        /// </summary>
        public const int RowsPerPage = 50;
        public readonly string Text;
        readonly Func<DWScope, object> eval;
        DWExpr(string text, Func<DWScope, object> f) { Text = text; eval = f; }
        public object Eval(DWScope s) => eval(s);
        public object Eval(PBDataWindow dw, List<DWRow> rows, int index) => eval(new DWScope(dw, rows, index));
        public static bool IsTrue(object v) => v is bool b && b;
        /// <summary>An exception of parsing (FormatException) or of evaluating an expression on the values it meets
        /// (a bad argument, an overflow, a missing argument): the expression fails, as in PowerBuilder.</summary>
        public static bool Failed(Exception e) =>
            e is FormatException || e is ArgumentException || e is OverflowException || e is InvalidCastException || e is IndexOutOfRangeException;

        /// <summary>Parses an expression of the DataWindow; FormatException when it is not valid.</summary>
        public static DWExpr Parse(string text, PBDataWindow dw)
        {
            var p = new Parser(text ?? "", dw);
            var f = p.Or();
            if (p.Peek != null) throw new FormatException("Expression is not valid: " + text);
            return new DWExpr(text, f);
        }

        // ---- values ----
        public static object Val(object o)
        {
            o = Unwrap(o);
            switch (o)
            {
                case null: return null;
                case string _: case bool _: case DateTime _: return o;
                case TimeSpan t: return PBDateTime.Base + t;
                default: return Convert.ToDouble(o, CultureInfo.InvariantCulture);
            }
        }
        public static string Str(object v) =>
            v == null ? null : v is double d ? d.ToString("0.##########", CultureInfo.InvariantCulture) : v is bool b ? (b ? "true" : "false")
            : ToPBString(v).Value;
        static DateTime? Dt(object v)
        {
            if (v == null) return null;
            if (v is DateTime d) return d;
            var p = ToDateTime(v);
            return p.Null ? (DateTime?)null : p.Value;
        }
        static object Cmp(object a, object b, Func<int, bool> t) => a == null || b == null ? null : (object)t(Order(a, b));
        static object Like(object a, object pat)
        {
            if (a == null || pat == null) return null;
            var re = "^" + string.Concat(Str(pat).Select(ch => ch == '%' ? ".*" : ch == '_' ? "." : Regex.Escape(ch.ToString()))) + "$";
            return Regex.IsMatch(Str(a), re, RegexOptions.Singleline);
        }

        // ---- the parser ----
        sealed class Parser
        {
            readonly List<string> toks = new List<string>();
            readonly List<bool> quoted = new List<bool>();
            readonly PBDataWindow dw;
            int at;
            static readonly HashSet<string> Aggregates = new HashSet<string> { "sum", "count", "avg", "max", "min", "first", "last" };

            public Parser(string s, PBDataWindow dw)
            {
                this.dw = dw;
                for (int i = 0; i < s.Length;)
                {
                    char c = s[i];
                    if (char.IsWhiteSpace(c)) { i++; continue; }
                    if (c == '\'' || c == '"')
                    {
                        toks.Add(DWSyntax.Quoted(s, ref i)); quoted.Add(true);
                        if (i > s.Length) throw new FormatException("Unterminated string in: " + s);
                        continue;
                    }
                    int st = i;
                    if (char.IsDigit(c) || c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1]))
                        while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    else if (char.IsLetter(c) || c == '_' || c == '#' || c == '$')
                        while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$')) i++;
                    else if (i + 1 < s.Length && (s.Substring(i, 2) == "<>" || s.Substring(i, 2) == "<=" || s.Substring(i, 2) == ">=" || s.Substring(i, 2) == "!=")) i += 2;
                    else i++;
                    toks.Add(s.Substring(st, i - st)); quoted.Add(false);
                }
            }
            public string Peek => at < toks.Count && !quoted[at] ? toks[at] : at < toks.Count ? "'" : null;
            bool Is(string w, int ahead = 0) => at + ahead < toks.Count && !quoted[at + ahead] && string.Equals(toks[at + ahead], w, StringComparison.OrdinalIgnoreCase);
            bool Eat(string w) { if (!Is(w)) return false; at++; return true; }
            void Expect(string w) { if (!Eat(w)) throw new FormatException("Expected " + w + " in the expression"); }
            string Next() => at < toks.Count ? toks[at++] : throw new FormatException("Expression ends too early");

            public Func<DWScope, object> Or()
            {
                var l = And();
                while (Eat("or")) { var a = l; var b = And(); l = s => { var x = a(s); if (IsTrue(x)) return true; var y = b(s); return IsTrue(y) ? true : x == null || y == null ? null : (object)false; }; }
                return l;
            }
            Func<DWScope, object> And()
            {
                var l = Not();
                while (Eat("and")) { var a = l; var b = Not(); l = s => { var x = a(s); if (x is bool xb && !xb) return false; var y = b(s); return y is bool yb && !yb ? false : x == null || y == null ? null : (object)true; }; }
                return l;
            }
            Func<DWScope, object> Not()
            {
                if (!Eat("not")) return Comparison();
                var e = Not();
                return s => e(s) is bool b ? !b : (object)null;
            }
            Func<DWScope, object> Comparison()
            {
                var l = Additive();
                bool neg = Is("not") && (Is("like", 1) || Is("in", 1) || Is("between", 1));
                if (neg) at++;
                Func<DWScope, object> r = null;
                if (Eat("like")) { var p = Additive(); r = s => Like(l(s), p(s)); }
                else if (Eat("in"))
                {
                    Expect("("); var list = new List<Func<DWScope, object>> { Additive() };
                    while (Eat(",")) list.Add(Additive());
                    Expect(")");
                    r = s => { var v = l(s); if (v == null) return null; return list.Any(f => IsTrue(Cmp(v, f(s), c => c == 0))); };
                }
                else if (Eat("between"))
                {
                    var lo = Additive(); Expect("and"); var hi = Additive();
                    r = s => { var v = l(s); var a = Cmp(v, lo(s), c => c >= 0); var b = Cmp(v, hi(s), c => c <= 0); return a == null || b == null ? null : (object)(IsTrue(a) && IsTrue(b)); };
                }
                if (r != null) return neg ? s => r(s) is bool b ? !b : (object)null : r;
                foreach (var op in new[] { "=", "<>", "!=", "<=", ">=", "<", ">" })
                    if (Eat(op))
                    {
                        var rt = Additive();
                        Func<int, bool> t = op == "=" ? c => c == 0 : op == "<>" || op == "!=" ? c => c != 0 : op == "<=" ? c => c <= 0
                            : op == ">=" ? (Func<int, bool>)(c => c >= 0) : op == "<" ? c => c < 0 : c => c > 0;
                        return s => Cmp(l(s), rt(s), t);
                    }
                return l;
            }
            Func<DWScope, object> Additive()
            {
                var l = Term();
                while (Is("+") || Is("-"))
                {
                    bool plus = toks[at++] == "+"; var a = l; var b = Term();
                    l = s =>
                    {
                        var x = a(s); var y = b(s);
                        if (x == null || y == null) return null;
                        if (plus && (x is string || y is string)) return Str(x) + Str(y);
                        if (x is DateTime dx && !(y is DateTime)) return dx.AddDays(plus ? ToDouble(y) : -ToDouble(y));
                        return plus ? ToDouble(x) + ToDouble(y) : ToDouble(x) - ToDouble(y);
                    };
                }
                return l;
            }
            Func<DWScope, object> Term()
            {
                var l = Power();
                while (Is("*") || Is("/"))
                {
                    bool mul = toks[at++] == "*"; var a = l; var b = Power();
                    l = s => { var x = a(s); var y = b(s); if (x == null || y == null) return null; return mul ? ToDouble(x) * ToDouble(y) : ToDouble(y) == 0 ? null : (object)(ToDouble(x) / ToDouble(y)); };
                }
                return l;
            }
            Func<DWScope, object> Power()
            {
                var l = Unary();
                if (!Eat("^")) return l;
                var r = Power();
                return s => { var x = l(s); var y = r(s); return x == null || y == null ? null : (object)Math.Pow(ToDouble(x), ToDouble(y)); };
            }
            Func<DWScope, object> Unary()
            {
                if (Eat("-")) { var e = Unary(); return s => { var v = e(s); return v == null ? null : (object)(-ToDouble(v)); }; }
                if (Eat("+")) return Unary();
                return Primary();
            }
            Func<DWScope, object> Primary()
            {
                bool literal = at < toks.Count && quoted[at];
                string t = Next();
                if (literal) return s => t;
                if (t == "(") { var e = Or(); Expect(")"); return e; }
                if (char.IsDigit(t[0]) || t[0] == '.')
                {
                    double d = double.Parse(t, CultureInfo.InvariantCulture);
                    return s => d;
                }
                if (!(char.IsLetter(t[0]) || t[0] == '_' || t[0] == '#' || t[0] == '$')) throw new FormatException("Unexpected " + t + " in the expression");
                string name = t.ToLowerInvariant();
                if (Eat("(")) return Call(name);
                if (name == "true") return s => true;
                if (name == "false") return s => false;
                return Name(t);
            }
            Func<DWScope, object> Name(string t)
            {
                var col = dw.Column(t);
                if (col != null)
                {
                    int i = dw.Columns.IndexOf(col);
                    return s => s.Index >= 0 && s.Index < s.Rows.Count ? Val(s.Rows[s.Index].Values[i]) : null;
                }
                if (dw.FindObject(t)?.Kind == "compute") return s => s.Dw.ComputeValue(t, s);
                throw new FormatException("Unknown name " + t + " in the expression");
            }
            List<Func<DWScope, object>> Args()
            {
                var a = new List<Func<DWScope, object>>();
                if (Eat(")")) return a;
                do a.Add(Or()); while (Eat(","));
                Expect(")");
                return a;
            }
            Func<DWScope, object> Call(string f)
            {
                if (Aggregates.Contains(f)) return Aggregate(f);
                if (f == "lookupdisplay")
                {
                    string c = Next(); Expect(")");
                    if (dw.Column(c) == null) throw new FormatException("Unknown column " + c);
                    return s => s.Dw.LookUpDisplay(c, s.Rows, s.Index);
                }
                var a = Args();
                Func<int, DWScope, object> A = (i, s) => i < a.Count ? a[i](s) : null;
                if (f == "if") return s => IsTrue(A(0, s)) ? A(1, s) : A(2, s);
                if (f == "isnull") return s => A(0, s) == null;
                var fn = Function(f, a.Count);
                return s =>
                {
                    var v = a.Select(x => x(s)).ToArray();
                    return fn(s, v);
                };
            }
            Func<DWScope, object> Aggregate(string f)
            {
                var e = Or();
                string over = "all"; int level = 0; bool distinct = false;
                if (Eat("for"))
                {
                    if (Eat("group")) { over = "group"; if (!int.TryParse(Next(), NumberStyles.None, CultureInfo.InvariantCulture, out level)) throw new FormatException("Expected a group level in the expression"); }
                    else if (Eat("page")) over = "page";
                    else { Expect("all"); }
                }
                if (Eat("distinct")) distinct = true;
                Expect(")");
                return s =>
                {
                    // For "for page", the range is the fixed 50-row block holding the evaluated
                    // row, for example rows 50 to 99 for index 73. PowerBuilder instead aggregates
                    // over the rows actually shown on that page, which depends on the layout.
                    var (from, to) = over == "group" ? s.Dw.GroupRange(s.Rows, s.Index, level)
                        : over == "page" ? (s.Index / RowsPerPage * RowsPerPage, Math.Min(s.Rows.Count, (s.Index / RowsPerPage + 1) * RowsPerPage) - 1) : (0, s.Rows.Count - 1);
                    var vals = new List<object>();
                    for (int i = from; i <= to; i++) vals.Add(e(new DWScope(s.Dw, s.Rows, i)));
                    if (f == "first") return vals.FirstOrDefault();
                    if (f == "last") return vals.LastOrDefault();
                    var nn = vals.Where(v => v != null);
                    if (distinct) nn = nn.Distinct();
                    var l = nn.ToList();
                    switch (f)
                    {
                        case "count": return (double)l.Count;
                        case "sum": return l.Count == 0 ? null : (object)l.Sum(ToDouble);
                        case "avg": return l.Count == 0 ? null : (object)l.Average(ToDouble);
                        default:
                            if (l.Count == 0) return null;
                            var best = l[0];
                            foreach (var v in l.Skip(1)) if (IsTrue(Cmp(v, best, c => f == "max" ? c > 0 : c < 0))) best = v;
                            return best;
                    }
                };
            }
            static Func<DWScope, object[], object> Function(string f, int n)
            {
                Func<object[], bool> anyNull = v => v.Any(x => x == null);
                Func<Func<object[], object>, Func<DWScope, object[], object>> strict = g => (s, v) => anyNull(v) ? null : g(v);
                Func<object, PBLong> L = x => (int)ToDouble(x);
                switch (f)
                {
                    case "isnumber": return (s, v) => v[0] != null && (bool)PBSystemFunctions.IsNumber(Str(v[0]));
                    case "isdate": return (s, v) => v[0] != null && (v[0] is DateTime || (bool)PBSystemFunctions.IsDate(Str(v[0])));
                    case "len": return strict(v => (double)PBSystemFunctions.Len(Str(v[0])).Value);
                    case "upper": return strict(v => PBSystemFunctions.Upper(Str(v[0])).Value);
                    case "lower": return strict(v => PBSystemFunctions.Lower(Str(v[0])).Value);
                    case "trim": return strict(v => PBSystemFunctions.Trim(Str(v[0])).Value);
                    case "lefttrim": return strict(v => PBSystemFunctions.LeftTrim(Str(v[0])).Value);
                    case "righttrim": return strict(v => PBSystemFunctions.RightTrim(Str(v[0])).Value);
                    case "left": return strict(v => PBSystemFunctions.Left(Str(v[0]), L(v[1])).Value);
                    case "right": return strict(v => PBSystemFunctions.Right(Str(v[0]), L(v[1])).Value);
                    case "mid": return strict(v => (v.Length > 2 ? PBSystemFunctions.Mid(Str(v[0]), L(v[1]), L(v[2])) : PBSystemFunctions.Mid(Str(v[0]), L(v[1]))).Value);
                    case "pos": return strict(v => (double)(v.Length > 2 ? PBSystemFunctions.Pos(Str(v[0]), Str(v[1]), L(v[2])) : PBSystemFunctions.Pos(Str(v[0]), Str(v[1]))).Value);
                    case "replace": return strict(v => PBSystemFunctions.Replace(Str(v[0]), L(v[1]), L(v[2]), Str(v[3])).Value);
                    case "space": return strict(v => PBSystemFunctions.Space(L(v[0])).Value);
                    case "fill": return strict(v => { var x = Str(v[0]); int k = (int)ToDouble(v[1]); var sb = new StringBuilder(); while (sb.Length < k && x.Length > 0) sb.Append(x); return sb.ToString().Substring(0, Math.Min(k, sb.Length)); });
                    case "string": return (s, v) => v[0] == null ? null : v.Length > 1 && v[1] != null ? PBSystemFunctions.String(new PBAny(v[0] is double d ? (object)new PBDecimal((decimal)d) : v[0]), Str(v[1])).Value : Str(v[0]);
                    case "number": case "real": case "dec": return strict(v => ToDouble(v[0]));
                    case "long": case "integer": return strict(v => Math.Truncate(ToDouble(v[0])));
                    case "int": return strict(v => Math.Floor(ToDouble(v[0])));
                    case "abs": return strict(v => Math.Abs(ToDouble(v[0])));
                    case "sign": return strict(v => (double)Math.Sign(ToDouble(v[0])));
                    case "ceiling": return strict(v => Math.Ceiling(ToDouble(v[0])));
                    case "round": return strict(v => Math.Round(ToDouble(v[0]), v.Length > 1 ? (int)ToDouble(v[1]) : 0, MidpointRounding.AwayFromZero));
                    case "truncate": return strict(v => { double p = Math.Pow(10, v.Length > 1 ? ToDouble(v[1]) : 0); return Math.Truncate(ToDouble(v[0]) * p) / p; });
                    case "mod": return strict(v => ToDouble(v[1]) == 0 ? null : (object)PBSystemFunctions.Mod(ToDouble(v[0]), ToDouble(v[1])).Value);
                    case "date": return strict(v => Dt(v[0])?.Date);
                    case "datetime": return strict(v => v.Length > 1 ? Dt(v[0])?.Date + Dt(v[1])?.TimeOfDay : Dt(v[0]));
                    case "time": return strict(v => Dt(v[0]) is DateTime d ? PBDateTime.Base + d.TimeOfDay : (object)null);
                    case "today": return (s, v) => DateTime.Today;
                    case "now": return (s, v) => PBDateTime.Base + DateTime.Now.TimeOfDay;
                    case "year": return strict(v => (double?)Dt(v[0])?.Year);
                    case "month": return strict(v => (double?)Dt(v[0])?.Month);
                    case "day": return strict(v => (double?)Dt(v[0])?.Day);
                    case "hour": return strict(v => (double?)Dt(v[0])?.Hour);
                    case "minute": return strict(v => (double?)Dt(v[0])?.Minute);
                    case "second": return strict(v => (double?)Dt(v[0])?.Second);
                    case "daysafter": return strict(v => (double?)(Dt(v[1])?.Date - Dt(v[0])?.Date)?.Days);
                    case "relativedate": return strict(v => Dt(v[0])?.AddDays(ToDouble(v[1])));
                    case "getrow": return (s, v) => (double)(s.Index + 1);
                    case "currentrow": return (s, v) => (double)(long)s.Dw.GetRow();
                    case "rowcount": return (s, v) => (double)s.Rows.Count;
                    // Gives the 1-based block number, Index / 50 + 1, so row index 73 is page 2.
                    // PowerBuilder returns the page the row falls on in the rendered layout.
                    case "page": return (s, v) => (double)(s.Index / RowsPerPage + 1);
                    // Counts pages as the row count divided by 50 and rounded up, with at least 1,
                    // so 101 rows give 3 and no rows give 1. PowerBuilder's count depends on the
                    // rendered layout, not on a fixed row count.
                    case "pagecount": return (s, v) => (double)Math.Max(1, (s.Rows.Count + RowsPerPage - 1) / RowsPerPage);
                    case "describe": return (s, v) => v[0] == null ? null : s.Dw.Describe(Str(v[0])).Value;
                }
                throw new FormatException("Unknown function " + f + " in the expression");
            }
        }
    }
}
