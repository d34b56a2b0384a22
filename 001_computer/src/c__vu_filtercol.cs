/*
 * Edits a list of filter conditions, one row per column of another DataWindow, and turns them into
 * a single filter expression. of_init appends a condition row for a given column and loads that
 * column's distinct values into the shared "coldata" drop-down child, using of_getitem to read
 * each value as a string together with its display text. The clicked and editchanged events narrow
 * the shared drop-down to the current row's column and to the text typed so far. of_getfilstr
 * joins all rows, in row order, into one expression, and itemchanged posts ue_getfilstr to the
 * parent after any edit. of_init must run for at least one column before of_getfilstr can return
 * anything but an empty string.
 */
using System;
using Sybase.PowerBuilder;

[PBGroup("vu_filtercol", PBGroupType.Visual, "c:\\311\\filter.pbl")]
[PBFieldInfoCollection("Width", 2350, typeof(PBInt), "Height", 148, typeof(PBInt), "DataObject", "d_dwfilter", typeof(PBString), "Border", false, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean))]
public partial class c__vu_filtercol : Sybase.PowerBuilder.Web.PBDataWindow {

    [PBNoImplement()]
    [PBEvent("ue_keydown"), PBEventToken(PBEventTokens.pbm_dwnkey)]
    public virtual Sybase.PowerBuilder.PBLong ue_keydown(PBKeyCodeValue key, PBULong keyflags)  {
        return PBLong.NullValue;
    }

    [PBEvent("ue_keyenter"), PBEventToken(PBEventTokens.pbm_dwnprocessenter)]
    public virtual Sybase.PowerBuilder.PBLong ue_keyenter()  {
        // When Enter is processed, a message built from the numbers 256 and 9 and a zero long is
        // sent to this control's own handle, and the event returns 1.
        Sybase.PowerBuilder.Web.PBSystemFunctions.Send(Sybase.PowerBuilder.Web.PBSystemFunctions.Handle(this), new PBUInt(256), new PBLong(9), Sybase.PowerBuilder.PBSystemFunctions.Long(new PBInt(0),new PBInt(0)));
        return new PBInt(1);
    }


    /// <summary>
    /// Appends one condition row for as_colname, with defaults "=", "and", "(" and ")", then merges
    /// every value of that column in adw_dw into the "coldata" child, one child row per distinct
    /// value. It can be called again for other columns, because child rows carry their column name
    /// in "colname".
    /// </summary>
    [PBFunction("of_init", new string[] { "datawindow", "string" }, Sybase.PowerBuilder.PBModifier.PUBLIC, Sybase.PowerBuilder.PBFunctionType.Function)]
    public virtual void of_init(Sybase.PowerBuilder.Web.PBDataWindow adw_dw, PBString as_colname)  {
        Sybase.PowerBuilder.PBString ls_colText = PBString.DefaultValue;
        PBString ls_coltype = PBString.DefaultValue;
        PBString ls_display = PBString.DefaultValue;
        PBLong ll_rows = PBLong.DefaultValue;
        PBLong ll_row = PBLong.DefaultValue;
        PBLong ll_found = PBLong.DefaultValue;
        Sybase.PowerBuilder.PBDataWindowChild ldwc_dwc = (Sybase.PowerBuilder.PBDataWindowChild)((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.PBSessionBase.GetCurrentSession()).CreateInstance(typeof(Sybase.PowerBuilder.PBDataWindowChild));
        ll_row = this.InsertRow(new PBInt(0));
        // Describe returns "!" when the column has no "_t" header text object, so the column's tag
        // is used as the caption instead.
        ls_colText = Sybase.PowerBuilder.PBSystemFunctions.Trim(adw_dw.Describe(as_colname + new PBString("_t.text")));
        if (new PBBoolean(Sybase.PowerBuilder.PBSystemFunctions.IsNull(ls_colText) || ls_colText == new PBString("!"))){
            ls_colText = Sybase.PowerBuilder.PBSystemFunctions.Trim(adw_dw.Describe(as_colname + new PBString(".tag")));
        }
        ls_coltype = adw_dw.Describe(as_colname + new PBString(".coltype"));
        // Sized types are reduced to their base name so that of_getitem and of_getfilstr can
        // compare exact strings, for example "char(20)" becomes "char" and "decimal(2)" becomes
        // "dec".
        if (new PBBoolean((Sybase.PowerBuilder.PBSystemFunctions.Match(ls_coltype, new PBString("^char"))))){
            ls_coltype = new PBString("char");
        }
        if (new PBBoolean((Sybase.PowerBuilder.PBSystemFunctions.Match(ls_coltype, new PBString("^dec"))))){
            ls_coltype = new PBString("dec");
        }
        PBUnboundedLongArray lla_row = new PBUnboundedLongArray(new PBLong[] { ll_row });
        this.Object[new PBString("colname"), new PBUInt(1), lla_row] = as_colname;
        this.Object[new PBString("colcname"), new PBUInt(1), lla_row] = ls_colText;
        this.Object[new PBString("coltype"), new PBUInt(1), lla_row] = ls_coltype;
        this.Object[new PBString("operator"), new PBUInt(1), lla_row] = new PBString("=");
        this.Object[new PBString("operator1"), new PBUInt(1), lla_row] = new PBString("and");
        this.Object[new PBString("le"), new PBUInt(1), lla_row] = new PBString("(");
        this.Object[new PBString("ri"), new PBUInt(1), lla_row] = new PBString(")");
        // Computed columns get a condition row but no drop-down values.
        if (new PBBoolean((adw_dw.Describe(as_colname + new PBString(".type")) == new PBString("compute")))){
            return;
        }
        this.GetChild(new PBString("coldata"), ref ldwc_dwc);
        ll_rows = adw_dw.RowCount();
        if (new PBBoolean((ll_rows <= new PBInt(0)))){
            return;
        }
        ll_row = new PBInt(1);    
        // Visits each source row in order, 1 to RowCount.
        while (ll_row <= ll_rows) {
            ls_colText = of_getitem(adw_dw, as_colname, ls_coltype, ll_row, ref ls_display);
            // An empty child has nothing to search, so the first value always creates a row.
            if (new PBBoolean((ldwc_dwc.RowCount() == new PBInt(0)))){
                ll_found = ldwc_dwc.InsertRow(new PBInt(0));
            }
            else {
                // The search matches on the value text alone, and a hit reuses that child row, so
                // repeated values collapse into a single drop-down entry.
                ll_found = ldwc_dwc.Find(new PBString("coldata=\'") + ls_colText + new PBString("\'"), new PBInt(1), ldwc_dwc.RowCount());
            }
            if (new PBBoolean((ll_found <= new PBInt(0)))){
                ll_found = ldwc_dwc.InsertRow(new PBInt(0));
            }
            ldwc_dwc.SetItem(ll_found, new PBString("coldata"), ls_colText);
            ldwc_dwc.SetItem(ll_found, new PBString("colname"), as_colname);
            ldwc_dwc.SetItem(ll_found, new PBString("coldisplay"), ls_display);
            ll_row = ll_row + new PBLong(1);
        }
        // Sorting by the display text makes the drop-down show values in the order the user reads
        // them, not by their stored codes.
        ldwc_dwc.SetSort(new PBString("coldisplay A"));
        ldwc_dwc.Sort();
    }

    /// <summary>
    /// Returns the value in row al_row of as_col as text and puts the text the user sees in
    /// as_display. Dates and datetimes are formatted as yyyy.mm.dd, times use the default time
    /// format, and numeric types use the default number format.
    /// </summary>
    [PBFunction("of_getitem", new string[] { "datawindow", "string", "string", "long", "ref string" }, Sybase.PowerBuilder.PBModifier.PUBLIC, Sybase.PowerBuilder.PBFunctionType.Function)]
    public virtual Sybase.PowerBuilder.PBString of_getitem(Sybase.PowerBuilder.Web.PBDataWindow adw_dw, PBString as_col, PBString as_coltype, PBLong al_row, ref PBString as_display)  {
        PBString ls_colValue = PBString.DefaultValue;
        PBString ls_type = as_coltype;
        if (new PBBoolean((ls_type == new PBString("char")))){
            ls_colValue = adw_dw.GetItemString(al_row, as_col);
        } else if (new PBBoolean((ls_type == new PBString("datetime")))){
            ls_colValue = Sybase.PowerBuilder.PBSystemFunctions.String(adw_dw.GetItemDateTime(al_row, as_col), new PBString("yyyy.mm.dd"));
        } else if (new PBBoolean((ls_type == new PBString("time")))){
            ls_colValue = Sybase.PowerBuilder.PBSystemFunctions.String(Sybase.PowerBuilder.PBSystemFunctions.Time(adw_dw.GetItemDateTime(al_row, as_col)));
        } else if (new PBBoolean(((((ls_type == new PBString("number")) || (ls_type == new PBString("dec"))) || (ls_type == new PBString("long"))) || (ls_type == new PBString("int"))))){
            ls_colValue = Sybase.PowerBuilder.PBSystemFunctions.String(adw_dw.GetItemNumber(al_row, as_col));
        } else if (new PBBoolean((ls_type == new PBString("date")))){
            ls_colValue = Sybase.PowerBuilder.PBSystemFunctions.String(adw_dw.GetItemDate(al_row, as_col), new PBString("yyyy.mm.dd"));
        } else {
            // Any other type returns null and leaves as_display as it was.
            ls_colValue.SetNull();
            return ls_colValue;
        }
        // A null value becomes an empty string, so of_init stores "" rather than null in the
        // drop-down.
        if (new PBBoolean(Sybase.PowerBuilder.PBSystemFunctions.IsNull(ls_colValue))){
            ls_colValue = new PBString("");
        }
        // LookupDisplay yields the text of a code table or drop-down for that row. An empty
        // result, "!" or "?" means there is none, so the raw value is shown instead; for example,
        // a long value 42 with no code table gives "42" for both.
        as_display = adw_dw.Describe(new PBString("Evaluate(\'LookupDisplay(") + as_col + new PBString(")\',") + Sybase.PowerBuilder.PBSystemFunctions.String(al_row) + new PBString(")"));
        if (new PBBoolean((((as_display == new PBString("")) || (as_display == new PBString("!"))) || (as_display == new PBString("?"))))){
            as_display = ls_colValue;
        }
        return ls_colValue;
    }

    /// <summary>
    /// Builds "le column operator value ri" for each row, joined by that row's operator1, and
    /// returns "" when there are no rows.
    /// </summary>
    [PBFunction("of_getfilstr", new string[] { }, Sybase.PowerBuilder.PBModifier.PUBLIC, Sybase.PowerBuilder.PBFunctionType.Function)]
    public virtual Sybase.PowerBuilder.PBString of_getfilstr()  {
        PBString ls_filStr = PBString.DefaultValue;
        PBString ls_operator = PBString.DefaultValue;
        PBLong ll_rows = PBLong.DefaultValue;
        PBLong ll_row = PBLong.DefaultValue;
        PBAny la_coltype;
        PBUnboundedLongArray lla_row;
        // Commits any edit still in progress, so the value being typed is included in the
        // expression.
        this.AcceptText();
        ll_rows = this.RowCount();
        if (new PBBoolean((ll_rows <= new PBInt(0)))){
            return new PBString("");
        }
        ll_row = new PBInt(1);    
        while (ll_row <= ll_rows) {
            lla_row = new PBUnboundedLongArray(new PBLong[] { ll_row });
            la_coltype = this.Object[new PBString("coltype"), new PBUInt(1), lla_row, PBBoolean.True];
            if (new PBBoolean((la_coltype == new PBString("char")))){
                // Char columns are compared through upper(), and in the next branch the value is
                // upper-cased too, so text matching ignores case.
                ls_filStr = (PBString)(ls_filStr + this.Object[new PBString("le"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString(" upper(") + this.Object[new PBString("colname"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString(")"));
                ls_operator = (PBString)this.Object[new PBString("operator"), new PBUInt(1), lla_row, PBBoolean.True];
                ls_filStr = ls_filStr + new PBString(" ") + ls_operator + new PBString(" ");
            }
            else {
                ls_filStr = (PBString)(ls_filStr + this.Object[new PBString("le"), new PBUInt(1), lla_row, PBBoolean.True] + this.Object[new PBString("colname"), new PBUInt(1), lla_row, PBBoolean.True]);
                ls_operator = (PBString)this.Object[new PBString("operator"), new PBUInt(1), lla_row, PBBoolean.True];
                ls_filStr = ls_filStr + new PBString(" ") + ls_operator + new PBString(" ");
            }
            la_coltype = this.Object[new PBString("coltype"), new PBUInt(1), lla_row, PBBoolean.True];
            if (new PBBoolean((la_coltype == new PBString("char")))){
                ls_filStr = (PBString)(ls_filStr + new PBString("\'") + Sybase.PowerBuilder.PBSystemFunctions.Upper((PBString)this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True]));
                // "like" gets a trailing % and so matches as a prefix. Example with the defaults:
                // column name, operator like, value ab gives "( upper(name) like 'AB%' )".
                if (new PBBoolean((ls_operator == new PBString("like")))){
                    ls_filStr = ls_filStr + new PBString("%\' ");
                }
                else {
                    ls_filStr = ls_filStr + new PBString("\' ");
                }
            }
            else if (new PBBoolean((la_coltype == new PBString("datetime")))){
                // Date and time values are wrapped in conversion calls, using the yyyy.mm.dd text
                // that of_getitem produced.
                ls_filStr = (PBString)(ls_filStr + new PBString(" datetime(\'") + this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString("\')"));
            }
            else if (new PBBoolean((la_coltype == new PBString("time")))){
                ls_filStr = (PBString)(ls_filStr + new PBString(" time(\'") + this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString("\')"));
            }
            else if (new PBBoolean(((((la_coltype == new PBString("number")) || (la_coltype == new PBString("dec"))) || (la_coltype == new PBString("long"))) || (la_coltype == new PBString("int"))))){
                // Numbers are inserted without quotes; for example qty, "=" and 5 give "(qty =
                // 5)".
                ls_filStr = (PBString)(ls_filStr + this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True]);
            }
            else if (new PBBoolean((la_coltype == new PBString("date")))){
                ls_filStr = (PBString)(ls_filStr + new PBString(" date(\'") + this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString("\')"));
            }
            else {
                // Types not listed above are compared as quoted text, without upper().
                ls_filStr = (PBString)(ls_filStr + new PBString("\'") + this.Object[new PBString("coldata"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString("\'"));
            }
            ls_filStr = (PBString)(ls_filStr + this.Object[new PBString("ri"), new PBUInt(1), lla_row, PBBoolean.True]);
            // operator1 is used only between rows, so the last row's value is ignored. An empty
            // connector on any earlier row makes the whole result "" instead of a broken
            // expression.
            if (new PBBoolean((ll_row != ll_rows))){
                if (new PBBoolean((Sybase.PowerBuilder.PBSystemFunctions.Trim((PBString)this.Object[new PBString("operator1"), new PBUInt(1), lla_row, PBBoolean.True]) == new PBString("")))){
                    return new PBString("");
                }
                // With the two examples above and "and", the result is "( upper(name) like 'AB%' )
                // and (qty = 5)".
                ls_filStr = (PBString)(ls_filStr + new PBString(" ") + this.Object[new PBString("operator1"), new PBUInt(1), lla_row, PBBoolean.True] + new PBString(" "));
            }
            ll_row = ll_row + new PBLong(1);
        }
        return ls_filStr;
    }

    [PBEvent("create")]
    public override void create()  {
    }

    [PBEvent("destroy")]
    public override void destroy()  {
    }

    /// <summary>
    /// One drop-down child holds the values of every column, so clicking a row filters it down to
    /// the values of that row's column.
    /// </summary>
    [PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_dwnlbuttonclk)]
    public override Sybase.PowerBuilder.PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, Sybase.PowerBuilder.PBDWObject dwo)  {
        PBString ls_colName = PBString.DefaultValue;
        Sybase.PowerBuilder.PBDataWindowChild ldwc_dddw = (Sybase.PowerBuilder.PBDataWindowChild)((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.PBSessionBase.GetCurrentSession()).CreateInstance(typeof(Sybase.PowerBuilder.PBDataWindowChild));
        // A row of zero or less means the click was not on a data row, so the filter is left
        // unchanged.
        if (new PBBoolean((row <= new PBInt(0)))){
            return new PBLong(0);
        }
        ls_colName = (PBString)this.Object[new PBString("colname"), new PBUInt(1), new PBUnboundedLongArray(new PBLong[] { row }), PBBoolean.True];
        this.GetChild(new PBString("coldata"), ref ldwc_dddw);
        ldwc_dddw.SetFilter(new PBString("colname=\'") + ls_colName + new PBString("\'"));
        ldwc_dddw.Filter();
        return new PBLong(0);
    }

    /// <summary>
    /// While the user types in "coldata", the drop-down shows only this row's column values that
    /// start with the typed text, ignoring case.
    /// </summary>
    [PBEvent("editchanged"), PBEventToken(PBEventTokens.pbm_dwnchanging)]
    public override Sybase.PowerBuilder.PBLong editchanged(PBLong row, Sybase.PowerBuilder.PBDWObject dwo, PBString data)  {
        PBString ls_colName = PBString.DefaultValue;
        PBString ls_filStr = PBString.DefaultValue;
        Sybase.PowerBuilder.PBDataWindowChild ldwc_dddw = (Sybase.PowerBuilder.PBDataWindowChild)((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.PBSessionBase.GetCurrentSession()).CreateInstance(typeof(Sybase.PowerBuilder.PBDataWindowChild));
        ls_colName = GetColumnName();
        if (new PBBoolean((row <= new PBInt(0)))){
            return new PBLong(0);
        }
        // Edits in other columns of the row do not change the drop-down.
        if (new PBBoolean((dwo[new PBString("name"), PBBoolean.True] == new PBString("coldata")))){
            ls_colName = (PBString)this.Object[new PBString("colname"), new PBUInt(1), new PBUnboundedLongArray(new PBLong[] { row }), PBBoolean.True];
            this.GetChild(new PBString("coldata"), ref ldwc_dddw);
            ls_filStr = new PBString("colname=\'") + ls_colName + new PBString("\' and upper(coldata) like \'") + Sybase.PowerBuilder.PBSystemFunctions.Upper(data) + new PBString("%\'");
            ldwc_dddw.SetFilter(ls_filStr);
            ldwc_dddw.Filter();
        }
        return new PBLong(0);
    }

    /// <summary>
    /// The event is posted rather than triggered, so the parent's ue_getfilstr runs after this
    /// event has returned.
    /// </summary>
    [PBEvent("itemchanged"), PBEventToken(PBEventTokens.pbm_dwnitemchange)]
    public override Sybase.PowerBuilder.PBLong itemchanged(PBLong row, Sybase.PowerBuilder.PBDWObject dwo, PBString data)  {
        ((Sybase.PowerBuilder.PBPowerObject)(Sybase.PowerBuilder.Web.PBGraphicObject)this.Parent).PostEvent(new PBString("ue_getfilstr"));
        return new PBLong(0);
    }
    public c__vu_filtercol() {
        _init();
    }
}
