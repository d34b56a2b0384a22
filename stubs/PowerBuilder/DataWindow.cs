// Stand-in for the PowerBuilder .NET runtime: the DataWindow (PBDataWindow, the DataStores of both
// namespaces, PBDataWindowChild, PBDWObject) over an in-memory row model: named, typed columns
// (DWColumn), rows with their status (DWRow) in the primary, filter and delete buffers, the current
// row and column, selection, code tables, and the properties that Modify sets and Describe reads.
// Working now: InsertRow, DeleteRow, SetItem, GetItem*, RowCount and the counts, GetRow/SetRow/
// ScrollToRow (with the rowfocus events), SetColumn, SetText/AcceptText (itemchanged), Reset, RowsCopy,
// RowsMove, SelectRow, Sort on column names, SaveAs, ImportFile (tab-separated), GetFullState/SetFullState.
// Not yet (a later helper): DataObject definitions (columns, SELECT), Retrieve and Update through SQL,
// filter/find expressions, Evaluate in Describe; until then Retrieve and Update return -1, Filter keeps
// every row and Find finds none. A DataWindow without a definition gets a column on its first SetItem.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Sybase.PowerBuilder
{
    public class DWColumn
    {
        public string Name, DbName;
        public PBDataType Type;
        /// <summary>Code table (display value, data value) set by SetValue.</summary>
        public List<KeyValuePair<string, string>> Values = new List<KeyValuePair<string, string>>();
        public DWColumn(string name, PBDataType type) { Name = name; Type = type; }
    }
    public enum DWRowStatus { NotModified, DataModified, New, NewModified }
    public class DWRow
    {
        public IPBValue[] Values, Original;
        public DWRowStatus Status;
        public bool Selected;
        public DWRow(int n) { Values = new IPBValue[n]; Original = new IPBValue[n]; }
        public DWRow Copy() => new DWRow(0) { Values = (IPBValue[])Values.Clone(), Original = (IPBValue[])Original.Clone(), Status = Status };
    }

    /// <summary>Dot notation on a DataWindow (dw.Object.datawindow.column.count, dw.Object.col[row]).</summary>
    public class PBExtObject : PBPowerObject
    {
        protected readonly Web.PBDataWindow dw;
        protected readonly string path;
        public PBExtObject(Web.PBDataWindow owner, string path) { dw = owner; this.path = path; }
        string Join(PBString name) => path.Length == 0 ? name.Value : path + "." + name.Value;
        /// <summary>final: the property's value (Describe); otherwise the next step of the path.</summary>
        public virtual PBAny this[PBString name, PBBoolean final] => (bool)final ? new PBAny(dw.Describe(Join(name))) : new PBAny(new PBExtObject(dw, Join(name)));
        public PBAny this[PBString name]
        {
            get => this[name, true];
            set => dw.Modify(Join(name) + "='" + PBValues.ToPBString(value.Value).Value + "'");
        }
        public PBAny this[PBString column, PBLong buffer, PBUnboundedLongArray rows]
        {
            get => new PBAny(dw.Item(rows[1].Value, column.Value, (PBDWBuffer)buffer.Value - 1));
            set => dw.SetItem(rows[1], column, value);
        }
        public PBAny this[PBString column, PBLong buffer, PBUnboundedLongArray rows, PBBoolean final] => this[column, buffer, rows];
        public PBAny this[PBString column, PBLong buffer, PBLong row] { get => this[column, buffer, new PBUnboundedLongArray(row)]; set => this[column, buffer, new PBUnboundedLongArray(row)] = value; }
        public PBAny this[PBString column, PBLong buffer, PBLong row, PBBoolean final] => this[column, buffer, row];
    }
    /// <summary>An object of a DataWindow (a column, a text ...), as events receive it.</summary>
    public class PBDWObject : PBExtObject
    {
        public PBDWObject(Web.PBDataWindow owner, string name) : base(owner, name) { }
        public PBString Name => path;
        public override PBAny this[PBString name, PBBoolean final] =>
            (bool)final && name.Value.Equals("name", StringComparison.OrdinalIgnoreCase) ? new PBAny(Name) : base[name, final];
    }

    public class PBDataStore : Web.PBDataWindow { }
    public class PBDataWindowChild : Web.PBDataWindow { }
}

namespace Sybase.PowerBuilder.Web
{
    public class PBDataStore : Sybase.PowerBuilder.PBDataStore { }

    public class PBDataWindow : PBDragObject
    {
        // ---- the model ----
        public List<DWColumn> Columns { get; private set; } = new List<DWColumn>();
        public List<DWRow> Primary { get; private set; } = new List<DWRow>();
        public readonly List<DWRow> Filtered = new List<DWRow>(), Deleted = new List<DWRow>();
        readonly Dictionary<string, string> props = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly Dictionary<string, PBDataWindowChild> children = new Dictionary<string, PBDataWindowChild>(StringComparer.OrdinalIgnoreCase);
        int currentRow, currentColumn = 1;
        string pendingText;
        PBString dataObject = "";
        public PBTransaction Transaction { get; private set; }

        public PBString DataObject { get => dataObject; set { dataObject = value; Columns = new List<DWColumn>(); props.Clear(); Reset(); } }
        public PBString Title { get; set; }
        public PBBoolean HScrollBar { get; set; }
        public PBBoolean VScrollBar { get; set; }
        public PBBoolean HSplitScroll { get; set; }
        public PBBoolean LiveScroll { get; set; }
        public PBBoolean ControlMenu { get; set; }
        public PBBoolean TitleBar { get; set; }
        public PBExtObject Object => new PBExtObject(this, "");
        public int ColumnCount => Columns.Count;

        List<DWRow> Buffer(PBDWBuffer b) => b == PBDWBuffer.Delete ? Deleted : b == PBDWBuffer.Filter ? Filtered : Primary;
        /// <summary>The column by name or by number (1-based); null when there is none.</summary>
        public DWColumn Column(object col)
        {
            object c = PBValues.Unwrap(col);
            if (c is string s) return Columns.FirstOrDefault(k => k.Name.Equals(s.Trim(), StringComparison.OrdinalIgnoreCase))
                ?? (s.StartsWith("#") && int.TryParse(s.Substring(1), out int n) ? Column(n) : null);
            int i = (int)PBValues.ToDouble(c);
            return i >= 1 && i <= Columns.Count ? Columns[i - 1] : null;
        }
        DWColumn AddColumn(string name, object value)
        {
            var v = PBValues.Unwrap(value);
            var t = value is IPBValue p && !(value is PBAny) ? PBValues.DataTypeOf(p.GetType()) : v is string ? PBDataType.String : v is DateTime ? PBDataType.DateTime : v == null ? PBDataType.String : PBDataType.Double;
            if (t == PBDataType.Int || t == PBDataType.UInt || t == PBDataType.ULong) t = PBDataType.Long;
            var c = new DWColumn(name, t);
            Columns.Add(c);
            foreach (var r in Primary.Concat(Filtered).Concat(Deleted)) { Array.Resize(ref r.Values, Columns.Count); Array.Resize(ref r.Original, Columns.Count); }
            return c;
        }
        DWRow NewRow() => new DWRow(Columns.Count) { Status = DWRowStatus.New };
        /// <summary>The value of a cell (null when the row or column does not exist).</summary>
        public IPBValue Item(long row, object col, PBDWBuffer buffer = PBDWBuffer.Primary, bool original = false)
        {
            var rows = Buffer(buffer); var c = Column(col);
            if (c == null || row < 1 || row > rows.Count) return null;
            int i = Columns.IndexOf(c);
            return (original ? rows[(int)row - 1].Original[i] : rows[(int)row - 1].Values[i]) ?? PBValues.FromObject(null, c.Type);
        }

        // ---- rows ----
        public PBLong RowCount() => Primary.Count;
        public PBLong FilteredCount() => Filtered.Count;
        public PBLong DeletedCount() => Deleted.Count;
        public PBLong ModifiedCount() => Primary.Concat(Filtered).Count(r => r.Status == DWRowStatus.DataModified || r.Status == DWRowStatus.NewModified);
        /// <summary>Inserts an empty row before row (0: at the end); returns its number.</summary>
        public PBLong InsertRow(PBLong row)
        {
            int at = row.Value <= 0 || row.Value > Primary.Count ? Primary.Count : row.Value - 1;
            Primary.Insert(at, NewRow());
            if (currentRow == 0) currentRow = 1; else if (at < currentRow) currentRow++;
            return at + 1;
        }
        /// <summary>Moves a row (0: the current one) to the delete buffer; new rows are dropped.</summary>
        public PBInt DeleteRow(PBLong row)
        {
            int r = row.Value == 0 ? currentRow : row.Value;
            if (r < 1 || r > Primary.Count) return -1;
            var d = Primary[r - 1]; Primary.RemoveAt(r - 1);
            if (d.Status != DWRowStatus.New && d.Status != DWRowStatus.NewModified) Deleted.Add(d);
            if (currentRow > Primary.Count || r < currentRow) currentRow = Math.Max(Primary.Count == 0 ? 0 : 1, currentRow - 1);
            return 1;
        }
        public PBInt Reset() { Primary.Clear(); Filtered.Clear(); Deleted.Clear(); currentRow = 0; pendingText = null; return 1; }
        public PBInt ResetUpdate()
        {
            Deleted.Clear();
            foreach (var r in Primary.Concat(Filtered)) { r.Status = DWRowStatus.NotModified; r.Original = (IPBValue[])r.Values.Clone(); }
            return 1;
        }
        public PBInt SetItem(PBLong row, PBAny col, PBAny value)
        {
            var c = Column(col);
            if (c == null && col.Value is PBString name && !props.ContainsKey("datawindow.table.select")) c = AddColumn(name.Value, value.Value);
            if (c == null || row.Value < 1 || row.Value > Primary.Count) return -1;
            var r = Primary[row.Value - 1];
            r.Values[Columns.IndexOf(c)] = PBValues.FromObject(value.Value, c.Type);
            if (r.Status == DWRowStatus.NotModified) r.Status = DWRowStatus.DataModified;
            else if (r.Status == DWRowStatus.New) r.Status = DWRowStatus.NewModified;
            return 1;
        }
        public PBString GetItemString(PBLong row, PBAny col) => PBValues.ToPBString(Item(row.Value, col.Value));
        public PBString GetItemString(PBLong row, PBAny col, PBDWBufferValue buffer, PBBoolean original) => PBValues.ToPBString(Item(row.Value, col.Value, buffer.Value, (bool)original));
        public PBDouble GetItemNumber(PBLong row, PBAny col) => (PBDouble)new PBAny(Item(row.Value, col.Value));
        public PBDecimal GetItemDecimal(PBLong row, PBAny col) => (PBDecimal)new PBAny(Item(row.Value, col.Value));
        public PBDate GetItemDate(PBLong row, PBAny col) => (PBDate)PBValues.ToDateTime(Item(row.Value, col.Value));
        public PBTime GetItemTime(PBLong row, PBAny col) => (PBTime)PBValues.ToDateTime(Item(row.Value, col.Value));
        public PBDateTime GetItemDateTime(PBLong row, PBAny col) => PBValues.ToDateTime(Item(row.Value, col.Value));

        /// <summary>Copies rows start..end of a buffer into another DataWindow before row before (past the end: appended), as new rows.</summary>
        public PBInt RowsCopy(PBLong start, PBLong end, PBDWBufferValue from, PBDataWindow target, PBLong before, PBDWBufferValue to) => Rows(false, start, end, from, target, before, to);
        public PBInt RowsMove(PBLong start, PBLong end, PBDWBufferValue from, PBDataWindow target, PBLong before, PBDWBufferValue to) => Rows(true, start, end, from, target, before, to);
        PBInt Rows(bool move, PBLong start, PBLong end, PBDWBufferValue from, PBDataWindow target, PBLong before, PBDWBufferValue to)
        {
            var src = Buffer(from.Value);
            int s = Math.Max(1, start.Value), e = Math.Min(src.Count, end.Value);
            if (target == null || s > e) return -1;
            foreach (var c in Columns) if (target.Column(c.Name) == null) target.AddColumn(c.Name, PBValues.FromObject(null, c.Type));
            var rows = src.GetRange(s - 1, e - s + 1);
            var dst = target.Buffer(to.Value);
            int at = Math.Min(Math.Max(0, before.Value - 1), dst.Count);
            dst.InsertRange(at, rows.Select(r =>
            {
                var n = target.NewRow(); n.Status = move && target == this ? r.Status : DWRowStatus.NewModified;
                for (int i = 0; i < Columns.Count; i++) n.Values[target.Columns.IndexOf(target.Column(Columns[i].Name))] = r.Values[i];
                return n;
            }).ToList());
            if (move) { src.RemoveRange(s - 1, e - s + 1); if (currentRow > Primary.Count) currentRow = Primary.Count; }
            if (target.currentRow == 0 && target.Primary.Count > 0) target.currentRow = 1;
            return 1;
        }

        // ---- current row and column, selection, editing ----
        public PBLong GetRow() => currentRow;
        public PBInt SetRow(PBLong row)
        {
            if (row.Value < 1 || row.Value > Primary.Count) return -1;
            if (row.Value == currentRow) return 1;
            if (Raise("rowfocuschanging", new PBLong(currentRow), row) is PBLong r && r.Value == 1) return -1;
            currentRow = row.Value; pendingText = null;
            Raise("rowfocuschanged", row);
            return 1;
        }
        /// <summary>Makes a row current, clamped to the rows there are (0 or a huge number: the first or the last).</summary>
        public PBInt ScrollToRow(PBLong row) => Primary.Count == 0 ? (PBInt)(-1) : SetRow(Math.Max(1, Math.Min(Primary.Count, row.Value)));
        public PBInt ScrollNextPage() => 1;
        public PBInt ScrollPriorPage() => 1;
        public PBInt GetColumn() => currentColumn;
        public PBString GetColumnName() => Column(currentColumn)?.Name ?? "";
        public PBInt SetColumn(PBAny col) { var c = Column(col.Value); if (c == null) return -1; currentColumn = Columns.IndexOf(c) + 1; pendingText = null; return 1; }
        public PBInt SelectRow(PBLong row, PBBoolean select)
        {
            if (row.Value == 0) { foreach (var r in Primary) r.Selected = (bool)select; return 1; }
            if (row.Value < 1 || row.Value > Primary.Count) return -1;
            Primary[row.Value - 1].Selected = (bool)select; return 1;
        }
        public PBBoolean IsSelected(PBLong row) => row.Value >= 1 && row.Value <= Primary.Count && Primary[row.Value - 1].Selected;
        public PBLong GetSelectedRow(PBLong after) { for (int i = Math.Max(0, after.Value); i < Primary.Count; i++) if (Primary[i].Selected) return i + 1; return 0; }
        /// <summary>Puts text in the edit of the current cell (AcceptText applies it).</summary>
        public PBInt SetText(PBString text) { pendingText = text.Value; return 1; }
        public PBString GetText() => pendingText ?? GetItemString(currentRow, currentColumn).Value ?? "";
        /// <summary>Applies the edit text: itemchanged (1 rejects, with itemerror; 2 keeps the old value), then SetItem.</summary>
        public PBInt AcceptText()
        {
            if (pendingText == null || currentRow < 1) return 1;
            var c = Column(currentColumn); string text = pendingText; pendingText = null;
            if (c == null) return -1;
            var dwo = new PBDWObject(this, c.Name);
            object r = Raise("itemchanged", new PBLong(currentRow), dwo, new PBString(text));
            int rv = r is PBLong l ? l.Value : 0;
            if (rv == 1) { Raise("itemerror", new PBLong(currentRow), dwo, new PBString(text)); return -1; }
            if (rv == 0) SetItem(currentRow, c.Name, text);
            return 1;
        }
        public PBInt SetRowFocusIndicator(PBRowFocusIndValue how) => 1;

        // ---- code tables ----
        public PBInt SetValue(PBAny col, PBInt index, PBString value)
        {
            var c = Column(col.Value); if (c == null || value.Null) return -1;
            var parts = value.Value.Split(new[] { '\t' }, 2);
            var kv = new KeyValuePair<string, string>(parts[0], parts.Length > 1 ? parts[1] : parts[0]);
            if (index.Value >= 1 && index.Value <= c.Values.Count) c.Values[index.Value - 1] = kv; else c.Values.Add(kv);
            return 1;
        }
        public PBString GetValue(PBAny col, PBInt index)
        {
            var c = Column(col.Value);
            return c == null || index.Value < 1 || index.Value > c.Values.Count ? PBString.NullValue : c.Values[index.Value - 1].Key + "\t" + c.Values[index.Value - 1].Value;
        }
        public PBInt ClearValues(PBAny col) { var c = Column(col.Value); if (c == null) return -1; c.Values.Clear(); return 1; }

        // ---- sorting and filtering ----
        public PBInt SetSort(PBString spec) { props["datawindow.table.sort"] = spec.Value ?? ""; return 1; }
        /// <summary>Sorts the primary buffer by the "column A|D, ..." specification of SetSort.</summary>
        public PBInt Sort()
        {
            props.TryGetValue("datawindow.table.sort", out var spec);
            var keys = (spec ?? "").Split(',').Select(k => k.Trim().Split(' ')).Where(k => k[0].Length > 0)
                .Select(k => (col: Column(k[0]), desc: k.Length > 1 && k[k.Length - 1].StartsWith("D", StringComparison.OrdinalIgnoreCase))).ToList();
            if (keys.Any(k => k.col == null)) return -1;
            var sorted = Primary.OrderBy(r => 0);
            foreach (var k in keys)
            {
                int i = Columns.IndexOf(k.col);
                Func<DWRow, object> key = r => PBValues.Unwrap(r.Values[i]);
                sorted = k.desc ? sorted.ThenByDescending(key, Comparer.Instance) : sorted.ThenBy(key, Comparer.Instance);
            }
            Primary = sorted.ToList();
            return 1;
        }
        class Comparer : IComparer<object>
        {
            public static readonly Comparer Instance = new Comparer();
            public int Compare(object a, object b) => a == null ? (b == null ? 0 : -1) : b == null ? 1
                : (bool)PBValues.Compare(a, b, c => c < 0) ? -1 : (bool)PBValues.Compare(a, b, c => c > 0) ? 1 : 0;
        }
        public PBInt SetFilter(PBString expr) { props["datawindow.table.filter"] = expr.Value ?? ""; return 1; }
        /// <summary>Applies the filter: rows of the filter buffer come back; expressions are not evaluated yet (every row passes).</summary>
        public PBInt Filter() { Primary.AddRange(Filtered); Filtered.Clear(); return 1; }
        /// <summary>The first row from start to end matching the expression: expressions are not evaluated yet, so 0.</summary>
        public PBLong Find(PBString expr, PBLong start, PBLong end) => 0;
        public PBInt GroupCalc() => 1;

        // ---- Describe / Modify ----
        /// <summary>Answers each attribute of the request (separated by blanks), one per line: "!" when unknown.</summary>
        public PBString Describe(PBString request) =>
            string.Join("\n", Regex.Matches(request.Value ?? "", @"\S*\([^)]*\)\S*|\S+").Cast<Match>().Select(m => DescribeOne(m.Value)));
        string DescribeOne(string attr)
        {
            string a = attr.ToLowerInvariant();
            if (a == "datawindow.column.count") return Columns.Count.ToString();
            if (a == "datawindow.objects") return string.Join("\t", Columns.Select(c => c.Name));
            if (props.TryGetValue(attr, out var v)) return v;
            int dot = attr.IndexOf('.');
            var c = dot > 0 ? Column(attr.Substring(0, dot)) : null;
            if (c == null) return "!";
            switch (a.Substring(dot + 1))
            {
                case "name": return c.Name;
                case "type": return "column";
                case "id": return (Columns.IndexOf(c) + 1).ToString();
                case "dbname": return c.DbName ?? c.Name;
                case "coltype": return c.Type == PBDataType.String ? "char(255)" : c.Type == PBDataType.Long ? "long" : c.Type.ToString().ToLowerInvariant();
                case "values": return string.Join("/", c.Values.Select(kv => kv.Key + "\t" + kv.Value));
            }
            return props.TryGetValue(c.Name + attr.Substring(dot), out v) ? v : "?";
        }
        /// <summary>Stores each attribute=value of the request (values may be quoted) for Describe; returns "" on success.</summary>
        public PBString Modify(PBString request)
        {
            foreach (Match m in Regex.Matches(request.Value ?? "", @"([^\s=]+)\s*=\s*('(?:[^'~]|~.)*'|""(?:[^""~]|~.)*""|\S+)"))
            {
                string v = m.Groups[2].Value;
                if (v.Length >= 2 && (v[0] == '\'' || v[0] == '"')) v = v.Substring(1, v.Length - 2);
                string key = m.Groups[1].Value;
                var c = key.StartsWith("#") ? Column(key.Substring(0, key.IndexOf('.') > 0 ? key.IndexOf('.') : key.Length)) : null;
                props[c != null ? c.Name + key.Substring(key.IndexOf('.')) : key] = v;
            }
            return "";
        }
        public PBString GetSQLSelect() => props.TryGetValue("datawindow.table.select", out var s) ? s : "";
        public PBInt SetSQLSelect(PBString sql) { props["datawindow.table.select"] = sql.Value ?? ""; return 1; }
        /// <summary>Keeps the syntax for Describe("datawindow.syntax"); building columns from it is not done yet.</summary>
        public PBInt Create(PBString syntax) { props["datawindow.syntax"] = syntax.Value ?? ""; return 1; }
        public PBInt GetChild(PBString column, ref PBDataWindowChild child)
        {
            if (!children.TryGetValue(column.Value ?? "", out var c)) children[column.Value ?? ""] = c = new PBDataWindowChild();
            child = c; return 1;
        }

        // ---- database (through the transaction: not yet) ----
        public PBInt SetTransObject(PBTransaction t) { Transaction = t; return 1; }
        public PBLong Retrieve(params PBAny[] args) => -1;
        public PBInt Update() => -1;
        public PBInt Update(PBBoolean accept, PBBoolean resetFlags) => -1;

        // ---- state, files, printing ----
        static readonly Dictionary<string, PBDataWindow> states = new Dictionary<string, PBDataWindow>();
        /// <summary>The DataWindow's state as a blob (valid in this process).</summary>
        public PBLong GetFullState(ref PBBlob blob)
        {
            var copy = new PBDataWindow { dataObject = dataObject, Columns = Columns.ToList() };
            foreach (var kv in props) copy.props[kv.Key] = kv.Value;
            copy.Primary.AddRange(Primary.Select(r => r.Copy())); copy.Filtered.AddRange(Filtered.Select(r => r.Copy())); copy.Deleted.AddRange(Deleted.Select(r => r.Copy()));
            string key = Guid.NewGuid().ToString();
            states[key] = copy;
            blob = new PBBlob(Encoding.ASCII.GetBytes(key));
            return blob.Value.Length;
        }
        public PBLong SetFullState(PBBlob blob)
        {
            if (blob.Null || !states.TryGetValue(Encoding.ASCII.GetString(blob.Value), out var s)) return -1;
            dataObject = s.dataObject; Columns = s.Columns.ToList();
            props.Clear(); foreach (var kv in s.props) props[kv.Key] = kv.Value;
            Reset();
            Primary.AddRange(s.Primary.Select(r => r.Copy())); Filtered.AddRange(s.Filtered.Select(r => r.Copy())); Deleted.AddRange(s.Deleted.Select(r => r.Copy()));
            currentRow = Primary.Count > 0 ? 1 : 0;
            return 1;
        }
        /// <summary>The rows as text: a header of column names, then one line per row, separated by the separator.</summary>
        public string PrintText(string sep = "\t", bool header = true)
        {
            Func<IPBValue, string> cell = v => PBValues.ToPBString(v).Value ?? "";
            var sb = new StringBuilder();
            if (header) sb.AppendLine(string.Join(sep, Columns.Select(c => c.Name)));
            foreach (var r in Primary) sb.AppendLine(string.Join(sep, r.Values.Select(v => sep == "," ? "\"" + cell(v).Replace("\"", "\"\"") + "\"" : cell(v))));
            return sb.ToString();
        }
        /// <summary>Sends the rows to the host's printer.</summary>
        public PBInt Print() { PBSessionBase.Host.Print(dataObject.Value ?? "", PrintText()); return 1; }
        public PBInt Print(PBBoolean canceldialog) => Print();
        /// <summary>Asks for a file name (host), then saves as tab-separated text with headers.</summary>
        public PBInt SaveAs()
        {
            PBString path = "", file = "";
            if (PBSystemFunctions.GetFileSaveName("Save As", ref path, ref file, "txt", "Text Files (*.txt),*.txt") != 1) return -1;
            return SaveAs(path, new PBSaveAsTypeValue(PBSaveAsType.Text), true);
        }
        /// <summary>Writes the rows (GBK text): CSV comma-separated, Text and Excel tab-separated.</summary>
        public PBInt SaveAs(PBString file, PBSaveAsTypeValue type, PBBoolean headers)
        {
            try { File.WriteAllText(file.Value, PrintText(type.Value == PBSaveAsType.CSV ? "," : "\t", (bool)headers), PBSystemFunctions.Ansi); return 1; }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException) { return -1; }
        }
        /// <summary>Appends the tab-separated lines of a file (no name: the host's open dialog) as rows; returns the rows added.</summary>
        public PBLong ImportFile(PBString file, params PBAny[] args)
        {
            string name = file.Value;
            if (string.IsNullOrEmpty(name))
            {
                PBString path = "", f = "";
                if (PBSystemFunctions.GetFileOpenName("Import", ref path, ref f, "txt", "Text Files (*.txt),*.txt") != 1) return -1;
                name = path.Value;
            }
            if (!File.Exists(name)) return -1;
            int n = 0;
            foreach (var line in File.ReadAllLines(name, PBSystemFunctions.Ansi).Where(l => l.Length > 0))
            {
                int row = InsertRow(0).Value; n++;
                var cells = line.Split('\t');
                for (int i = 0; i < cells.Length; i++)
                {
                    if (Column(i + 1) == null) AddColumn("column" + (i + 1), cells[i]);
                    SetItem(row, i + 1, cells[i]);
                }
                Primary[(int)row - 1].Status = DWRowStatus.NewModified;
            }
            return n;
        }

        // ---- events ----
        public event PBM_EventHandler_dwn_iildw ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public event PBM_EventHandler_dwn_iildw DoubleClickedEvent { add => Hook("doubleclicked", value); remove => Unhook("doubleclicked", value); }
        public event PBM_EventHandler_dwn_iildw RButtonDownEvent { add => Hook("rbuttondown", value); remove => Unhook("rbuttondown", value); }
        public event PBM_EventHandler_dwn_ldws ItemChangedEvent { add => Hook("itemchanged", value); remove => Unhook("itemchanged", value); }
        public event PBM_EventHandler_dwn_ldws ItemErrorEvent { add => Hook("itemerror", value); remove => Unhook("itemerror", value); }
        public event PBM_EventHandler_dwn_ldws EditChangedEvent { add => Hook("editchanged", value); remove => Unhook("editchanged", value); }
        public event PBM_EventHandler_l RowFocusChangedEvent { add => Hook("rowfocuschanged", value); remove => Unhook("rowfocuschanged", value); }
        public event PBM_EventHandler_ll RowFocusChangingEvent { add => Hook("rowfocuschanging", value); remove => Unhook("rowfocuschanging", value); }
        public event PBM_EventHandler_l ScrollVerticalEvent { add => Hook("scrollvertical", value); remove => Unhook("scrollvertical", value); }
        public event PBM_EventHandler_dwn_error DBErrorEvent { add => Hook("dberror", value); remove => Unhook("dberror", value); }
        public event PBErrorHandler_4s ErrorEvent { add => Hook("error", value); remove => Unhook("error", value); }
        public virtual PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo) => 0;
        public virtual PBLong doubleclicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo) => 0;
        public virtual PBLong rbuttondown(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo) => 0;
        public virtual PBLong itemchanged(PBLong row, PBDWObject dwo, PBString data) => 0;
        public virtual PBLong itemerror(PBLong row, PBDWObject dwo, PBString data) => 0;
        public virtual PBLong editchanged(PBLong row, PBDWObject dwo, PBString data) => 0;
        public virtual PBLong rowfocuschanged(PBLong currentrow) => 0;
        public virtual PBLong rowfocuschanging(PBLong currentrow, PBLong newrow) => 0;
        public virtual PBLong scrollvertical(PBLong scrollpos) => 0;
        public virtual PBLong dberror(PBLong sqldbcode, PBString sqlerrtext, PBString sqlsyntax, PBDWBufferValue buffer, PBLong row) => 0;
        public virtual void error(PBUInt errornumber, PBString errortext, PBString errorwindowmenu, PBString errorobject, PBString errorscript, PBUInt errorline, ref PBExceptionActionValue action, ref PBAny returnvalue) { }

        // ---- playing the user (for hosts) ----
        /// <summary>The user clicks a cell: clicked (with the column object), then the row and column become current.</summary>
        public void UserClick(long row, string column, bool doubleClick = false)
        {
            var s = PBSessionBase.Current;
            s.Fire(this, doubleClick ? "doubleclicked" : "clicked", new PBInt(0), new PBInt(0), new PBLong(row), new PBDWObject(this, column ?? ""));
            s.Guard(() => { if (row >= 1) SetRow((PBLong)row); if (column != null) SetColumn(column); });
        }
        /// <summary>The user types text into a cell and leaves it: the cell becomes current, then AcceptText.</summary>
        public void UserEdit(long row, string column, string text) =>
            PBSessionBase.Current.Guard(() => { SetRow((PBLong)row); SetColumn(column); SetText(text); AcceptText(); });
    }
}
