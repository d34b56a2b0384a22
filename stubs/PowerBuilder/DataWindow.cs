// Stand-in for the PowerBuilder .NET runtime: the DataWindow (PBDataWindow, the DataStores of both
// namespaces, PBDataWindowChild, PBDWObject and the Object.* dot notation) over a plain row model: the
// definition's columns (DWColumn) and other objects (DataWindowSyntax.cs), rows with their status (DWRow) in
// the primary, filter and delete buffers, the current row and column, selection and code tables.
// Here: rows and items, current row/column and its events, editing (SetText/AcceptText with itemchanged),
// filter, sort and Find with DataWindow expressions (DataWindowExpr.cs), computed fields, GetChild,
// SaveAs (Text and CSV tab/comma-separated GBK text; Excel as an XML Spreadsheet 2003 file), ImportFile
// (tab-separated GBK text), Print (the report as text to the host), GetFullState/SetFullState.
// A DataWindow without a definition gets a column on its first SetItem.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Sybase.PowerBuilder
{
    public enum DWRowStatus { NotModified, DataModified, New, NewModified }
    public class DWRow
    {
        public IPBValue[] Values;
        public DWRowStatus Status;
        public bool Selected;
        public DWRow(int n) { Values = new IPBValue[n]; }
        public DWRow Copy() => new DWRow(0) { Values = (IPBValue[])Values.Clone(), Status = Status };
        public void RemoveAt(int i) { Values = Values.Where((v, k) => k != i).ToArray(); }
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
            set => dw.Modify(Join(name) + "=" + DWSyntax.Quote(PBValues.ToPBString(value.Value).Value));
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

    public partial class PBDataWindow : PBDragObject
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

        /// <summary>Setting it loads the DataObject's definition (DataWindowSyntax.cs) and drops the rows.</summary>
        public PBString DataObject
        {
            get => dataObject;
            set
            {
                dataObject = value; Clear();
                if (string.IsNullOrEmpty(value.Value)) return;
                var syntax = DWSyntax.Find(value.Value);
                if (syntax != null) ApplySyntax(syntax); else Console.Error.WriteLine("[DataWindow] no DataObject " + value.Value);
            }
        }
        public PBString Title { get; set; }
        public PBBoolean HScrollBar { get; set; }
        public PBBoolean VScrollBar { get; set; }
        public PBBoolean HSplitScroll { get; set; }
        public PBBoolean LiveScroll { get; set; }
        public PBExtObject Object => new PBExtObject(this, "");
        public int ColumnCount => Columns.Count;

        List<DWRow> Buffer(PBDWBuffer b) => b == PBDWBuffer.Delete ? Deleted : b == PBDWBuffer.Filter ? Filtered : Primary;
        /// <summary>The column by name, "#n" or number (1-based); null when there is none.</summary>
        public DWColumn Column(object col)
        {
            object c = PBValues.Unwrap(col);
            if (c == null) return null;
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
            Columns.Add(c); Objects.Add(c);
            foreach (var r in Primary.Concat(Filtered).Concat(Deleted)) Array.Resize(ref r.Values, Columns.Count);
            return c;
        }
        DWRow NewRow()
        {
            var r = new DWRow(Columns.Count) { Status = DWRowStatus.New };
            for (int i = 0; i < Columns.Count; i++) if (Columns[i].Attr("initial") is string init) r.Values[i] = PBValues.FromObject(init, Columns[i].Type);
            return r;
        }
        /// <summary>The value of a cell, or of a computed field on that row (null when the row or column does not exist).</summary>
        public IPBValue Item(long row, object col, PBDWBuffer buffer = PBDWBuffer.Primary)
        {
            var rows = Buffer(buffer); var c = Column(col);
            if (row < 1 || row > rows.Count) return null;
            if (c == null)
            {
                var name = PBValues.Unwrap(col) as string;
                if (FindObject(name)?.Kind != "compute") return null;
                var v = ComputeValue(name, new DWScope(this, rows, (int)row - 1));
                return PBValues.FromObject(v, v is string ? PBDataType.String : v is DateTime ? PBDataType.DateTime : PBDataType.Double);
            }
            int i = Columns.IndexOf(c);
            return rows[(int)row - 1].Values[i] ?? PBValues.FromObject(null, c.Type);
        }
        /// <summary>A compute object's value on a row (null when it has no valid expression).</summary>
        public object ComputeValue(string name, DWScope s)
        {
            try { return FindObject(name)?.Expression(this).Eval(s); } catch (Exception e) when (DWExpr.Failed(e)) { return null; }
        }
        /// <summary>The first and last index of the rows of group level around index (all rows when there is no such group).</summary>
        public (int, int) GroupRange(List<DWRow> rows, int index, int level)
        {
            if (level < 1 || level > Groups.Count || index < 0 || index >= rows.Count) return (0, rows.Count - 1);
            var keys = Groups.Take(level).SelectMany(g => g).Select(k => DWExpr.Parse(k, this)).ToList();
            Func<int, string> key = i => string.Join("\u0001", keys.Select(k => DWExpr.Str(k.Eval(this, rows, i)) ?? "\u0002"));
            string me = key(index);
            int a = index, b = index;
            while (a > 0 && key(a - 1) == me) a--;
            while (b < rows.Count - 1 && key(b + 1) == me) b++;
            return (a, b);
        }
        /// <summary>The display value of a column's value on a row: its code table, or its dddw child's display column.</summary>
        public string LookUpDisplay(string col, List<DWRow> rows, int index)
        {
            var c = Column(col);
            string v = index >= 0 && index < rows.Count ? DWExpr.Str(DWExpr.Val(rows[index].Values[Columns.IndexOf(c)])) : null;
            if (v == null) return "";
            foreach (var kv in c.Values) if (kv.Value == v) return kv.Key;
            if (children.TryGetValue(c.Name, out var ch) && ch.Column(c.Attr("dddw.datacolumn")) is DWColumn data && ch.Column(c.Attr("dddw.displaycolumn")) is DWColumn disp)
                foreach (var r in ch.Primary)
                    if (DWExpr.Str(DWExpr.Val(r.Values[ch.Columns.IndexOf(data)])) == v) return DWExpr.Str(DWExpr.Val(r.Values[ch.Columns.IndexOf(disp)])) ?? "";
            return v;
        }

        // ---- rows ----
        public PBLong RowCount() => Primary.Count;
        public PBLong DeletedCount() => Deleted.Count;
        public PBLong ModifiedCount() => Primary.Concat(Filtered).Count(r => r.Status == DWRowStatus.DataModified || r.Status == DWRowStatus.NewModified);
        /// <summary>Inserts an empty row (initial values) before row (0: at the end); returns its number.</summary>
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
        public PBInt SetItem(PBLong row, PBAny col, PBAny value)
        {
            var c = Column(col);
            if (c == null && col.Value is PBString name && !defined) c = AddColumn(name.Value, value.Value);
            if (c == null || row.Value < 1 || row.Value > Primary.Count) return -1;
            var r = Primary[row.Value - 1];
            r.Values[Columns.IndexOf(c)] = PBValues.FromObject(value.Value, c.Type);
            if (r.Status == DWRowStatus.NotModified) r.Status = DWRowStatus.DataModified;
            else if (r.Status == DWRowStatus.New) r.Status = DWRowStatus.NewModified;
            return 1;
        }
        public PBString GetItemString(PBLong row, PBAny col) => PBValues.ToPBString(Item(row.Value, col.Value));
        public PBDouble GetItemNumber(PBLong row, PBAny col) => (PBDouble)PBValues.FromObject(Item(row.Value, col.Value), PBDataType.Double);
        public PBDecimal GetItemDecimal(PBLong row, PBAny col) => (PBDecimal)PBValues.FromObject(Item(row.Value, col.Value), PBDataType.Decimal);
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
        /// <summary>A page is DWExpr.RowsPerPage rows: the current row moves a page (rowfocuschanged, scrollvertical).</summary>
        public PBInt ScrollNextPage() => ScrollPage(DWExpr.RowsPerPage);
        public PBInt ScrollPriorPage() => ScrollPage(-DWExpr.RowsPerPage);
        PBInt ScrollPage(int by)
        {
            var r = ScrollToRow(currentRow + by);
            Raise("scrollvertical", new PBLong((currentRow - 1) / DWExpr.RowsPerPage * DWExpr.RowsPerPage * (int.TryParse(DescribeOne("datawindow.detail.height"), out int h) ? h : 0)));
            return r;
        }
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
        bool inItemChanged;
        /// <summary>Applies the edit text (a display value of the column's code table becomes its data value):
        /// itemchanged (1 rejects, with itemerror; 2 keeps the old value), then SetItem. Called while itemchanged
        /// runs, it stores the text without raising itemchanged again.</summary>
        public PBInt AcceptText()
        {
            if (pendingText == null || currentRow < 1) return 1;
            var c = Column(currentColumn); string text = pendingText;
            if (c == null) { pendingText = null; return -1; }
            foreach (var kv in c.Values) if (kv.Key == text) { text = kv.Value; break; }
            if (inItemChanged) { pendingText = null; SetItem(currentRow, c.Name, text); return 1; }
            var dwo = new PBDWObject(this, c.Name);
            object r;
            inItemChanged = true;
            try { r = Raise("itemchanged", new PBLong(currentRow), dwo, new PBString(text)); } finally { inItemChanged = false; pendingText = null; }
            int rv = r is PBLong l ? l.Value : 0;
            if (rv == 1) { Raise("itemerror", new PBLong(currentRow), dwo, new PBString(text)); return -1; }
            if (rv == 0) SetItem(currentRow, c.Name, text);
            return 1;
        }
        public PBInt SetRowFocusIndicator(PBRowFocusIndValue how) => 1;

        // ---- code tables and child DataWindows ----
        public PBInt SetValue(PBAny col, PBInt index, PBString value)
        {
            var c = Column(col.Value); if (c == null || value.Null) return -1;
            var parts = value.Value.Split(new[] { '\t' }, 2);
            var kv = new KeyValuePair<string, string>(parts[0], parts.Length > 1 ? parts[1] : parts[0]);
            if (index.Value >= 1 && index.Value <= c.Values.Count) c.Values[index.Value - 1] = kv; else c.Values.Add(kv);
            return 1;
        }
        public PBInt ClearValues(PBAny col) { var c = Column(col.Value); if (c == null) return -1; c.Values.Clear(); return 1; }
        /// <summary>The child DataWindow of a dddw column (its dddw.name DataObject); -1 for another column.</summary>
        public PBInt GetChild(PBString column, ref PBDataWindowChild child)
        {
            var c = Column(column.Value);
            if (c == null) return -1;
            if (!children.TryGetValue(c.Name, out var ch))
            {
                children[c.Name] = ch = new PBDataWindowChild();
                if (c.Attr("dddw.name") is string d) ch.DataObject = d;
            }
            child = ch; return 1;
        }

        // ---- sorting, filtering, finding ----
        public PBInt SetSort(PBString spec)
        {
            if (spec.Null) return -1;
            try { SortKeys(spec.Value); } catch (Exception e) when (DWExpr.Failed(e)) { return -1; }
            props["datawindow.table.sort"] = spec.Value; return 1;
        }
        List<(DWExpr key, bool desc)> SortKeys(string spec) =>
            DWSyntax.Split((spec ?? "").Replace(",", " , ")).Aggregate(new List<List<string>> { new List<string>() }, (l, w) => { if (w == ",") l.Add(new List<string>()); else l.Last().Add(w); return l; })
                .Where(k => k.Count > 0).Select(k =>
                {
                    bool dir = k.Count > 1 && Regex.IsMatch(k.Last(), "^[AaDd]$");
                    return (DWExpr.Parse(string.Join(" ", dir ? k.Take(k.Count - 1) : k), this), dir && k.Last().Equals("D", StringComparison.OrdinalIgnoreCase));
                }).ToList();
        /// <summary>Sorts the primary buffer (stably) by the SetSort specification "expr A|D, ...".</summary>
        public PBInt Sort()
        {
            props.TryGetValue("datawindow.table.sort", out var spec);
            var all = Primary;
            var order = Enumerable.Range(0, all.Count).OrderBy(i => 0);
            try
            {
                foreach (var k in SortKeys(spec))
                {
                    var vals = Enumerable.Range(0, all.Count).Select(i => k.key.Eval(this, all, i)).ToList();
                    order = k.desc ? order.ThenByDescending(i => vals[i], ValueOrder.Instance) : order.ThenBy(i => vals[i], ValueOrder.Instance);
                }
            }
            catch (Exception e) when (DWExpr.Failed(e)) { return -1; }
            var cur = currentRow >= 1 && currentRow <= all.Count ? all[currentRow - 1] : null;
            Primary = order.Select(i => all[i]).ToList();
            if (cur != null) currentRow = Primary.IndexOf(cur) + 1;
            return 1;
        }
        sealed class ValueOrder : IComparer<object>
        {
            public static readonly ValueOrder Instance = new ValueOrder();
            /// <summary>Nulls first, then PBValues.Order.</summary>
            public int Compare(object a, object b) => a == null ? (b == null ? 0 : -1) : b == null ? 1 : PBValues.Order(a, b);
        }
        public PBInt SetFilter(PBString expr)
        {
            if (expr.Null) return -1;
            if (expr.Value.Trim().Length > 0) try { DWExpr.Parse(expr.Value, this); } catch (Exception e) when (DWExpr.Failed(e)) { return -1; }
            props["datawindow.table.filter"] = expr.Value; return 1;
        }
        /// <summary>The filter expression's text; null when there is none.</summary>
        string FilterText => props.TryGetValue("datawindow.table.filter", out var f) && f.Trim().Length > 0 && f != "?" ? f : null;
        /// <summary>Applies the filter to the rows of the primary and filter buffers (rows kept in their order, those
        /// coming back from the filter buffer at the end); the focus goes to row 1 (rowfocuschanged when that is another row).</summary>
        public PBInt Filter()
        {
            var all = Primary.Concat(Filtered).ToList();
            List<bool> keep;
            try
            {
                var e = FilterText is string f ? DWExpr.Parse(f, this) : null;
                keep = Enumerable.Range(0, all.Count).Select(i => e == null || DWExpr.IsTrue(e.Eval(this, all, i))).ToList();
            }
            catch (Exception ex) when (DWExpr.Failed(ex)) { return -1; }
            var cur = currentRow >= 1 && currentRow <= Primary.Count ? Primary[currentRow - 1] : null;
            Primary = all.Where((r, i) => keep[i]).ToList();
            Filtered.Clear(); Filtered.AddRange(all.Where((r, i) => !keep[i]));
            currentRow = Primary.Count > 0 ? 1 : 0;
            if (currentRow == 1 && Primary[0] != cur) Raise("rowfocuschanged", new PBLong(1));
            return 1;
        }
        /// <summary>The first row from start to end (backwards when start > end) where the expression is true; 0 for none, -1 when the expression fails.</summary>
        public PBLong Find(PBString expr, PBLong start, PBLong end)
        {
            try
            {
                var e = DWExpr.Parse(expr.Value, this);
                int a = Math.Max(1, start.Value), b = Math.Min(Primary.Count, end.Value);
                if (start.Value > end.Value) { for (int i = Math.Min(start.Value, Primary.Count); i >= Math.Max(1, end.Value); i--) if (DWExpr.IsTrue(e.Eval(this, Primary, i - 1))) return i; }
                else for (int i = a; i <= b; i++) if (DWExpr.IsTrue(e.Eval(this, Primary, i - 1))) return i;
                return 0;
            }
            catch (Exception ex) when (DWExpr.Failed(ex)) { return -1; }
        }
        /// <summary>Groups and their computed fields are worked out when read, so there is nothing to recalculate.</summary>
        public PBInt GroupCalc() => 1;

        // ---- state, files, printing ----
        static readonly Dictionary<string, (string dataObject, string syntax, List<DWRow>[] rows)> states = new Dictionary<string, (string, string, List<DWRow>[])>();
        /// <summary>The DataWindow's definition and rows as a blob (valid in this process).</summary>
        public PBLong GetFullState(ref PBBlob blob)
        {
            string key = Guid.NewGuid().ToString();
            states[key] = (dataObject.Value, Syntax(), new[] { Primary, Filtered, Deleted }.Select(b => b.Select(r => r.Copy()).ToList()).ToArray());
            blob = new PBBlob(Encoding.ASCII.GetBytes(key));
            return blob.Value.Length;
        }
        public PBLong SetFullState(PBBlob blob)
        {
            if (blob.Null || !states.TryGetValue(Encoding.ASCII.GetString(blob.Value), out var s)) return -1;
            ApplySyntax(s.syntax); dataObject = s.dataObject;
            Primary.AddRange(s.rows[0].Select(r => r.Copy())); Filtered.AddRange(s.rows[1].Select(r => r.Copy())); Deleted.AddRange(s.rows[2].Select(r => r.Copy()));
            currentRow = Primary.Count > 0 ? 1 : 0;
            return 1;
        }
        string Cell(DWRow r, int i) => r.Values[i] == null ? "" : PBValues.ToPBString(r.Values[i]).Value ?? "";
        /// <summary>The report as text: header texts, the detail rows (unless datawindow.detail.height is 0) with the
        /// detail computed fields, the trailer of each group and the summary (texts and computed fields), tab-separated.</summary>
        public string PrintText() => PrintText(i => true);
        string PrintText(Func<int, bool> printed)
        {
            Func<string, IEnumerable<DWObject>> band = b => Objects.Where(o => !(o is DWColumn) && o.Attr("band") == b && o.Attr("visible") != "0");
            var detail = Objects.Where(o => (o is DWColumn || o.Kind == "compute") && (o.Attr("band") ?? "detail") == "detail" && o.Attr("visible") != "0").ToList();
            Func<DWObject, int, string> val = (o, i) => o is DWColumn c ? Cell(Primary[i], Columns.IndexOf(c)) : o.Kind == "compute" ? DWExpr.Str(ComputeValue(o.Name, new DWScope(this, Primary, i))) ?? "" : o.Attr("text") ?? "";
            var sb = new StringBuilder();
            sb.AppendLine(string.Join("\t", detail.Select(o => FindObject(o.Name + "_t")?.Attr("text") ?? o.Name)));
            bool rows = DescribeOne("datawindow.detail.height") != "0";
            for (int i = 0; i < Primary.Count; i++)
            {
                if (!printed(i)) continue;
                if (rows) sb.AppendLine(string.Join("\t", detail.Select(o => val(o, i))));
                for (int g = Groups.Count; g >= 1; g--)
                    if (GroupRange(Primary, i, g).Item2 == i && band("trailer." + g).Any()) sb.AppendLine(string.Join("\t", band("trailer." + g).Select(o => val(o, i))));
            }
            if (band("summary").Any()) sb.AppendLine(string.Join("\t", band("summary").Select(o => val(o, Math.Max(0, Primary.Count - 1)))));
            return sb.ToString();
        }
        /// <summary>Sends the report to the host's printer: the rows of the pages of datawindow.print.page.range
        /// ("1,3-5"; empty: all), datawindow.print.copies times.</summary>
        public PBInt Print()
        {
            var pages = DescribeOne("datawindow.print.page.range").Split(',').Select(p => p.Trim().Split('-')).Where(p => p[0].Length > 0)
                .Select(p => (lo: int.TryParse(p[0], out int a) ? a : 0, hi: int.TryParse(p[p.Length - 1], out int b) ? b : 0)).ToList();
            string text = PrintText(i => pages.Count == 0 || pages.Any(p => i / DWExpr.RowsPerPage + 1 >= p.lo && i / DWExpr.RowsPerPage + 1 <= p.hi));
            int copies = Math.Max(1, int.TryParse(DescribeOne("datawindow.print.copies"), out int n) ? n : 1);
            PBSessionBase.Host.Print(DescribeOne("datawindow.print.documentname") is string d && d.Length > 0 ? d : dataObject.Value ?? "", string.Concat(Enumerable.Repeat(text, copies)));
            return 1;
        }
        /// <summary>Asks for a file name (host); its extension picks the type: .xls Excel, .csv CSV, else Text (with headers).</summary>
        public PBInt SaveAs()
        {
            PBString path = "", file = "";
            if (PBSystemFunctions.GetFileSaveName("Save As", ref path, ref file, "xls", "Excel Files (*.xls),*.xls,Text Files (*.txt),*.txt,CSV Files (*.csv),*.csv") != 1) return -1;
            string ext = Path.GetExtension(path.Value ?? "").ToLowerInvariant();
            return SaveAs(path, new PBSaveAsTypeValue(ext == ".xls" ? PBSaveAsType.Excel : ext == ".csv" ? PBSaveAsType.CSV : PBSaveAsType.Text), true);
        }
        /// <summary>Writes the columns of the primary rows, with a line of column names when headers: Text tab-separated and
        /// CSV comma-separated GBK text, Excel an XML Spreadsheet 2003 workbook (UTF-8; text, number and date cells).</summary>
        public PBInt SaveAs(PBString file, PBSaveAsTypeValue type, PBBoolean headers)
        {
            var sb = new StringBuilder();
            if (type.Value == PBSaveAsType.Excel)
            {
                Func<string, string> x = v => System.Security.SecurityElement.Escape(v);
                sb.Append("<?xml version=\"1.0\" encoding=\"utf-8\"?>\n<?mso-application progid=\"Excel.Sheet\"?>\n<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\">\n<Worksheet ss:Name=\"Sheet1\"><Table>\n");
                if ((bool)headers) sb.Append("<Row>").Append(string.Concat(Columns.Select(c => "<Cell><Data ss:Type=\"String\">" + x(c.Name) + "</Data></Cell>"))).Append("</Row>\n");
                foreach (var r in Primary)
                    sb.Append("<Row>").Append(string.Concat(Columns.Select((c, i) => PBValues.IsNull(r.Values[i]) ? "<Cell/>"
                        : "<Cell><Data ss:Type=\"" + (c.Type == PBDataType.String ? "String\">" + x(Cell(r, i)) : c.Type == PBDataType.Date || c.Type == PBDataType.DateTime || c.Type == PBDataType.Time
                            ? "DateTime\">" + PBValues.ToDateTime(r.Values[i]).Value.ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture) : "Number\">" + Cell(r, i)) + "</Data></Cell>"))).Append("</Row>\n");
                sb.Append("</Table></Worksheet>\n</Workbook>\n");
            }
            else
            {
                string sep = type.Value == PBSaveAsType.CSV ? "," : "\t";
                Func<string, string> f = v => sep == "," && (v.Contains(",") || v.Contains("\"")) ? "\"" + v.Replace("\"", "\"\"") + "\"" : v;
                if ((bool)headers) sb.Append(string.Join(sep, Columns.Select(c => f(c.Name)))).Append("\r\n");
                foreach (var r in Primary) sb.Append(string.Join(sep, Columns.Select((c, i) => f(Cell(r, i))))).Append("\r\n");
            }
            try { File.WriteAllText(file.Value, sb.ToString(), type.Value == PBSaveAsType.Excel ? new UTF8Encoding(false) : PBSystemFunctions.Ansi); return 1; }
            catch (Exception e) when (e is IOException || e is UnauthorizedAccessException || e is ArgumentException) { return -1; }
        }
        /// <summary>Appends the tab-separated lines of a GBK text file (no name: the host's open dialog) as new rows, cells
        /// to the columns in order; returns the rows added, -1 when the file can't be read.</summary>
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
                var cells = line.Split('\t');
                for (int i = Columns.Count; i < cells.Length && !defined; i++) AddColumn("column" + (i + 1), cells[i]);
                var r = NewRow(); r.Status = DWRowStatus.NewModified;
                for (int i = 0; i < cells.Length && i < Columns.Count; i++) r.Values[i] = PBValues.FromObject(cells[i], Columns[i].Type);
                Primary.Add(r); n++;
            }
            if (currentRow == 0 && Primary.Count > 0) currentRow = 1;
            return n;
        }

        // ---- events ----
        public event PBM_EventHandler_dwn_iildw ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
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
