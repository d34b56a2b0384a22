/*
 * Runs a condition-query dialog over a DataWindow handed in through the application message's
 * PowerObjectParm. On open it lists that DataWindow's searchable columns in the dw_seek grid and
 * saves the current SQL and its WHERE text in is_oldsql and is_where. Each dw_seek row holds a
 * column, an operator, opening brackets, a value, closing brackets, a logic word and a built SQL
 * value in column 7. dw_seek's events fill column 7 as the user edits, with ib_inprocess shielding
 * those edits from itemchanged. cb_ok checks the rows, joins them into a WHERE clause and merges
 * it with is_where. It then splices that clause into the SQL, retrieves, restores is_oldsql and
 * closes with "ok".
 */
using System;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;
using PBWebFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;
namespace works {
  [PBGroup("uw_query", PBGroupType.Window, "c:\\311\\311.pbl", null)]
  [PBFieldInfoCollection("X", 5, typeof(PBInt), "Y", 4, typeof(PBInt), "Width", 2720, typeof(PBInt), "Height", 864, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "条件查询", typeof(PBString), "BackColor", 79741120, typeof(PBLong), "ControlMenu", true, typeof(PBBoolean))]
  public partial class c__uw_query : PBWindow {
    /// <summary>
    /// Splits the trimmed input at its first space into a date part and a time part, and returns
    /// true only when both parse. With no space, the whole string is treated as a time if IsTime
    /// accepts it, and as a date otherwise.
    /// </summary>
    [PBFunction("of_isdatetime", new string[]{"string"}, PBModifier.DefaultAccess, PBFunctionType.Function)]
    public virtual PBBoolean of_isdatetime(PBString al_string) {
      PBInt li_colon = PBInt.DefaultValue;
      PBString ls_date = PBString.DefaultValue;
      PBString ls_time = PBString.DefaultValue;
      al_string = PBSystemFunctions.Trim(al_string);
      // li_colon holds the position of the first space (Char(32)), not of a colon; a value above
      // zero means both a date and a time were typed.
      li_colon = (PBInt) PBSystemFunctions.Pos(al_string, (PBString) PBSystemFunctions.Char(new PBInt(32)));
      if (li_colon > new PBInt(0)) {
        ls_date = PBSystemFunctions.RightTrim(PBSystemFunctions.Left(al_string, li_colon - new PBInt(1)));
        ls_time = PBSystemFunctions.LeftTrim(PBSystemFunctions.Mid(al_string, li_colon + new PBInt(1)));
      } else if (!PBSystemFunctions.IsTime(al_string)) {
        // With no space and no valid time, the whole string must be a date, so the time part is
        // filled from String(Time("")) and only the date decides the result.
        ls_date = al_string;
        ls_time = PBSystemFunctions.String(PBSystemFunctions.Time(""));
      } else {
        // The string is a time on its own, so the date part is filled from String(Date("")) and
        // only the time is checked again.
        ls_date = PBSystemFunctions.String(PBSystemFunctions.Date(""));
        ls_time = al_string;
      }
      if ((PBSystemFunctions.IsDate(ls_date) && PBSystemFunctions.IsTime(ls_time))) {
        return new PBBoolean(true);
      } else {
        return new PBBoolean(false);
      }
    }
    /// <summary>
    /// Uses the same split as of_isdatetime, so the two must stay in step: ue_storevalue calls this
    /// only after of_isdatetime returned true for the same text.
    /// </summary>
    [PBFunction("of_convertdatetime", new string[]{"string"}, PBModifier.DefaultAccess, PBFunctionType.Function)]
    public virtual PBString of_convertdatetime(PBString al_string) {
      PBInt li_colon = PBInt.DefaultValue;
      PBString ls_date = PBString.DefaultValue;
      PBString ls_time = PBString.DefaultValue;
      al_string = PBSystemFunctions.Trim(al_string);
      li_colon = (PBInt) PBSystemFunctions.Pos(al_string, (PBString) PBSystemFunctions.Char(new PBInt(32)));
      if (li_colon > new PBInt(0)) {
        ls_date = PBSystemFunctions.RightTrim(PBSystemFunctions.Left(al_string, li_colon - new PBInt(1)));
        ls_time = PBSystemFunctions.LeftTrim(PBSystemFunctions.Mid(al_string, li_colon + new PBInt(1)));
      } else if (!PBSystemFunctions.IsTime(al_string)) {
        ls_date = al_string;
        ls_time = PBSystemFunctions.String(PBSystemFunctions.Time(""));
      } else {
        ls_date = PBSystemFunctions.String(PBSystemFunctions.Date(""));
        ls_time = al_string;
      }
      if ((PBSystemFunctions.IsDate(ls_date) && PBSystemFunctions.IsTime(ls_time))) {
        // Returns the DateTime built from both parts, in String's default format, which
        // ue_storevalue then wraps in quotes for the SQL.
        return PBSystemFunctions.String(PBSystemFunctions.DateTime(PBSystemFunctions.Date(ls_date), PBSystemFunctions.Time(ls_time)));
      } else {
        // An empty string marks input that failed to parse; callers check of_isdatetime first, so
        // this path is only a fallback.
        return new PBString("");
      }
    }
    /// <summary>
    /// Checks the bracket cells of a condition row: after all spaces are removed, the text may hold
    /// only '(' and ')' and must not contain "()". For example " ( ( " becomes "((" and passes,
    /// "(a" fails and "( )" becomes "()" and fails.
    /// </summary>
    [PBFunction("of_checkp", new string[]{"string"}, PBModifier.DefaultAccess, PBFunctionType.Function)]
    public virtual PBBoolean of_checkp(PBString al_string) {
      PBInt pos_ = PBInt.DefaultValue;
      // Each pass deletes the first space and searches again, so the loop ends once no spaces are
      // left.
      pos_ = (PBInt) PBSystemFunctions.Pos(al_string, " ");
      while (pos_ > new PBInt(0)) {
        al_string = PBSystemFunctions.Replace(al_string, pos_, 1, "");
        pos_ = (PBInt) PBSystemFunctions.Pos(al_string, " ");
      }
      // A "()" pair would produce an empty group in the WHERE clause, so it is rejected before the
      // character scan.
      if (PBSystemFunctions.Pos(al_string, "()") > new PBInt(0)) {
        return new PBBoolean(false);
      }
      for (pos_ = new PBInt(1); pos_ <= PBSystemFunctions.Len(al_string); pos_++) {
        if ((PBSystemFunctions.Mid(al_string, pos_, 1) != ")" & PBSystemFunctions.Mid(al_string, pos_, 1) != "(")) {
          return new PBBoolean(false);
        }
      }
      // An empty string never enters the loop and counts as valid, which lets rows without
      // brackets pass.
      return new PBBoolean(true);
    }
    /// <summary>
    /// Builds the four buttons and dw_seek and registers them in the window's Control array;
    /// destroy frees the same five objects.
    /// </summary>
    [PBEvent("create")]
    public override void create() {
      cb_exit = (c__cb_exit) CreateInstance(this, "c__cb_exit");
      cb_ok = (c__cb_ok) CreateInstance(this, "c__cb_ok");
      cb_delete = (c__cb_delete) CreateInstance(this, "c__cb_delete");
      cb_insert = (c__cb_insert) CreateInstance(this, "c__cb_insert");
      dw_seek = (c__dw_seek) CreateInstance(this, "c__dw_seek");
      Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[] { 1, 5 }), new PBDragObject[] { cb_exit, cb_ok, cb_delete, cb_insert, dw_seek }));
    }
    [PBEvent("destroy")]
    public override void destroy() {
      ((IPBSession) PBSession.CurrentSession).DestroyObject(cb_exit);
      ((IPBSession) PBSession.CurrentSession).DestroyObject(cb_ok);
      ((IPBSession) PBSession.CurrentSession).DestroyObject(cb_delete);
      ((IPBSession) PBSession.CurrentSession).DestroyObject(cb_insert);
      ((IPBSession) PBSession.CurrentSession).DestroyObject(dw_seek);
    }
    /// <summary>
    /// Needs a valid DataWindow in Message.PowerObjectParm, otherwise it shows a message and closes
    /// at once. Order matters: column choices are loaded into dw_seek before is_oldsql and is_where
    /// are captured, and the first empty condition row is added last.
    /// </summary>
    [PBEvent("open")]
    [PBEventToken(PBEventTokens.pbm_open)]
    public override PBLong open() {
      PBEnvironment lenv_env = (PBEnvironment) ((IPBSession) PBSessionBase.GetCurrentSession()).CreateInstance(typeof(PBEnvironment));
      PBInt li_i = PBInt.DefaultValue;
      PBInt li_count = PBInt.DefaultValue;
      PBString ls_text = PBString.DefaultValue;
      PBString ls_name = PBString.DefaultValue;
      PBString ls_temp = PBString.DefaultValue;
      PBString ls_left = PBString.DefaultValue;
      PBString ls_right = PBString.DefaultValue;
      // PowerObjectParm is read right away, before anything else can overwrite the shared Message
      // object.
      idw_data = (PBDataWindow) PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
      if (!PBSystemFunctions.IsValid(idw_data)) {
        PBWebFunctions.MessageBox("使用方法错误!", "请传递数据窗口名称!");
        PBWebFunctions.Close(this);
        return new PBLong(0);
      }
      PBWebFunctions.GetEnvironment(ref lenv_env);
      // Centres the window: the screen size in pixels is converted to PowerBuilder units, the
      // window size is subtracted and the rest is halved. For example a screen 3600 units wide and
      // Width 2720 give X = 440.
      Move((PBInt) (((PBDouble) PBSystemFunctions.PixelsToUnits((PBInt) lenv_env.ScreenWidth, new PBConvertTypeValue(PBConvertType.XPixelsToUnits)) - (PBDouble) Width) / (PBDouble) new PBInt(2)), (PBInt) (((PBDouble) PBSystemFunctions.PixelsToUnits((PBInt) lenv_env.ScreenHeight, new PBConvertTypeValue(PBConvertType.YPixelsToUnits)) - (PBDouble) Height) / (PBDouble) new PBInt(2)));
      dw_seek.Move(new PBInt(0), new PBInt(0));
      // dw_seek is pinned to the top-left corner and stretched to the full work-space width,
      // keeping its designed height.
      dw_seek.Resize(WorkSpaceWidth(), dw_seek.Height);
      PBAny lany_column = ((PBExtObject) idw_data.Object)["datawindow", PBBoolean.False];
      lany_column = ((PBExtObject) lany_column.Value)["column", PBBoolean.False];
      // Reads DataWindow.Column.Count from the dot-notation object, so the loop below visits every
      // column by number.
      li_count = PBSystemFunctions.Integer(((PBExtObject) lany_column.Value)["count", PBBoolean.True]);
      for (li_i = new PBInt(1); li_i <= li_count; li_i++) {
        // Columns are skipped when their tag is "noseek" or their Visible property is "0"; all
        // others become choices in the column drop-down.
        if ((idw_data.Describe("#" + PBSystemFunctions.String(li_i) + ".tag") != "noseek" & idw_data.Describe("#" + PBSystemFunctions.String(li_i) + ".Visible") != "0")) {
          ls_name = idw_data.Describe("#" + PBSystemFunctions.String(li_i) + ".name");
          ls_text = idw_data.Describe(ls_name + "_t.text");
          ls_temp = ls_text;
          // Only the first carriage return in the header label is removed, so a two-line label
          // such as "Unit\rPrice" is shown as "UnitPrice".
          if (PBSystemFunctions.Pos(ls_temp, "\r") > new PBInt(0)) {
            ls_left = PBSystemFunctions.Left(ls_temp, PBSystemFunctions.Pos(ls_temp, "\r") - new PBInt(1));
            ls_right = PBSystemFunctions.Mid(ls_temp, PBSystemFunctions.Pos(ls_temp, "\r") + new PBInt(1));
            ls_text = ls_left + ls_right;
          }
          // Columns whose label is exactly "!" or starts with "@" are kept out of the list.
          if (!(ls_text == "!" | PBSystemFunctions.Left(ls_text, new PBInt(1)) == "@")) {
            // Adds "label<tab>name" to column 1's code table at index li_i, so the user sees the
            // label and the row stores the column name that cb_ok and ue_storevalue pass to
            // Describe.
            dw_seek.SetValue(new PBInt(1), li_i, ls_text + "\t" + ls_name);
          }
        }
      }
      c__uf_setcurrow.uf_setcurrow(dw_seek);
      // is_oldsql keeps the SQL exactly as it was, so cb_ok can restore it after retrieving with
      // the extra conditions.
      is_oldsql = idw_data.GetSQLSelect();
      is_where = is_oldsql;
      // Keeps the text after " where", cut before " group by " or, if none, " order by ". For
      // example "select a from t where x=1 order by a" leaves " x=1"; SQL with no WHERE leaves an
      // empty string.
      li_i = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(is_where), " where");
      if (li_i > new PBInt(0)) {
        is_where = PBSystemFunctions.Mid(is_where, li_i + new PBInt(6));
      } else {
        is_where = "";
      }
      li_i = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(is_where), " group by ");
      if (li_i == new PBInt(0)) {
        li_i = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(is_where), " order by ");
      }
      if (li_i > new PBInt(0)) {
        is_where = PBSystemFunctions.Left(is_where, li_i - new PBInt(1));
      }
      // Fires the insert button so the grid opens with one empty condition row ready to edit.
      cb_insert.TriggerEvent(new PBTrigEventValue(PBTrigEvent.Clicked));
      return new PBLong(0);
    }
    public c__uw_query() {
      _init();
    }
    #region User Declarations
    #endregion
    #region Auto-Generated Controls
    public c__cb_exit cb_exit = null;
    
    public c__cb_ok cb_ok = null;
    
    public c__cb_delete cb_delete = null;
    
    public c__cb_insert cb_insert = null;
    
    public c__dw_seek dw_seek = null;
    
    /// <summary>
    /// The DataWindow being searched; its SQL, column types, edit styles and child DataWindows
    /// drive everything here.
    /// </summary>
    [PBVariable(VariableTypeKind.Instance, "idw_data", null, "uw_query", null, null, PBModifier.DefaultAccess, "")]
    public PBDataWindow idw_data = null;
    
    /// <summary>
    /// True while ue_storevalue is rewriting a row, so itemchanged ignores the item changes it
    /// causes through SetText and AcceptText.
    /// </summary>
    [PBVariable(VariableTypeKind.Instance, "ib_inprocess", null, "uw_query", null, null, PBModifier.DefaultAccess, "")]
    public PBBoolean ib_inprocess = PBBoolean.DefaultValue;
    
    /// <summary>
    /// The WHERE text of the original SQL, without the keyword and without any GROUP BY or ORDER BY
    /// tail; cb_ok ANDs the new conditions onto it.
    /// </summary>
    [PBVariable(VariableTypeKind.Instance, "is_where", null, "uw_query", null, null, PBModifier.DefaultAccess, "")]
    public PBString is_where = PBString.DefaultValue;
    
    /// <summary>
    /// The SQL captured in open, written back after each retrieve so the searched DataWindow keeps
    /// its original statement.
    /// </summary>
    [PBVariable(VariableTypeKind.Instance, "is_oldsql", null, "uw_query", null, null, PBModifier.DefaultAccess, "")]
    public PBString is_oldsql = PBString.DefaultValue;
    
    /// <summary>
    /// Cancel button; also handles Escape because Cancel is true.
    /// </summary>
    [PBFieldInfoCollection("X", 2363, typeof(PBInt), "Y", 660, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 50, typeof(PBInt), "Text", "退出", typeof(PBString), "Cancel", true, typeof(PBBoolean), "TextSize", -10, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString))]
    public class c__cb_exit : PBCommandButton {
      [PBEvent("clicked")]
      [PBEventToken(PBEventTokens.pbm_bnclicked)]
      public override PBLong clicked() {
        // Closes with "cancel" so the caller can tell the dialog was left without running a query.
        PBWebFunctions.CloseWithReturn((c__uw_query) Parent, "cancel");
        return new PBLong(0);
      }
      private void _init() {
        X = new PBInt(2363);
        Y = new PBInt(660);
        Width = new PBInt(325);
        Height = new PBInt(92);
        TabOrder = new PBInt(50);
        Text = new PBString("退出");
        Cancel = new PBBoolean(true);
        TextSize = new PBInt(-10);
        Weight = new PBInt(400);
        FaceName = new PBString("宋体");
        FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
        FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
        ID = "cb_exit";
        ClickedEvent += new PBM_EventHandler(this.clicked);
        OnInitialUpdate();
      }
      public c__cb_exit() {
        _init();
      }
    }
    
    
    /// <summary>
    /// Default button: validates the condition rows, builds the WHERE clause, retrieves the
    /// searched DataWindow and closes.
    /// </summary>
    [PBFieldInfoCollection("X", 2011, typeof(PBInt), "Y", 660, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "Text", "确定", typeof(PBString), "Default", true, typeof(PBBoolean), "TextSize", -10, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString))]
    public class c__cb_ok : PBCommandButton {
      /// <summary>
      /// Works in passes: field checks, bracket balance, clause assembly, merge with is_where, then
      /// splicing into the current SQL. Any failed check shows a message and returns 0 with the
      /// dialog still open, so the user can fix the row.
      /// </summary>
      [PBEvent("clicked")]
      [PBEventToken(PBEventTokens.pbm_bnclicked)]
      public override PBLong clicked() {
        PBLong ll_rowcount = PBLong.DefaultValue;
        PBInt li_i = PBInt.DefaultValue;
        PBInt li_j = PBInt.DefaultValue;
        PBInt pos1_ = PBInt.DefaultValue;
        PBInt pos2_ = PBInt.DefaultValue;
        PBInt li_left = PBInt.DefaultValue;
        PBInt li_right = PBInt.DefaultValue;
        PBString ls_column = PBString.DefaultValue;
        PBString ls_where = PBString.DefaultValue;
        PBString ls_colname_t = PBString.DefaultValue;
        PBString ls_colname = PBString.DefaultValue;
        PBString ls_string = PBString.DefaultValue;
        PBString ls_operate = PBString.DefaultValue;
        PBString ls_colname_p = PBString.DefaultValue;
        PBString ls_value = PBString.DefaultValue;
        PBString ls_logic = PBString.DefaultValue;
        PBString ls_tag = PBString.DefaultValue;
        PBBoolean lb_from = PBBoolean.DefaultValue;
        ((c__uw_query) Parent).dw_seek.AcceptText();
        ll_rowcount = ((c__uw_query) Parent).dw_seek.RowCount();
        // Columns 1 and 2 (column name and operator) are required in every row; the first empty
        // one is scrolled to and focused.
        for (li_i = new PBInt(1); li_i <= ll_rowcount; li_i++) {
          for (li_j = new PBInt(1); li_j <= new PBInt(2); li_j++) {
            if (PBSystemFunctions.IsNull(((c__uw_query) Parent).dw_seek.GetItemString(li_i, li_j))) {
              PBWebFunctions.MessageBox("提示", "第 " + PBSystemFunctions.String(li_i) + " 行第 " + PBSystemFunctions.String(li_j) + " 列不能为空!");
              ((c__uw_query) Parent).dw_seek.ScrollToRow(li_i);
              ((c__uw_query) Parent).dw_seek.SetColumn(li_j);
              return new PBLong(0);
            }
          }
          // Here ls_string holds the operator from column 2 and ls_operate holds the built value
          // from column 7, the opposite of what their names suggest.
          ls_string = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(2));
          ls_operate = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(7));
          // A row needs a built value unless its operator contains "null"; "is null" and "is not
          // null" need no value.
          if ((PBSystemFunctions.Pos(ls_string, "null") == new PBInt(0) & (ls_operate == "" | PBSystemFunctions.IsNull(ls_operate)))) {
            PBWebFunctions.MessageBox("系统提示", "第 " + PBSystemFunctions.String(li_i) + " 行字段值没有输入或不合法!");
            ((c__uw_query) Parent).dw_seek.ScrollToRow(li_i);
            ((c__uw_query) Parent).dw_seek.SetColumn(new PBInt(4));
            return new PBLong(0);
          }
          // A missing logic word defaults to "and", so adjacent conditions are always joined.
          if (PBSystemFunctions.IsNull(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(6)))) {
            ((c__uw_query) Parent).dw_seek.SetItem(li_i, new PBInt(6), "and");
          }
        }
        // Bracket counts run across all rows, so a group opened in one row may close in a later
        // one.
        li_left = new PBInt(0);
        li_right = new PBInt(0);
        for (li_i = new PBInt(1); li_i <= ll_rowcount; li_i++) {
          // Null bracket cells become "" so that of_checkp and the string joins below never see
          // null.
          if (PBSystemFunctions.IsNull(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(3)))) {
            ((c__uw_query) Parent).dw_seek.SetItem(li_i, new PBInt(3), "");
          }
          if (PBSystemFunctions.IsNull(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(5)))) {
            ((c__uw_query) Parent).dw_seek.SetItem(li_i, new PBInt(5), "");
          }
          if ((!((c__uw_query) Parent).of_checkp(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(3))) | !((c__uw_query) Parent).of_checkp(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(5))))) {
            PBWebFunctions.MessageBox("系统提示", "第 " + PBSystemFunctions.String(li_i) + " 行括号不合法 !");
            return new PBLong(0);
          }
          // Scans the opening then the closing brackets of each row; the closing count may never
          // pass the opening count. For example "(" then "))" fails at the second ")", with one
          // open against two closed.
          ls_string = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(3)) + ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(5));
          for (li_j = new PBInt(1); li_j <= PBSystemFunctions.Len(ls_string); li_j++) {
            if (PBSystemFunctions.Mid(ls_string, li_j, 1) == "(") {
              li_left = (PBInt) (li_left + 1);
            } else if (PBSystemFunctions.Mid(ls_string, li_j, 1) == ")") {
              li_right = (PBInt) (li_right + 1);
            }
            if (li_right > li_left) {
              PBWebFunctions.MessageBox("系统提示", "左右括号不匹配!");
              return new PBLong(0);
            }
          }
        }
        // After all rows, opening and closing totals must match; "((" with only one ")" overall
        // fails here.
        if (!(li_left == li_right)) {
          PBWebFunctions.MessageBox("系统提示", "左右括号数不匹配!");
          return new PBLong(0);
        }
        // If a double quote comes before "from" in the SQL, the column list uses quoted
        // identifiers, and the names built below are quoted the same way.
        ls_column = ((c__uw_query) Parent).idw_data.GetSQLSelect();
        pos1_ = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(ls_column), "from");
        pos2_ = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(ls_column), "\"");
        if ((pos1_ > pos2_ & pos2_ > new PBInt(0))) {
          lb_from = new PBBoolean(true);
        } else {
          lb_from = new PBBoolean(false);
        }
        ls_where = "";
        for (li_i = new PBInt(1); li_i <= ll_rowcount; li_i++) {
          // Column 1 holds the column name taken from the code table set in open.
          ls_colname_t = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(1));
          ls_colname = ((c__uw_query) Parent).idw_data.Describe(ls_colname_t + ".coltype");
          ls_string = ((c__uw_query) Parent).idw_data.Describe(ls_colname_t + ".dbname");
          if (lb_from) {
            // The column's dbname has its first "." replaced and is wrapped in quotes, so emp.name
            // becomes "emp"."name".
            ls_colname_t = "\"" + PBSystemFunctions.Replace(ls_string, PBSystemFunctions.Pos(ls_string, "."), 1, "\".\"") + "\"";
          } else {
            ls_colname_t = ls_string;
          }
          ls_operate = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(2));
          // Operators containing "like" carry a one-character variant suffix that ue_storevalue
          // used to place the % signs; dropping it leaves plain SQL, e.g. "not like2" becomes "not
          // like".
          if (PBSystemFunctions.Pos(ls_operate, "like") > new PBInt(0)) {
            ls_operate = PBSystemFunctions.Left(ls_operate, PBSystemFunctions.Len(ls_operate) - new PBInt(1));
          }
          ls_colname_p = PBSystemFunctions.Trim(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(3)));
          ls_value = PBSystemFunctions.Trim(((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(5)));
          ls_logic = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(6));
          // The last row's logic word is dropped so the clause does not end in a dangling "and" or
          // "or".
          if (li_i == ll_rowcount) {
            ls_logic = "";
          }
          ls_string = ((c__uw_query) Parent).dw_seek.GetItemString(li_i, new PBInt(7));
          // For character columns a null test also matches empty strings: "is null" becomes "(col
          // is null or col='')", and any other null operator becomes "(col is not null and
          // col<>'')".
          if ((PBSystemFunctions.Left(ls_colname, new PBInt(4)) == "char" & PBSystemFunctions.Pos(ls_operate, "null") > new PBInt(0))) {
            if (ls_operate == "is null") {
              ls_where = ls_where + ls_colname_p + "(" + ls_colname_t + " is null or " + ls_colname_t + "='')" + ls_value + " " + ls_logic + " ";
            } else {
              ls_where = ls_where + ls_colname_p + "(" + ls_colname_t + " is not null and " + ls_colname_t + "<>'')" + ls_value + " " + ls_logic + " ";
            }
          } else {
            // Each condition becomes opening brackets + "(col op value)" + closing brackets +
            // logic, e.g. "(name = 'A') and (age > 3) ".
            ls_where = ls_where + ls_colname_p + "(" + ls_colname_t + " " + ls_operate + " " + ls_string + ")" + ls_value + " " + ls_logic + " ";
          }
        }
        // ls_tag is fixed at "6", so only the first block below runs: the new conditions are
        // merged with is_where, and the code goes on to splice the SQL and retrieve.
        ls_tag = new PBString("6");
        if ((ls_tag == new PBString("2") | ls_tag == new PBString("4") | ls_tag == new PBString("6"))) {
          if (PBSystemFunctions.Len(ls_where) > new PBInt(0)) {
            // The old WHERE text is kept and the new conditions are added in brackets: " x=1" plus
            // "(a = 1) " gives " x=1 and ( (a = 1)  )". With no new conditions, only the old WHERE
            // text is used.
            if (!(PBSystemFunctions.Len(((c__uw_query) Parent).is_where) == new PBInt(0))) {
              ls_where = ((c__uw_query) Parent).is_where + " and ( " + ls_where + " )";
            }
          } else {
            ls_where = ((c__uw_query) Parent).is_where;
          }
        }
        if ((ls_tag == new PBString("1") | ls_tag == new PBString("2"))) {
          PBWebFunctions.CloseWithReturn((c__uw_query) Parent, ls_where);
          return new PBLong(0);
        }
        // The WHERE keyword is added only when some condition exists, so an empty result leaves
        // the SQL without a WHERE.
        if (PBSystemFunctions.Len(ls_where) > new PBInt(0)) {
          ls_where = " WHERE " + ls_where;
        }
        // The new WHERE replaces the old one in the current SQL: the text before " where" is kept,
        // and any GROUP BY or ORDER BY tail is added back after the new clause.
        ls_column = ((c__uw_query) Parent).idw_data.GetSQLSelect();
        pos1_ = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(ls_column), " where");
        pos2_ = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(ls_column), " group by");
        if (pos2_ == new PBInt(0)) {
          pos2_ = (PBInt) PBSystemFunctions.Pos(PBSystemFunctions.Lower(ls_column), " order by");
        }
        // Four cases: no WHERE and no tail appends the clause; WHERE only cuts at it; tail only
        // inserts before the tail; both cut at WHERE and re-add the tail.
        if (pos1_ == new PBInt(0) & pos2_ == new PBInt(0)) {
          ls_where = ls_column + ls_where;
        } else if (pos2_ == new PBInt(0)) {
          ls_where = PBSystemFunctions.Left(ls_column, pos1_ - new PBInt(1)) + ls_where;
        } else if (pos1_ == new PBInt(0)) {
          ls_where = PBSystemFunctions.Left(ls_column, pos2_ - new PBInt(1)) + ls_where + PBSystemFunctions.Mid(ls_column, pos2_);
        } else {
          ls_where = PBSystemFunctions.Left(ls_column, pos1_ - new PBInt(1)) + ls_where + PBSystemFunctions.Mid(ls_column, pos2_);
        }
        if ((ls_tag == new PBString("3") | ls_tag == new PBString("4"))) {
          PBWebFunctions.CloseWithReturn((c__uw_query) Parent, ls_where);
          return new PBLong(0);
        }
        ((c__uw_query) Parent).idw_data.SetSQLSelect(ls_where);
        ((c__uw_query) Parent).idw_data.Retrieve();
        ((c__uw_query) Parent).idw_data.SetSQLSelect(((c__uw_query) Parent).is_oldsql);
        // The composed SQL was used for one Retrieve, and is_oldsql was put back before closing,
        // so later retrieves use the original SQL again.
        PBWebFunctions.CloseWithReturn((c__uw_query) Parent, "ok");
        return new PBLong(0);
      }
      private void _init() {
        X = new PBInt(2011);
        Y = new PBInt(660);
        Width = new PBInt(325);
        Height = new PBInt(92);
        TabOrder = new PBInt(40);
        Text = new PBString("确定");
        Default = new PBBoolean(true);
        TextSize = new PBInt(-10);
        Weight = new PBInt(400);
        FaceName = new PBString("宋体");
        FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
        FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
        ID = "cb_ok";
        ClickedEvent += new PBM_EventHandler(this.clicked);
        OnInitialUpdate();
      }
      public c__cb_ok() {
        _init();
      }
    }
    
    
    /// <summary>
    /// Button that removes the condition row that has focus.
    /// </summary>
    [PBFieldInfoCollection("X", 1659, typeof(PBInt), "Y", 660, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "Text", "删除条件", typeof(PBString), "TextSize", -10, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString))]
    public class c__cb_delete : PBCommandButton {
      /// <summary>
      /// DeleteRow(0) deletes the current row; with no rows nothing is removed.
      /// </summary>
      [PBEvent("clicked")]
      [PBEventToken(PBEventTokens.pbm_bnclicked)]
      public override PBLong clicked() {
        ((c__uw_query) Parent).dw_seek.DeleteRow(new PBInt(0));
        return new PBLong(0);
      }
      private void _init() {
        X = new PBInt(1659);
        Y = new PBInt(660);
        Width = new PBInt(325);
        Height = new PBInt(92);
        TabOrder = new PBInt(30);
        Text = new PBString("删除条件");
        TextSize = new PBInt(-10);
        Weight = new PBInt(400);
        FaceName = new PBString("宋体");
        FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
        FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
        ID = "cb_delete";
        ClickedEvent += new PBM_EventHandler(this.clicked);
        OnInitialUpdate();
      }
      public c__cb_delete() {
        _init();
      }
    }
    
    
    /// <summary>
    /// Button that appends a blank condition row and puts the cursor in its column cell; open also
    /// fires it to add the first row.
    /// </summary>
    [PBFieldInfoCollection("X", 1307, typeof(PBInt), "Y", 660, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "Text", "增加条件", typeof(PBString), "TextSize", -10, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString))]
    public class c__cb_insert : PBCommandButton {
      /// <summary>
      /// InsertRow(0) adds the row at the end, and its number is passed straight to SetRow.
      /// </summary>
      [PBEvent("clicked")]
      [PBEventToken(PBEventTokens.pbm_bnclicked)]
      public override PBLong clicked() {
        ((c__uw_query) Parent).dw_seek.SetRow(((c__uw_query) Parent).dw_seek.InsertRow(new PBInt(0)));
        ((c__uw_query) Parent).dw_seek.SetColumn(new PBInt(1));
        return new PBLong(0);
      }
      private void _init() {
        X = new PBInt(1307);
        Y = new PBInt(660);
        Width = new PBInt(325);
        Height = new PBInt(92);
        TabOrder = new PBInt(20);
        Text = new PBString("增加条件");
        TextSize = new PBInt(-10);
        Weight = new PBInt(400);
        FaceName = new PBString("宋体");
        FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
        FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
        ID = "cb_insert";
        ClickedEvent += new PBM_EventHandler(this.clicked);
        OnInitialUpdate();
      }
      public c__cb_insert() {
        _init();
      }
    }
    
    
    /// <summary>
    /// Grid of condition rows whose handlers keep the value code table and the built value (column
    /// 7) in step with what the user types.
    /// </summary>
    [PBFieldInfoCollection("X", 5, typeof(PBInt), "Y", 4, typeof(PBInt), "Width", 2683, typeof(PBInt), "Height", 636, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "DataObject", "d_retrieve", typeof(PBString), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean))]
    public class c__dw_seek : PBDataWindow {
      /// <summary>
      /// Enter on the last row's column at position count-1 adds a new row; anywhere else it sends
      /// the message set below to the control's handle.
      /// </summary>
      [PBEventToken(PBEventTokens.pbm_dwnprocessenter)]
      [PBEvent("ue_enter")]
      public virtual PBLong ue_enter() {
        PBAny ldwac_column = ((PBExtObject) Object)["datawindow", PBBoolean.False];
        ldwac_column = ((PBExtObject) ldwac_column.Value)["column", PBBoolean.False];
        // The check compares the current column with the column count minus one, so only that
        // column on the final row creates a row.
        if (((GetRow() == RowCount()) & GetColumn() == ((PBInt) PBSystemFunctions.Integer(((PBExtObject) ldwac_column.Value)["count", PBBoolean.True]) - new PBInt(1)))) {
          SetRow(InsertRow(new PBInt(0)));
          SetColumn(new PBInt(1));
        } else {
          PBWebFunctions.Send(PBWebFunctions.Handle(this), (PBUInt) new PBInt(256), new PBInt(9), PBSystemFunctions.Long(new PBInt(0), new PBInt(0)));
        }
        // Returns 1 in both branches, after the row was added or the message was sent.
        return (PBLong) new PBInt(1);
      }
      /// <summary>
      /// Builds the SQL value for one row from its value cell (column 4) and stores it in column 7.
      /// The operator in column 2 may change to fit the number of values. Row focus, column focus
      /// and redraw are saved and restored, and ib_inprocess is raised for the whole run.
      /// </summary>
      [PBEvent("ue_storevalue")]
      public virtual void ue_storevalue(PBLong al_row) {
        PBString colname = PBString.DefaultValue;
        PBString datatype = PBString.DefaultValue;
        PBString operate = PBString.DefaultValue;
        PBString colname_t = PBString.DefaultValue;
        PBString val = PBString.DefaultValue;
        PBString ls_style = PBString.DefaultValue;
        PBInt li_colon = PBInt.DefaultValue;
        PBInt li_value = PBInt.DefaultValue;
        PBLong ll_oldrow = PBLong.DefaultValue;
        PBLong ll_oldcolumn = PBLong.DefaultValue;
        ((c__uw_query) Parent).ib_inprocess = new PBBoolean(true);
        ((c__uw_query) Parent).dw_seek.SetRedraw(new PBBoolean(false));
        // The searched column's type decides the quoting; any "char(n)" type is cut down to
        // "char".
        colname = ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(1));
        datatype = ((c__uw_query) Parent).idw_data.Describe(colname + ".coltype");
        if (PBSystemFunctions.Left(datatype, new PBInt(4)) == "char") {
          datatype = "char";
        }
        // Focus is saved because each value is written through SetText, which needs row al_row and
        // column 4 to be current.
        ll_oldrow = ((c__uw_query) Parent).dw_seek.GetRow();
        ll_oldcolumn = (PBLong) ((c__uw_query) Parent).dw_seek.GetColumn();
        ((c__uw_query) Parent).dw_seek.SetRow(al_row);
        ((c__uw_query) Parent).dw_seek.SetColumn(new PBInt(4));
        // Gets the display text of the value cell, so when a code table is in use the user's
        // visible words are what gets split and mapped back.
        ls_style = ((c__uw_query) Parent).dw_seek.Describe("Evaluate('LookUpDisplay(fieldvalue)'," + PBSystemFunctions.String(al_row) + ")");
        // A comma is appended so the last item also ends in a comma and is handled by the split
        // loop.
        colname_t = ls_style + ",";
        li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, "'");
        while (li_colon > new PBInt(0)) {
          colname_t = PBSystemFunctions.Replace(colname_t, li_colon, 1, "");
          li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, "'");
        }
        // Single and double quotes are stripped so they cannot break the quoted values or the
        // Evaluate text.
        li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, "\"");
        while (li_colon > new PBInt(0)) {
          colname_t = PBSystemFunctions.Replace(colname_t, li_colon, 1, "");
          li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, "\"");
        }
        // A missing operator defaults to "=" in both the local copy and the cell.
        operate = ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(2));
        if (PBSystemFunctions.IsNull(operate)) {
          operate = "=";
          ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(2), "=");
        }
        val = "";
        // Splits on commas: "1,5" gives items "1" and "5", and empty items from ",," are skipped.
        li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, ",");
        while (li_colon > new PBInt(0)) {
          // Each item is written through SetText and AcceptText and read back from column 4, so a
          // code-table display value is turned into its data value.
          if (PBSystemFunctions.Left(colname_t, li_colon - new PBInt(1)) != "") {
            ((c__uw_query) Parent).dw_seek.SetText(PBSystemFunctions.Left(colname_t, li_colon - new PBInt(1)));
            ((c__uw_query) Parent).dw_seek.AcceptText();
            // Like operators use only the first item and then stop: like1 gives 'x%', like2 gives
            // '%x', and any other like gives '%x%'.
            if (PBSystemFunctions.Pos(operate, "like") > new PBInt(0)) {
              if (operate == "like1" || operate == "not like1") {
                val = val + "'" + of_quotetext(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4))) + "%',";
              } else if (operate == "like2" || operate == "not like2") {
                val = val + "'%" + of_quotetext(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4))) + "',";
              } else {
                val = val + "'%" + of_quotetext(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4))) + "%',";
              }
              break;
            }
            // Null operators take no value, so the loop stops with val still empty.
            if (PBSystemFunctions.Pos(operate, "null") > new PBInt(0)) {
              break;
            }
            // Each item is checked against the column type and added with a trailing comma; an
            // invalid item shows a message and is left out, while the remaining items are still
            // used.
            if (datatype == "char") {
              val = val + "'" + of_quotetext(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4))) + "',";
            } else if (datatype == "date") {
              // Dates are checked with IsDate and re-formatted by String(Date(...)) before
              // quoting.
              if (PBSystemFunctions.IsDate(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)))) {
                val = val + "'" + PBSystemFunctions.String(PBSystemFunctions.Date(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)))) + "',";
              } else {
                PBWebFunctions.MessageBox("系统提示", ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + " 不是有效日期!");
              }
            } else if (datatype == "datetime" || datatype == "timestamp") {
              // Datetime and timestamp values go through of_isdatetime and of_convertdatetime, so
              // a date alone or a time alone is also accepted.
              if (((c__uw_query) Parent).of_isdatetime(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)))) {
                val = val + "'" + ((c__uw_query) Parent).of_convertdatetime(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4))) + "',";
              } else {
                PBWebFunctions.MessageBox("系统提示", ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + " 不是有效的日期时间!");
              }
            } else if (datatype == "time") {
              if (PBSystemFunctions.IsTime(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)))) {
                val = val + "'" + ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + "',";
              } else {
                PBWebFunctions.MessageBox("系统提示", ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + " 不是有效时间!");
              }
            } else if (PBSystemFunctions.IsNumber(((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)))) {
              // Any other type is treated as numeric and added without quotes.
              val = val + ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + ",";
            } else {
              PBWebFunctions.MessageBox("系统提示", ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(4)) + " 不是有效数字!");
            }
          }
          colname_t = PBSystemFunctions.Mid(colname_t, li_colon + new PBInt(1));
          li_colon = (PBInt) PBSystemFunctions.Pos(colname_t, ",");
        }
        // Removes the trailing comma left by the last item.
        if (PBSystemFunctions.Len(val) > new PBInt(0)) {
          val = PBSystemFunctions.Left(val, PBSystemFunctions.Len(val) - new PBInt(1));
        }
        // Counts the values as commas plus one: "1,5,9" gives 3, and an empty val gives 0.
        if (PBSystemFunctions.Len(val) == new PBInt(0)) {
          li_value = new PBInt(0);
        } else {
          li_value = new PBInt(1);
        }
        li_colon = (PBInt) PBSystemFunctions.Pos(val, ",");
        while (li_colon > new PBInt(0)) {
          li_value++;
          li_colon = (PBInt) PBSystemFunctions.Pos(val, ",", li_colon + new PBInt(1));
        }
        // A single value cannot use between or in, so such an operator is reset to "=".
        if (li_value == new PBInt(1)) {
          if ((PBSystemFunctions.Pos(operate, "between") > new PBInt(0) | PBSystemFunctions.Pos(operate, "in") > new PBInt(0))) {
            ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(2), "=");
          }
        } else if (li_value == new PBInt(2)) {
          // Two values turn any operator other than between or in into "between". For example
          // "1,5" becomes "1 and 5", while an "in" operator keeps "(1,5)".
          if ((PBSystemFunctions.Pos(operate, "between") == new PBInt(0) & PBSystemFunctions.Pos(operate, "in") == new PBInt(0))) {
            ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(2), "between");
            operate = "between";
          }
          if (PBSystemFunctions.Pos(operate, "in") > new PBInt(0)) {
            val = "(" + val + ")";
          } else {
            li_colon = (PBInt) PBSystemFunctions.Pos(val, ",");
            val = PBSystemFunctions.Left(val, li_colon - new PBInt(1)) + " and " + PBSystemFunctions.Mid(val, li_colon + new PBInt(1));
          }
        } else if (li_value > new PBInt(2)) {
          // Three or more values force "in" and are wrapped in brackets, e.g. "(1,5,9)".
          if (PBSystemFunctions.Pos(operate, "in") == new PBInt(0)) {
            ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(2), "in");
          }
          val = "(" + val + ")";
        }
        ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(4), ls_style);
        ((c__uw_query) Parent).dw_seek.SetItem(al_row, new PBInt(7), val);
        ((c__uw_query) Parent).dw_seek.SetRow(ll_oldrow);
        ((c__uw_query) Parent).dw_seek.SetColumn((PBInt) ll_oldcolumn);
        ((c__uw_query) Parent).dw_seek.SetRedraw(new PBBoolean(true));
        ((c__uw_query) Parent).ib_inprocess = new PBBoolean(false);
      }
      /// <summary>
      /// Doubles each apostrophe so a value can sit inside SQL quotes: it's becomes it''s. A null
      /// input is returned as it is.
      /// </summary>
      private PBString of_quotetext(PBString as_value) {
        if (PBSystemFunctions.IsNull(as_value)) {
          return as_value;
        }
        PBInt li_pos = (PBInt) PBSystemFunctions.Pos(as_value, "'");
        while (li_pos > new PBInt(0)) {
          as_value = PBSystemFunctions.Replace(as_value, li_pos, 1, "''");
          // The search resumes two places on, past the inserted pair, so the new apostrophe is not
          // doubled again.
          li_pos = (PBInt) PBSystemFunctions.Pos(as_value, "'", li_pos + new PBInt(2));
        }
        return as_value;
      }
      /// <summary>
      /// Gives the value cell (column 4) of a row the same choices as the chosen column in the
      /// searched DataWindow. Code-table and list styles copy its values, drop-down DataWindows are
      /// retrieved and copied, and any other style clears the list.
      /// </summary>
      [PBEvent("ue_changestyle")]
      public virtual void ue_changestyle(PBLong al_row) {
        PBString colname = PBString.DefaultValue;
        PBString datatype = PBString.DefaultValue;
        PBString editstyle = PBString.DefaultValue;
        PBString displaycolumn = PBString.DefaultValue;
        PBString datacolumn = PBString.DefaultValue;
        PBString codetable = PBString.DefaultValue;
        PBInt li_i = PBInt.DefaultValue;
        PBDataWindowChild ldwc_dddw = (PBDataWindowChild) ((IPBSession) PBSessionBase.GetCurrentSession()).CreateInstance(typeof(PBDataWindowChild));
        colname = ((c__uw_query) Parent).dw_seek.GetItemString(al_row, new PBInt(1));
        datatype = ((c__uw_query) Parent).idw_data.Describe(colname + ".coltype");
        if (PBSystemFunctions.Left(datatype, new PBInt(4)) == "char") {
          datatype = "char";
        }
        // Reads the chosen column's edit style and whether it uses a code table.
        editstyle = ((c__uw_query) Parent).idw_data.Describe(colname + ".edit.style");
        codetable = ((c__uw_query) Parent).idw_data.Describe(colname + ".edit.Codetable");
        // Drop-down list, radio buttons or a code table: the column's "values" list is copied into
        // column 4, which becomes an editable drop-down list.
        if ((editstyle == "ddlb" | editstyle == "radiobuttons" | codetable == "yes")) {
          Modify("#4.values='" + ((c__uw_query) Parent).idw_data.Describe(colname + ".values") + "' #4.ddlb.allowedit=yes #4.ddlb.VScrollBar=yes");
        } else if (editstyle == "dddw") {
          // For a drop-down DataWindow the display and data column names tell which fields of the
          // child rows to copy.
          displaycolumn = ((c__uw_query) Parent).idw_data.Describe(colname + ".dddw.DisplayColumn");
          datacolumn = ((c__uw_query) Parent).idw_data.Describe(colname + ".dddw.DataColumn");
          ((c__uw_query) Parent).idw_data.GetChild(colname, ref ldwc_dddw);
          // The child is retrieved through the application's SQLCA transaction before its rows are
          // read.
          ldwc_dddw.SetTransObject(c__computer.GetCurrentApplication().sqlca);
          ldwc_dddw.Retrieve();
          ClearValues(new PBInt(4));
          for (li_i = new PBInt(1); li_i <= ldwc_dddw.RowCount(); li_i++) {
            // Each child row becomes "display<tab>data", with the data value turned into a string
            // by the column's type, so ue_storevalue's SetText maps the display text back to that
            // data.
            if (datatype == "char") {
              SetValue(new PBInt(4), li_i, ldwc_dddw.GetItemString(li_i, displaycolumn) + "\t" + ldwc_dddw.GetItemString(li_i, datacolumn));
            } else if (datatype == "date") {
              SetValue(new PBInt(4), li_i, ldwc_dddw.GetItemString(li_i, displaycolumn) + "\t" + PBSystemFunctions.String(ldwc_dddw.GetItemDate(li_i, datacolumn)));
            } else if (datatype == "time") {
              SetValue(new PBInt(4), li_i, ldwc_dddw.GetItemString(li_i, displaycolumn) + "\t" + PBSystemFunctions.String(ldwc_dddw.GetItemTime(li_i, datacolumn)));
            } else if (datatype == "datetime" || datatype == "timestamp") {
              SetValue(new PBInt(4), li_i, ldwc_dddw.GetItemString(li_i, displaycolumn) + "\t" + PBSystemFunctions.String(ldwc_dddw.GetItemDateTime(li_i, datacolumn)));
            } else {
              SetValue(new PBInt(4), li_i, ldwc_dddw.GetItemString(li_i, displaycolumn) + "\t" + PBSystemFunctions.String(ldwc_dddw.GetItemNumber(li_i, datacolumn)));
            }
          }
          Modify("#4.ddlb.allowedit=yes #4.ddlb.VScrollBar=yes");
        } else {
          // Plain edit columns get no choices: old values are cleared and the code table is turned
          // off.
          ClearValues(new PBInt(4));
          Modify("#4.edit.codetable=false");
        }
      }
      /// <summary>
      /// Reacts to user edits only, while ib_inprocess is false. Bracket and logic cells are
      /// checked and accepted directly. Other edits are applied at once, and then the value list
      /// and column 7 are refreshed for the row.
      /// </summary>
      [PBEventToken(PBEventTokens.pbm_dwnitemchange)]
      [PBEvent("itemchanged")]
      public override PBLong itemchanged(PBLong row, PBDWObject dwo, PBString data) {
        PBString val = PBString.DefaultValue;
        if (!((c__uw_query) Parent).ib_inprocess) {
          if (PBSystemFunctions.IsValid(dwo)) {
            // Bracket cells are checked with of_checkp; returning 1 rejects the text and keeps
            // focus on the cell.
            if ((GetColumn() == new PBInt(3) | GetColumn() == new PBInt(5))) {
              if (!((c__uw_query) Parent).of_checkp(data)) {
                PBWebFunctions.MessageBox("系统提示", "括号中只能使用'('或')'字符,且'(',')'不能连续出现 !");
                return (PBLong) new PBInt(1);
              }
              return (PBLong) new PBInt(0);
            }
            // The logic cell needs no further work and is accepted as typed.
            if (GetColumn() == new PBInt(6)) {
              return (PBLong) new PBInt(0);
            }
          }
          // The edit is applied at once so the handlers below read the new value rather than the
          // old one.
          AcceptText();
          if (PBSystemFunctions.IsNull(GetItemString(GetRow(), new PBInt(1)))) {
            return new PBLong(0);
          }
          // Choosing a new column changes the value cell's list to match that column.
          if (GetColumn() == new PBInt(1)) {
            ue_changestyle(GetRow());
          }
          val = GetItemString(GetRow(), new PBInt(4));
          // An empty value clears column 7; otherwise ue_storevalue rebuilds it and may change the
          // operator.
          if ((PBSystemFunctions.IsNull(val) | PBSystemFunctions.Len(PBSystemFunctions.Trim(val)) == new PBInt(0))) {
            SetItem(GetRow(), new PBInt(7), "");
          } else {
            ue_storevalue(GetRow());
          }
        }
        // Returns 2 because the value was already applied by AcceptText and possibly rewritten by
        // ue_storevalue; rejecting the pending text keeps it from being written again while focus
        // can still move.
        return (PBLong) new PBInt(2);
      }
      /// <summary>
      /// Reloads the value cell's choices for the newly current row, since each row may refer to a
      /// different column; row 0 means there is no row.
      /// </summary>
      [PBEventToken(PBEventTokens.pbm_dwnrowchange)]
      [PBEvent("rowfocuschanged")]
      public override PBLong rowfocuschanged(PBLong currentrow) {
        if (GetRow() == new PBInt(0)) {
          return new PBLong(0);
        } else {
          ue_changestyle(GetRow());
          return new PBLong(0);
        }
      }
      /// <summary>
      /// Fills in the logic word when leaving a row, and always returns 0 so the move goes ahead.
      /// </summary>
      [PBEventToken(PBEventTokens.pbm_dwnrowchanging)]
      [PBEvent("rowfocuschanging")]
      public override PBLong rowfocuschanging(PBLong currentrow, PBLong newrow) {
        PBString val = PBString.DefaultValue;
        PBInt i = PBInt.DefaultValue;
        if (currentrow == new PBInt(0)) {
          return new PBLong(0);
        }
        // Checks columns 1, 2 and 4, skipping the bracket column 3; if any is empty, the row is
        // left as it is.
        for (i = new PBInt(1); i <= new PBInt(4); i++) {
          if (i == new PBInt(3)) {
            continue;
          }
          val = GetItemString(currentrow, i);
          if ((PBSystemFunctions.IsNull(val) | val == "")) {
            return new PBLong(0);
          }
        }
        // A complete row with no logic word gets "and", matching the default that cb_ok uses.
        if (PBSystemFunctions.IsNull(GetItemString(currentrow, new PBInt(6)))) {
          SetItem(currentrow, new PBInt(6), "and");
        }
        return new PBLong(0);
      }
      /// <summary>
      /// Returns 1 so a rejected value produces no system error message.
      /// </summary>
      [PBEventToken(PBEventTokens.pbm_dwnitemvalidationerror)]
      [PBEvent("itemerror")]
      public override PBLong itemerror(PBLong row, PBDWObject dwo, PBString data) {
        return (PBLong) new PBInt(1);
      }
      private void _init() {
        X = new PBInt(5);
        Y = new PBInt(4);
        Width = new PBInt(2683);
        Height = new PBInt(636);
        TabOrder = new PBInt(10);
        DataObject = new PBString("d_retrieve");
        BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
        VScrollBar = new PBBoolean(true);
        LiveScroll = new PBBoolean(true);
        ID = "dw_seek";
        // Connects the event handlers above; dw_seek uses the d_retrieve layout, whose seven
        // columns match the indexes used in this window.
        ItemChangedEvent += new PBM_EventHandler_dwn_ldws(this.itemchanged);
        RowFocusChangedEvent += new PBM_EventHandler_l(this.rowfocuschanged);
        RowFocusChangingEvent += new PBM_EventHandler_ll(this.rowfocuschanging);
        ItemErrorEvent += new PBM_EventHandler_dwn_ldws(this.itemerror);
        OnInitialUpdate();
      }
      public c__dw_seek() {
        _init();
      }
    }
    #endregion
  }
}
