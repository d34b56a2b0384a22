// Stand-in for the PowerBuilder .NET runtime: DataWindow definitions (DataObjects) and their syntax, the
// Describe/Modify property language, Create(syntax), GetSQLSelect/SetSQLSelect and Retrieve through the
// transaction of SetTransObject.
//
// A DataObject is found by name (case-insensitive) as the embedded resource "dataobjects/<name>.srd" of any
// loaded assembly (the program embeds its folder dataobjects/). The file, Create(syntax) and
// Describe("datawindow.syntax") share one format, a plain subset of DataWindow source syntax: a sequence of
// kind(attribute=value ...) items; values are bare words, "quoted" ('quoted' too; ~" ~' ~~ ~t ~r ~n
// escapes) or (lists); // starts a comment line.
//   datawindow(k=v ...)         DataWindow properties, Describe("datawindow.k"): header.height, detail.height,
//                               print.documentname, zoom ... (header(height=..) and the other bands also work)
//   table(column=(name=x type=char(10)|decimal(2)|number|long|date|datetime|time [dbname="table.col"]
//                 [values="disp~tdata/..."] [edit.style=edit|ddlb|dddw|checkbox|radiobuttons] [dddw.name=d_x
//                  dddw.displaycolumn=a dddw.datacolumn=b] [initial="0"] [visible=0] [tag="noseek"] ...)
//         ... retrieve="SELECT ... :arg ..." arguments=(("arg", string|number|date|datetime|stringlist|numberlist) ...)
//         sort="col A, col2 D" filter="expr")
//       The SELECT's columns fill the table's columns in order. Its retrieval arguments are written :name and
//       become parameters; a list argument (an array) becomes a parameter list, as in IN (:arr). Those that a
//       Retrieve leaves out are asked of the host (IPBHost.RetrieveArgument: the Retrieve prompt). A column's
//       dbname defaults to the select item at its position when that is a plain table.column.
//   group(level=1 by=("col" ...))  groups, for "for group n" aggregates (rows of a group are adjacent rows
//                               with equal by-values, as after a sort)
//   text(name=x_t text="Header" [band=header]), compute(name=c band=detail|header|trailer.1|summary
//       expression="...") and other named objects: any attributes, read back by Describe("name.attr").
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;

namespace Sybase.PowerBuilder
{
    /// <summary>A named object of a DataWindow (column, compute, text ...) and its attributes.</summary>
    public class DWObject
    {
        public string Kind, Name;
        public readonly Dictionary<string, string> Attrs = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        DWExpr parsed;
        public DWObject(string kind, string name) { Kind = kind; Name = name; }
        public string Attr(string k) => Attrs.TryGetValue(k, out var v) ? v : null;
        /// <summary>The object's expression (a compute's), parsed once per text.</summary>
        public DWExpr Expression(Web.PBDataWindow dw)
        {
            string e = Attr("expression") ?? "";
            if (parsed == null || parsed.Text != e) parsed = DWExpr.Parse(e, dw);
            return parsed;
        }
    }
    public class DWColumn : DWObject
    {
        public PBDataType Type;
        /// <summary>Code table (display value, data value): the values attribute, SetValue.</summary>
        public List<KeyValuePair<string, string>> Values = new List<KeyValuePair<string, string>>();
        public DWColumn(string name, PBDataType type) : base("column", name) { Type = type; }
        public string ColType => Attr("type") ?? (Type == PBDataType.String ? "char(255)" : Type == PBDataType.Long ? "long" : Type == PBDataType.Decimal ? "decimal(2)"
            : Type == PBDataType.Double ? "number" : Type.ToString().ToLowerInvariant());
        public static PBDataType TypeOf(string coltype)
        {
            string t = Regex.Replace(coltype ?? "", @"\(.*", "").Trim().ToLowerInvariant();
            switch (t)
            {
                case "char": case "string": return PBDataType.String;
                case "decimal": case "dec": return PBDataType.Decimal;
                case "long": case "int": case "ulong": return PBDataType.Long;
                case "date": return PBDataType.Date;
                case "datetime": case "timestamp": return PBDataType.DateTime;
                case "time": return PBDataType.Time;
                default: return PBDataType.Double;
            }
        }
    }

    /// <summary>One parsed item: key=value, a bare or quoted value, or a (list).</summary>
    public sealed class DWItem
    {
        public string Key, Value;
        public List<DWItem> List;
        public override string ToString() => Value ?? "(" + string.Join(" ", List.Select(i => i.ToString())) + ")";
    }

    public static class DWSyntax
    {
        /// <summary>The definition of a DataObject (null when there is none).</summary>
        public static string Find(string name)
        {
            string want = "dataobjects/" + name + ".srd";
            foreach (var a in AppDomain.CurrentDomain.GetAssemblies())
            {
                if (a.IsDynamic) continue;
                string res;
                try { res = a.GetManifestResourceNames().FirstOrDefault(r => r.Equals(want, StringComparison.OrdinalIgnoreCase)); }
                catch (NotSupportedException) { continue; }
                if (res == null) continue;
                using (var r = new StreamReader(a.GetManifestResourceStream(res), Encoding.UTF8)) return r.ReadToEnd();
            }
            return null;
        }

        /// <summary>The top-level kind(items) of a syntax; text outside them (release 10; ...) is skipped.</summary>
        public static List<(string kind, List<DWItem> items)> Parse(string s)
        {
            var r = new List<(string, List<DWItem>)>();
            int i = 0;
            while (i < s.Length)
            {
                if (char.IsWhiteSpace(s[i]) || s[i] == ';') { i++; continue; }
                if (s[i] == '/' && i + 1 < s.Length && s[i + 1] == '/') { while (i < s.Length && s[i] != '\n') i++; continue; }
                int st = i;
                while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '.' || s[i] == '_' || s[i] == '$')) i++;
                string kind = s.Substring(st, i - st);
                while (i < s.Length && s[i] == ' ') i++;
                if (kind.Length > 0 && i < s.Length && s[i] == '(') { i++; r.Add((kind.ToLowerInvariant(), Items(s, ref i))); }
                else { while (i < s.Length && s[i] != '\n' && s[i] != ';') i++; }
            }
            return r;
        }
        /// <summary>Items up to the closing parenthesis (i is just past the opening one).</summary>
        public static List<DWItem> Items(string s, ref int i)
        {
            var r = new List<DWItem>();
            while (true)
            {
                while (i < s.Length && (char.IsWhiteSpace(s[i]) || s[i] == ',')) i++;
                if (i >= s.Length) return r;
                if (s[i] == ')') { i++; return r; }
                var item = Value(s, ref i);
                int j = i;
                while (j < s.Length && char.IsWhiteSpace(s[j])) j++;
                if (item.Value != null && j < s.Length && s[j] == '=')
                {
                    i = j + 1;
                    while (i < s.Length && char.IsWhiteSpace(s[i])) i++;
                    var v = Value(s, ref i);
                    v.Key = item.Value.ToLowerInvariant();
                    item = v;
                }
                r.Add(item);
            }
        }
        static DWItem Value(string s, ref int i)
        {
            if (s[i] == '(') { i++; return new DWItem { List = Items(s, ref i) }; }
            if (s[i] == '"' || s[i] == '\'') return new DWItem { Value = Quoted(s, ref i) };
            int st = i, depth = 0;
            for (; i < s.Length && !char.IsWhiteSpace(s[i]) && s[i] != '=' && !(depth == 0 && (s[i] == ')' || s[i] == ',')); i++)
                if (s[i] == '(') depth++; else if (s[i] == ')') depth--;
            if (i == st) i++;
            return new DWItem { Value = s.Substring(st, i - st) };
        }
        public static string Quoted(string s, ref int i)
        {
            char q = s[i++];
            var sb = new StringBuilder();
            for (; i < s.Length && s[i] != q; i++)
                if (s[i] == '~' && i + 1 < s.Length) { i++; sb.Append(s[i] == 't' ? '\t' : s[i] == 'r' ? '\r' : s[i] == 'n' ? '\n' : s[i]); }
                else sb.Append(s[i]);
            i++;
            return sb.ToString();
        }
        public static string Quote(string v) => "\"" + (v ?? "").Replace("~", "~~").Replace("\"", "~\"").Replace("\r", "~r").Replace("\n", "~n") + "\"";

        /// <summary>Splits a Describe/Modify request at blanks outside quotes and parentheses.</summary>
        public static List<string> Split(string s)
        {
            var r = new List<string>(); var sb = new StringBuilder();
            char q = '\0'; int depth = 0;
            foreach (char c in s ?? "")
            {
                if (q != '\0') { if (c == q) q = '\0'; }
                else if (c == '\'' || c == '"') q = c;
                else if (c == '(') depth++;
                else if (c == ')') depth--;
                else if (char.IsWhiteSpace(c) && depth <= 0) { if (sb.Length > 0) r.Add(sb.ToString()); sb.Clear(); continue; }
                sb.Append(c);
            }
            if (sb.Length > 0) r.Add(sb.ToString());
            return r;
        }
    }
}

namespace Sybase.PowerBuilder.Web
{
    public partial class PBDataWindow
    {
        public List<DWObject> Objects { get; private set; } = new List<DWObject>();
        /// <summary>Groups: the by-items of group 1, 2 ...</summary>
        public List<List<string>> Groups { get; private set; } = new List<List<string>>();
        public List<(string name, string type)> Arguments { get; private set; } = new List<(string, string)>();
        bool defined;
        static readonly Dictionary<string, string> Defaults = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            ["processing"] = "0", ["units"] = "0", ["header.height"] = "80", ["detail.height"] = "76", ["summary.height"] = "0",
            ["footer.height"] = "0", ["zoom"] = "100", ["print.preview"] = "no", ["print.preview.rulers"] = "no", ["print.preview.zoom"] = "100",
            ["print.documentname"] = "", ["print.copies"] = "1", ["print.page.range"] = "", ["print.orientation"] = "0", ["grid.lines"] = "0",
            ["verticalscrollposition"] = "0", ["table.select"] = "", ["table.sort"] = "?", ["table.filter"] = "?", ["readonly"] = "no",
        };

        public DWObject FindObject(string name) => Objects.FirstOrDefault(o => o.Name.Equals((name ?? "").Trim(), StringComparison.OrdinalIgnoreCase));

        void Clear()
        {
            Columns = new List<DWColumn>(); Objects = new List<DWObject>(); Groups = new List<List<string>>();
            Arguments = new List<(string, string)>(); props.Clear(); children.Clear(); defined = false; Reset();
        }
        /// <summary>Replaces the definition with a syntax (DataObject file, Create).</summary>
        void ApplySyntax(string syntax)
        {
            Clear();
            foreach (var (kind, items) in DWSyntax.Parse(syntax))
            {
                switch (kind)
                {
                    case "datawindow":
                        foreach (var it in items.Where(x => x.Key != null)) props["datawindow." + it.Key] = it.ToString(); break;
                    case "header": case "detail": case "summary": case "footer":
                        foreach (var it in items.Where(x => x.Key != null)) props["datawindow." + kind + "." + it.Key] = it.ToString(); break;
                    case "table":
                        foreach (var it in items)
                        {
                            if (it.Key == "column" && it.List != null)
                            {
                                var c = new DWColumn("", PBDataType.String);
                                foreach (var a in it.List.Where(x => x.Key != null)) SetAttr(c, a.Key, a.ToString());
                                c.Type = DWColumn.TypeOf(c.Attr("type"));
                                Columns.Add(c); Objects.Add(c);
                            }
                            else if (it.Key == "arguments" && it.List != null)
                                Arguments = it.List.Where(a => a.List != null && a.List.Count > 0).Select(a => (a.List[0].Value, a.List.Count > 1 ? a.List[1].Value : "string")).ToList();
                            else if (it.Key == "retrieve" || it.Key == "select") props["datawindow.table.select"] = it.Value ?? "";
                            else if (it.Key != null) props["datawindow.table." + it.Key] = it.ToString();
                        }
                        break;
                    case "group":
                        var by = items.FirstOrDefault(x => x.Key == "by");
                        Groups.Add(by?.List?.Select(x => x.Value).ToList() ?? new List<string> { by?.Value });
                        break;
                    default:
                        var name = items.FirstOrDefault(x => x.Key == "name")?.Value;
                        var obj = (kind == "column" ? (DWObject)Column(name) ?? Column(items.FirstOrDefault(x => x.Key == "id")?.Value) : null) ?? new DWObject(kind, name ?? "");
                        foreach (var a in items.Where(x => x.Key != null && x.Key != "name")) SetAttr(obj, a.Key, a.ToString());
                        if (!Objects.Contains(obj)) Objects.Add(obj);
                        break;
                }
            }
            var items0 = SelectItems(GetSQLSelect().Value);
            for (int i = 0; i < Columns.Count; i++)
                if (Columns[i].Attr("dbname") == null && i < items0.Count && Regex.IsMatch(items0[i], @"^[\w.""]+$") && items0[i].Contains("."))
                    Columns[i].Attrs["dbname"] = string.Join(".", items0[i].Replace("\"", "").Split('.').Reverse().Take(2).Reverse());
            defined = true;
        }
        static List<string> SelectItems(string sql)
        {
            var m = Regex.Match(sql ?? "", @"^\s*select\s+(distinct\s+)?(.*?)\s+from\s", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success) return new List<string>();
            var r = new List<string>(); int depth = 0, st = 0; string s = m.Groups[2].Value;
            for (int i = 0; i <= s.Length; i++)
                if (i == s.Length || s[i] == ',' && depth == 0) { r.Add(s.Substring(st, i - st).Trim()); st = i + 1; }
                else if (s[i] == '(') depth++; else if (s[i] == ')') depth--;
            return r;
        }
        void SetAttr(DWObject o, string key, string value)
        {
            if (key.Equals("name", StringComparison.OrdinalIgnoreCase)) { o.Name = value; return; }
            if (o is DWColumn c && key.Equals("values", StringComparison.OrdinalIgnoreCase))
            {
                c.Values = value.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries).Select(v => v.Split(new[] { '\t' }, 2))
                    .Select(p => new KeyValuePair<string, string>(p[0], p.Length > 1 ? p[1] : p[0])).ToList();
                return;
            }
            o.Attrs[key] = value;
        }
        static string ValuesText(DWColumn c) => string.Concat(c.Values.Select(kv => kv.Key + "\t" + kv.Value + "/"));

        /// <summary>The definition in the syntax format (Describe("datawindow.syntax")).</summary>
        public string Syntax()
        {
            var sb = new StringBuilder("datawindow(");
            foreach (var kv in props.Where(p => !p.Key.StartsWith("datawindow.table.", StringComparison.OrdinalIgnoreCase)))
                sb.Append(' ').Append(kv.Key.Substring("datawindow.".Length)).Append('=').Append(DWSyntax.Quote(kv.Value));
            sb.Append(" )\ntable(");
            foreach (var c in Columns)
            {
                sb.Append("column=(name=").Append(c.Name);
                if (c.Attr("type") == null) sb.Append(" type=").Append(c.ColType);
                foreach (var a in c.Attrs) sb.Append(' ').Append(a.Key).Append('=').Append(a.Key == "type" ? a.Value : DWSyntax.Quote(a.Value));
                if (c.Values.Count > 0) sb.Append(" values=").Append(DWSyntax.Quote(ValuesText(c)));
                sb.Append(")\n ");
            }
            foreach (var kv in props.Where(p => p.Key.StartsWith("datawindow.table.", StringComparison.OrdinalIgnoreCase)))
                sb.Append(' ').Append(kv.Key.Substring(17).Equals("select", StringComparison.OrdinalIgnoreCase) ? "retrieve" : kv.Key.Substring(17)).Append('=').Append(DWSyntax.Quote(kv.Value));
            if (Arguments.Count > 0) sb.Append(" arguments=(").Append(string.Join(", ", Arguments.Select(a => "(" + DWSyntax.Quote(a.name) + ", " + a.type + ")"))).Append(')');
            sb.Append(" )\n");
            for (int g = 0; g < Groups.Count; g++) sb.Append("group(level=").Append(g + 1).Append(" by=(").Append(string.Join(" ", Groups[g].Select(DWSyntax.Quote))).Append("))\n");
            foreach (var o in Objects.Where(o => !(o is DWColumn)))
            {
                sb.Append(o.Kind).Append("(name=").Append(o.Name);
                foreach (var a in o.Attrs) sb.Append(' ').Append(a.Key).Append('=').Append(DWSyntax.Quote(a.Value));
                sb.Append(")\n");
            }
            return sb.ToString();
        }

        /// <summary>Makes the DataWindow from a syntax; rows and the DataObject name are dropped.</summary>
        public PBInt Create(PBString syntax)
        {
            // This stub returns -1 only when the text holds no kind(...) item at all and accepts
            // any other malformed syntax, while PowerBuilder's Create checks the whole syntax and
            // returns -1 on any error in it.
            if (syntax.Null || DWSyntax.Parse(syntax.Value).Count == 0) return -1;
            dataObject = ""; ApplySyntax(syntax.Value); return 1;
        }

        // ---- Describe ----
        /// <summary>Answers each attribute of the request (separated by blanks), one per line: "!" for an unknown object or
        /// an attribute it does not have, "?" for an unknown DataWindow property or an empty tag.</summary>
        public PBString Describe(PBString request) => string.Join("\n", DWSyntax.Split(request.Value).Select(DescribeOne));
        string DescribeOne(string attr)
        {
            var ev = Regex.Match(attr, @"^evaluate\s*\(\s*(['""])(.*)\1\s*,\s*(\d+)\s*\)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (ev.Success)
            {
                try { return DWExpr.Str(DWExpr.Parse(ev.Groups[2].Value, this).Eval(this, Primary, int.Parse(ev.Groups[3].Value) - 1)) ?? ""; }
                catch (Exception e) when (DWExpr.Failed(e)) { return "!"; }
            }
            string a = attr.ToLowerInvariant();
            if (a.StartsWith("datawindow."))
            {
                string p = a.Substring(11);
                if (p == "column.count") return Columns.Count.ToString();
                if (p == "objects") return string.Join("\t", Objects.Select(o => o.Name));
                if (p == "syntax") return Syntax();
                if (p == "verticalscrollmaximum") return (Primary.Count * (int.TryParse(DescribeOne("datawindow.detail.height"), out int h) ? h : 0)).ToString();
                if (props.TryGetValue(attr, out var pv)) return pv;
                return Defaults.TryGetValue(p, out var d) ? d : "?";
            }
            int dot = attr.IndexOf('.');
            if (dot <= 0) return "!";
            var o = attr.StartsWith("#") ? Column(attr.Substring(0, dot)) : FindObject(attr.Substring(0, dot));
            if (o == null) return "!";
            string k = a.Substring(dot + 1);
            var c = o as DWColumn;
            switch (k)
            {
                case "name": return o.Name;
                case "type": return o.Kind;
                case "id" when c != null: return (Columns.IndexOf(c) + 1).ToString();
                case "coltype" when c != null: return c.ColType;
                case "dbname" when c != null: return c.Attr("dbname") ?? c.Name;
                case "values" when c != null: return ValuesText(c);
                case "edit.style" when c != null: return c.Attr(k) ?? (c.Attr("dddw.name") != null ? "dddw" : "edit");
            }
            var v = o.Attr(k);
            if (v != null) return v;
            switch (k)
            {
                case "band": return o.Kind == "text" ? "header" : "detail";
                case "visible": return "1";
                case "edit.codetable": return "no";
                case "tag": return "?";
                default: return "!";
            }
        }

        // ---- Modify ----
        /// <summary>Runs each statement of the request: create kind(...), destroy [column] name, object.attr=value
        /// (values quoted or bare). Returns "" when done, else the error text.</summary>
        public PBString Modify(PBString request)
        {
            string s = request.Value ?? "";
            int i = 0;
            while (true)
            {
                while (i < s.Length && char.IsWhiteSpace(s[i])) i++;
                if (i >= s.Length) return "";
                var word = Regex.Match(s.Substring(i), @"^(create|destroy)\s+(column\s+)?([\w.#]+)\s*(\()?", RegexOptions.IgnoreCase);
                if (word.Success && word.Groups[1].Value.Equals("create", StringComparison.OrdinalIgnoreCase) && word.Groups[4].Success)
                {
                    i += word.Length;
                    var items = DWSyntax.Items(s, ref i);
                    string kind = word.Groups[3].Value.ToLowerInvariant();
                    var name = items.FirstOrDefault(x => x.Key == "name")?.Value ?? "";
                    var obj = FindObject(name);
                    if (obj != null) Objects.Remove(obj);
                    obj = new DWObject(kind, name);
                    foreach (var it in items.Where(x => x.Key != null && x.Key != "name")) obj.Attrs[it.Key] = it.ToString();
                    Objects.Add(obj);
                    continue;
                }
                if (word.Success && word.Groups[1].Value.Equals("destroy", StringComparison.OrdinalIgnoreCase))
                {
                    i += word.Length - (word.Groups[4].Success ? 1 : 0);
                    var obj = FindObject(word.Groups[3].Value);
                    if (obj == null) return "Line 1 Column " + i + ": object not found (" + word.Groups[3].Value + ")";
                    Objects.Remove(obj);
                    // In this stub, destroying a column also drops the column and its values in
                    // every buffer, with or without the COLUMN keyword, while PowerBuilder drops
                    // the column's data only when COLUMN is given and otherwise removes just the
                    // control.
                    if (obj is DWColumn dc) { int ci = Columns.IndexOf(dc); Columns.RemoveAt(ci); foreach (var r in Primary.Concat(Filtered).Concat(Deleted)) r.RemoveAt(ci); }
                    continue;
                }
                var m = Regex.Match(s.Substring(i), @"^([^\s=]+)\s*=\s*");
                if (!m.Success) return "Line 1 Column " + (i + 1) + ": incorrect syntax.";
                i += m.Length;
                string value;
                if (i < s.Length && (s[i] == '\'' || s[i] == '"')) value = DWSyntax.Quoted(s, ref i);
                else { int st = i; while (i < s.Length && !char.IsWhiteSpace(s[i])) i++; value = s.Substring(st, i - st); }
                string err = SetProperty(m.Groups[1].Value, value);
                if (err != null) return err;
            }
        }
        string SetProperty(string path, string value)
        {
            if (path.StartsWith("datawindow.", StringComparison.OrdinalIgnoreCase))
            {
                string key = "datawindow." + path.Substring(11).ToLowerInvariant();
                if (key == "datawindow.table.select") return SetSQLSelect(value) == 1 ? null : "Bad select";
                props[key] = value;
                return null;
            }
            int dot = path.IndexOf('.');
            var o = dot <= 0 ? null : path.StartsWith("#") ? Column(path.Substring(0, dot)) : FindObject(path.Substring(0, dot));
            if (o == null) return "Line 1 Column 1: unknown object " + path;
            string k = path.Substring(dot + 1).ToLowerInvariant();
            if (k == "expression") { try { DWExpr.Parse(value, this); } catch (Exception e) when (DWExpr.Failed(e)) { return e.Message; } }
            if (k == "type" && o is DWColumn c0) c0.Type = DWColumn.TypeOf(value);
            SetAttr(o, k, value);
            return null;
        }

        // ---- SQL ----
        public PBString GetSQLSelect() => props.TryGetValue("datawindow.table.select", out var s) ? s : "";
        public PBInt SetSQLSelect(PBString sql)
        {
            if (sql.Null || !Regex.IsMatch(sql.Value, @"^\s*select\b", RegexOptions.IgnoreCase)) return -1;
            props["datawindow.table.select"] = sql.Value; return 1;
        }
        /// <summary>
        /// Always returns 1 in this stub and keeps even a null transaction, while PowerBuilder's
        /// SetTransObject returns -1 when it fails.
        /// </summary>
        public PBInt SetTransObject(PBTransaction t) { Transaction = t; return 1; }

        /// <summary>Replaces the rows with those of the SELECT, the arguments bound to its :names (arrays as lists);
        /// the arguments the call leaves out are asked of the user (the Retrieve prompt, through the host).
        /// Then the filter and sort apply and row 1 gets the focus. Returns the rows, -1 on an error (dberror).</summary>
        public PBLong Retrieve(params PBAny[] args)
        {
            var t = Transaction;
            string sql = GetSQLSelect().Value;
            if (t == null || t.Connection == null) return DbError(-1, "Transaction not connected", sql);
            var values = Arguments.Select((a, n) => n < args.Length ? args[n].Value : Prompted(a.name, a.type)).ToList();
            // This stub reaches the database only through SqlClient on the transaction's
            // connection, while PowerBuilder goes through the database interface that the
            // transaction's DBMS property selects.
            var cmd = new SqlCommand { Connection = t.Connection, Transaction = t.Tx };
            var text = new StringBuilder();
            char q = '\0';
            for (int i = 0; i < sql.Length; i++)
            {
                char ch = sql[i];
                if (q != '\0') { if (ch == q) q = '\0'; }
                else if (ch == '\'' || ch == '"') q = ch;
                else if (ch == ':' && i + 1 < sql.Length && (char.IsLetter(sql[i + 1]) || sql[i + 1] == '_'))
                {
                    var m = Regex.Match(sql.Substring(i + 1), @"^\w+");
                    int n = Arguments.FindIndex(a => a.name.Equals(m.Value, StringComparison.OrdinalIgnoreCase));
                    if (n >= 0)
                    {
                        object v = values[n];
                        var list = PBValues.Unwrap(v) is PBArray arr ? arr.Cast<object>().Select(PBValues.Unwrap).ToList() : v as List<object>;
                        var names = new List<string>();
                        foreach (var x in list ?? new List<object> { PBValues.Unwrap(v) })
                        {
                            names.Add("@a" + cmd.Parameters.Count);
                            cmd.Parameters.AddWithValue(names[names.Count - 1], x ?? DBNull.Value);
                        }
                        text.Append(names.Count == 0 ? "NULL" : string.Join(", ", names));
                        i += m.Length;
                        continue;
                    }
                }
                text.Append(ch);
            }
            cmd.CommandText = text.ToString();
            // No retrievestart, retrieverow or retrieveend events are raised in this stub, while
            // PowerBuilder triggers them around and during a Retrieve.
            var rows = new List<DWRow>();
            try
            {
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                    {
                        var row = new DWRow(Columns.Count) { Status = DWRowStatus.NotModified };
                        for (int c = 0; c < Columns.Count && c < r.FieldCount; c++) row.Values[c] = PBValues.FromObject(r.GetValue(c), Columns[c].Type);
                        rows.Add(row);
                    }
            }
            catch (Exception e) when (e is SqlException || e is InvalidOperationException) { return DbError((e as SqlException)?.Number ?? -1, e.Message, cmd.CommandText); }
            Reset();
            Primary.AddRange(rows);
            if (FilterText != null) Filter();
            if (props.ContainsKey("datawindow.table.sort")) Sort();
            if (Primary.Count > 0) { currentRow = 1; Raise("rowfocuschanged", new PBLong(1)); }
            return Primary.Count;
        }
        /// <summary>The user's answer for a retrieval argument, of the argument's type (a list: its values).</summary>
        static object Prompted(string name, string type)
        {
            string text = PBSessionBase.Host.RetrieveArgument(name, type);
            if (text == null) return null;
            bool list = type.EndsWith("list", StringComparison.OrdinalIgnoreCase);
            var t = DWColumn.TypeOf(list ? type.Substring(0, type.Length - 4) : type);
            return list ? text.Split(',').Select(x => PBValues.FromObject(x.Trim(), t).Value).ToList() : PBValues.FromObject(text, t).Value;
        }
        PBLong DbError(int code, string text, string sql)
        {
            object r = Raise("dberror", new PBLong(code), new PBString(text), new PBString(sql), new PBDWBufferValue(PBDWBuffer.Primary), new PBLong(0));
            if (!(r is PBLong l && l.Value == 1)) PBSystemFunctions.MessageBox("DataWindow Error", "Select Error: " + text);
            return -1;
        }
    }
}
