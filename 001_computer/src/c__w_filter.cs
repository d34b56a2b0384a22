/*
 * Builds a row filter for a DataWindow handed in as the open parameter, applies it to that
 * DataWindow, and closes. When the window opens, the target's visible columns are offered as
 * choices in column 1 of the dw_seek grid, except those tagged noseek. Each grid row holds a
 * target column, an operator, the typed value, an and/or joiner and a stored expression in columns
 * 1 to 5. Edits go through itemchanged, which adapts the value editor with ue_changestyle and
 * turns typed text into a literal list with ue_storevalue; the shared ib_inprocess flag stops that
 * event from re-entering. The OK button validates every row, joins the stored expressions into one
 * filter string, applies it to idw_data and closes the window.
 */
using System;
using System.Web;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;
using PBWebFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroup("w_filter", PBGroupType.Window, @"c:\311\311.pbl", null)]
[PBFieldInfoCollection(
	"X", 517, typeof(PBInt),
	"Y", 700, typeof(PBInt),
	"Width", 2565, typeof(PBInt),
	"Height", 864, typeof(PBInt),
	"TitleBar", true, typeof(PBBoolean),
	"Title", "条件过滤", typeof(PBString),
	"BackColor", 79741120, typeof(PBLong),
	"ControlMenu", true, typeof(PBBoolean)
)]
public partial class c__w_filter : PBWindow
{
	/// <summary>
	/// Normalises a date-time string by splitting it at the first space after trimming. The left
	/// part is the date and the right part is the time. If there is no space, the whole text is the
	/// time when IsTime accepts it, and the date otherwise; the missing half is filled from
	/// Date("") or Time("") turned back into a string. The result is DateTime of both halves as a
	/// string, or "" when either half fails its check. For example, "abc 10:30" returns "" because
	/// "abc" is not a date.
	/// </summary>
	[PBFunction("of_convertdatetime", new string[]{"string"}, PBModifier.None, PBFunctionType.Function)]
	public virtual PBString of_convertdatetime(PBString al_string)
	{
		PBInt li_pos = PBInt.DefaultValue; PBString ldt_date = PBString.DefaultValue, ldt_time = PBString.DefaultValue;
		al_string = PBSystemFunctions.Trim(al_string);
		// Char(32) is a space; Pos returns 0 when there is none, which selects the single-part
		// branches below.
		li_pos = (PBInt)PBSystemFunctions.Pos(al_string, PBSystemFunctions.Char(32));
		if (li_pos > 0)
		{
			ldt_date = PBSystemFunctions.RightTrim(PBSystemFunctions.Left(al_string, li_pos - 1));
			ldt_time = PBSystemFunctions.LeftTrim(PBSystemFunctions.Mid(al_string, li_pos + 1));
		}
		else
			if ( ! PBSystemFunctions.IsTime(al_string))
			{
				ldt_date = al_string;
				ldt_time = PBSystemFunctions.String(PBSystemFunctions.Time(""));
			}
			else
			{
				ldt_date = PBSystemFunctions.String(PBSystemFunctions.Date(""));
				ldt_time = al_string;
			}
		// Both halves must pass their own check; a valid time next to an invalid date still yields
		// "".
		if (PBSystemFunctions.IsDate(ldt_date) & PBSystemFunctions.IsTime(ldt_time))
			return PBSystemFunctions.String(PBSystemFunctions.DateTime(PBSystemFunctions.Date(ldt_date), PBSystemFunctions.Time(ldt_time)));
		else
			return "";
	}

	/// <summary>
	/// Applies the same split and the same date and time checks as of_convertdatetime, but only
	/// reports whether conversion would succeed. ue_storevalue calls this first so it calls
	/// of_convertdatetime only for text this accepts.
	/// </summary>
	[PBFunction("of_isdatetime", new string[]{"string"}, PBModifier.None, PBFunctionType.Function)]
	public virtual PBBoolean of_isdatetime(PBString al_string)
	{
		PBInt li_pos = PBInt.DefaultValue; PBString ldt_date = PBString.DefaultValue, ldt_time = PBString.DefaultValue;
		al_string = PBSystemFunctions.Trim(al_string);
		li_pos = (PBInt)PBSystemFunctions.Pos(al_string, PBSystemFunctions.Char(32));
		if (li_pos > 0)
		{
			ldt_date = PBSystemFunctions.RightTrim(PBSystemFunctions.Left(al_string, li_pos - 1));
			ldt_time = PBSystemFunctions.LeftTrim(PBSystemFunctions.Mid(al_string, li_pos + 1));
		}
		else
			if ( ! PBSystemFunctions.IsTime(al_string))
			{
				ldt_date = al_string;
				ldt_time = PBSystemFunctions.String(PBSystemFunctions.Time(""));
			}
			else
			{
				ldt_date = PBSystemFunctions.String(PBSystemFunctions.Date(""));
				ldt_time = al_string;
			}
		if (PBSystemFunctions.IsDate(ldt_date) & PBSystemFunctions.IsTime(ldt_time))
			return true;
		else
			return false;
	}

	/// <summary>
	/// Creates the five child controls and registers them in the window's Control array; destroy
	/// releases the same five objects.
	/// </summary>
	[PBEvent("create")]
	public override void create()
	{
		cb_cancel = (c__cb_cancel)CreateInstance(this, "c__cb_cancel");
		cb_ok = (c__cb_ok)CreateInstance(this, "c__cb_ok");
		cb_delete = (c__cb_delete)CreateInstance(this, "c__cb_delete");
		cb_insert = (c__cb_insert)CreateInstance(this, "c__cb_insert");
		dw_seek = (c__dw_seek)CreateInstance(this, "c__dw_seek");
		// The array is bounded 1 to 5, matching the five controls created just above; a control
		// added to the window must also be added here and in destroy.
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[] {1, 5}), new PBDragObject[] {cb_cancel, cb_ok, cb_delete, cb_insert, dw_seek}));
	}

	[PBEvent("destroy")]
	public override void destroy()
	{
		PBSession.CurrentSession.DestroyObject(cb_cancel);
		PBSession.CurrentSession.DestroyObject(cb_ok);
		PBSession.CurrentSession.DestroyObject(cb_delete);
		PBSession.CurrentSession.DestroyObject(cb_insert);
		PBSession.CurrentSession.DestroyObject(dw_seek);
	}

	/// <summary>
	/// Takes the target DataWindow from the message's PowerObjectParm and fills the code table of
	/// column 1 in dw_seek with its filterable columns. It then adds the first empty condition row.
	/// </summary>
	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open()
	{
		PBInt li_loop = PBInt.DefaultValue, li_columncount = PBInt.DefaultValue; PBString ls_name = PBString.DefaultValue, ls_text = PBString.DefaultValue;
		// PBCheckNull guards the cast so that a missing parameter reaches the IsValid test below
		// rather than failing here.
		idw_data = (PBDataWindow)((PBPowerObject)PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm));
		// Without a valid target there is nothing to filter, so the window shows a usage message
		// and closes itself.
		if ( ! PBSystemFunctions.IsValid(idw_data))
		{
			PBWebFunctions.MessageBox("使用方法错误!", "请传递数据窗口名称!");
			PBWebFunctions.Close(this);
			return 0;
		}
		dw_seek.Move(0, 0);
		// Only the width is changed, so the grid spans the window's workspace while keeping its
		// designed height.
		dw_seek.Resize(WorkSpaceWidth(), dw_seek.Height);
		// Walks the property chain Object.datawindow.column.count on the target to get how many
		// columns it has.
		PBAny lany_column = ((PBExtObject)idw_data.Object)["datawindow", PBBoolean.False];
		lany_column = ((PBExtObject)lany_column.Value)["column", PBBoolean.False];
		li_columncount = PBSystemFunctions.Integer(((PBExtObject)lany_column.Value)["count", PBBoolean.True]);
		for (li_loop = 1;li_loop <= li_columncount;li_loop++)
		{
			// Columns are addressed by number as #n; a column is skipped when its tag is noseek or
			// when it is hidden with Visible 0.
			if (idw_data.Describe("#" + PBSystemFunctions.String(li_loop) + ".tag") != "noseek" & idw_data.Describe("#" + PBSystemFunctions.String(li_loop) + ".Visible") != "0")
			{
				ls_name = idw_data.Describe("#" + PBSystemFunctions.String(li_loop) + ".name");
				// The header label is looked up by the naming pattern <column>_t; Describe returns
				// "!" when no such object exists.
				ls_text = idw_data.Describe(ls_name + "_t.text");
				// A column with no header text or with an @-prefixed text is left out. Each entry
				// is stored as "text<tab>name", so the user sees the header while column 1 holds
				// the real column name.
				if (ls_text != "!" & PBSystemFunctions.Left(ls_text, 1) != "@")
					dw_seek.SetValue(1, li_loop, ls_text + "\t" + ls_name);
			}
		}
		c__uf_setcurrow.uf_setcurrow(dw_seek);
		// Fires the insert button so the user starts with one empty condition row focused on
		// column 1.
		cb_insert.TriggerEvent(PBTrigEvent.Clicked);
		return 0;
	}

	/// <summary>
	/// Closes the filter window if the target DataWindow has been destroyed while this window was
	/// inactive.
	/// </summary>
	[PBEvent("activate")]
	[PBEventToken(PBEventTokens.WM_NULL)]
	public override PBLong activate()
	{
		if ( ! PBSystemFunctions.IsValid(idw_data))
			PBWebFunctions.Close(this);
		return 0;
	}

	public c__cb_cancel cb_cancel = null;
	public c__cb_ok cb_ok = null;
	public c__cb_delete cb_delete = null;
	public c__cb_insert cb_insert = null;
	public c__dw_seek dw_seek = null;
	/// <summary>
	/// Target DataWindow whose Describe data drives the choices, and whose filter is replaced when
	/// OK is pressed.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, "idw_data", null, "w_filter", null, null, PBModifier.None, "")]
	public PBDataWindow idw_data = null;
	/// <summary>
	/// Set while ue_storevalue rewrites grid cells, so the itemchanged events raised by its SetText
	/// and AcceptText calls return at once.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, "ib_inprocess", null, "w_filter", null, null, PBModifier.None, "")]
	public PBBoolean ib_inprocess = PBBoolean.DefaultValue;
	public c__w_filter()
	{
		_init();
	}

	/// <summary>
	/// Closes the window without touching the target's current filter; Cancel = true lets the Esc
	/// key trigger it.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 2235, typeof(PBInt),
		"Y", 660, typeof(PBInt),
		"Width", 293, typeof(PBInt),
		"Height", 88, typeof(PBInt),
		"TabOrder", 50, typeof(PBInt),
		"Text", "取消", typeof(PBString),
		"Cancel", true, typeof(PBBoolean),
		"TextSize", -10, typeof(PBInt),
		"Weight", 400, typeof(PBInt),
		"FaceName", "宋体", typeof(PBString)
	)]
	public class c__cb_cancel : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBWebFunctions.Close((c__w_filter)Parent);
			return 0;
		}

		private void _init()
		{
			X = 2235;
			Y = 660;
			Width = 293;
			Height = 88;
			TabOrder = 50;
			Text = "取消";
			Cancel = true;
			TextSize = -10;
			Weight = 400;
			FaceName = "宋体";
			FontCharSet = PBFontCharSet.GB2312;
			FontPitch = PBFontPitch.Variable;
			ID = "cb_cancel";
			// The clicked handler is attached in _init, so the attribute on clicked alone does not
			// connect it to the button.
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_cancel()
		{
			_init();
		}
	}

	/// <summary>
	/// Validates the condition rows, builds one filter expression from them and applies it to
	/// idw_data.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 1911, typeof(PBInt),
		"Y", 660, typeof(PBInt),
		"Width", 293, typeof(PBInt),
		"Height", 88, typeof(PBInt),
		"TabOrder", 40, typeof(PBInt),
		"Text", "确定", typeof(PBString),
		"TextSize", -10, typeof(PBInt),
		"Weight", 400, typeof(PBInt),
		"FaceName", "宋体", typeof(PBString)
	)]
	public class c__cb_ok : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBInt li_row = PBInt.DefaultValue, li_column = PBInt.DefaultValue; PBString ls_sql = PBString.DefaultValue, ls_columnname = PBString.DefaultValue, ls_coltype = PBString.DefaultValue, ls_operator = PBString.DefaultValue, ls_value = PBString.DefaultValue, ls_andor = PBString.DefaultValue; PBLong ll_count = PBLong.DefaultValue;
			((c__w_filter)Parent).dw_seek.AcceptText();
			// With no rows, or only one row whose column and operator are both empty, the filter
			// becomes "". Applying that clears any earlier filter on the target.
			ll_count = ((c__w_filter)Parent).dw_seek.RowCount();
			if (ll_count == 0)
				ls_sql = "";
			else
				if (ll_count == 1 & PBSystemFunctions.IsNull(((c__w_filter)Parent).dw_seek.GetItemString(1, 1)) & PBSystemFunctions.IsNull(((c__w_filter)Parent).dw_seek.GetItemString(1, 2)))
					ls_sql = "";
				else
				{
					// First pass, validation only: columns 1 and 2 must be filled, and column 5
					// must hold an expression unless the operator contains isnull. The first
					// failure shows a message, moves focus to the faulty cell and abandons OK
					// without filtering.
					for (li_row = 1;li_row <= (PBInt)ll_count;li_row++)
					{
						for (li_column = 1;li_column <= 2;li_column++)
						{
							if (PBSystemFunctions.IsNull(((c__w_filter)Parent).dw_seek.GetItemString(li_row, li_column)))
								{
									PBWebFunctions.MessageBox("提示", "第 " + PBSystemFunctions.String(li_row) + " 行第 " + PBSystemFunctions.String(li_column) + " 列不能为空!");
									((c__w_filter)Parent).dw_seek.ScrollToRow(li_row);
									((c__w_filter)Parent).dw_seek.SetColumn(li_column);
									return 0;
								}
						}
						ls_operator = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 2);
						ls_value = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 5);
						if (PBSystemFunctions.Pos(ls_operator, "isnull") == 0 & (PBSystemFunctions.IsNull(ls_value) | ls_value == ""))
							{
								PBWebFunctions.MessageBox("系统提示", "第 " + PBSystemFunctions.String(li_row) + " 行字段值没有输入或不合法!");
								((c__w_filter)Parent).dw_seek.ScrollToRow(li_row);
								((c__w_filter)Parent).dw_seek.SetColumn(3);
								return 0;
							}
						// A missing joiner defaults to and, so the second pass can always append
						// column 4.
						if (PBSystemFunctions.IsNull(((c__w_filter)Parent).dw_seek.GetItemString(li_row, 4)))
							((c__w_filter)Parent).dw_seek.SetItem(li_row, 4, "and");
					}
					ls_sql = "";
					// Second pass: each row contributes one clause followed by its joiner and a
					// space, in row order.
					for (li_row = 1;li_row <= (PBInt)ll_count;li_row++)
					{
						ls_columnname = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 1);
						// Any coltype that starts with char is folded to char, so char(n) of any
						// length takes the text branches.
						ls_coltype = ((c__w_filter)Parent).idw_data.Describe(ls_columnname + ".coltype");
						if (PBSystemFunctions.Left(ls_coltype, 4) == "char")
						{
							ls_coltype = "char";
						}
						ls_operator = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 2);
						if (PBSystemFunctions.Pos(ls_operator, "like") > 0)
						{
							// The trailing character of a like operator is dropped, so like1 and
							// not like2 become like and not like. The pattern itself is already
							// stored in column 5.
							ls_operator = PBSystemFunctions.Left(ls_operator, PBSystemFunctions.Len(ls_operator) - 1);
						}
						ls_andor = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 4);
						ls_value = ((c__w_filter)Parent).dw_seek.GetItemString(li_row, 5);
						if (PBSystemFunctions.Pos(ls_operator, "isnull") > 0)
						{
							if (ls_coltype == "char")
							{
								if (ls_operator == "isnull")
								{
									// For text columns, is-null also matches blank values: the
									// clause becomes isnull(col) or Trim(col)='' followed by the
									// joiner.
									ls_sql = ls_sql + "isnull(" + ls_columnname + ") or Trim(" + ls_columnname + ")='' " + ls_andor + " ";
								}
								else
								{
									// Every other operator containing isnull is treated as its
									// negation on a text column: the value must be non-null and
									// non-blank.
									ls_sql = ls_sql + "(not isnull(" + ls_columnname + ")) and Trim(" + ls_columnname + ")<>'' " + ls_andor + " ";
								}
							}
							else
							{
								// For non-text columns the operator is used as a function name,
								// e.g. isnull(amount).
								ls_sql = ls_sql + ls_operator + "(" + ls_columnname + ") " + ls_andor + " ";
							}
						}
						else
						{
							// A % in the value means a like pattern, so a non-text column is
							// wrapped in string() before matching.
							if (ls_coltype != "char" & PBSystemFunctions.Pos(ls_value, "%") > 0)
							{
								ls_sql = ls_sql + "(string(" + ls_columnname + ") " + ls_operator + " " + ls_value + ") " + ls_andor + " ";
							}
							else
							{
								// Example: column name, operator like (from like1), value 'ab%'
								// and joiner and give "( name like 'ab%') and ".
								ls_sql = ls_sql + "( " + ls_columnname + " " + ls_operator + " " + ls_value + ") " + ls_andor + " ";
							}
						}
					}
					if (PBSystemFunctions.Len(ls_sql) > 0)
					{
						// Removes the last four characters, which is exactly the trailing "and "
						// after the final clause.
						ls_sql = PBSystemFunctions.Left(ls_sql, PBSystemFunctions.Len(ls_sql) - 4);
					}
				}
			((c__w_filter)Parent).idw_data.SetFilter(ls_sql);
			((c__w_filter)Parent).idw_data.Filter();
			((PBDragObject)((c__w_filter)Parent).idw_data).SetFocus();
			// Close runs after Filter and SetFocus, so the target is already filtered and focused
			// when this window goes away.
			PBWebFunctions.Close((c__w_filter)Parent);
			return 0;
		}

		private void _init()
		{
			X = 1911;
			Y = 660;
			Width = 293;
			Height = 88;
			TabOrder = 40;
			Text = "确定";
			TextSize = -10;
			Weight = 400;
			FaceName = "宋体";
			FontCharSet = PBFontCharSet.GB2312;
			FontPitch = PBFontPitch.Variable;
			ID = "cb_ok";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_ok()
		{
			_init();
		}
	}

	[PBFieldInfoCollection(
		"X", 1586, typeof(PBInt),
		"Y", 660, typeof(PBInt),
		"Width", 293, typeof(PBInt),
		"Height", 88, typeof(PBInt),
		"TabOrder", 30, typeof(PBInt),
		"Text", "删除", typeof(PBString),
		"TextSize", -10, typeof(PBInt),
		"Weight", 400, typeof(PBInt),
		"FaceName", "宋体", typeof(PBString)
	)]
	public class c__cb_delete : PBCommandButton
	{
		/// <summary>
		/// DeleteRow(0) deletes the grid's current row; the remaining rows keep their order.
		/// </summary>
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			((c__w_filter)Parent).dw_seek.DeleteRow(0);
			return 0;
		}

		private void _init()
		{
			X = 1586;
			Y = 660;
			Width = 293;
			Height = 88;
			TabOrder = 30;
			Text = "删除";
			TextSize = -10;
			Weight = 400;
			FaceName = "宋体";
			FontCharSet = PBFontCharSet.GB2312;
			FontPitch = PBFontPitch.Variable;
			ID = "cb_delete";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_delete()
		{
			_init();
		}
	}

	/// <summary>
	/// Appends an empty condition row at the end, makes it current and puts the cursor in the
	/// column choice.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 1262, typeof(PBInt),
		"Y", 656, typeof(PBInt),
		"Width", 293, typeof(PBInt),
		"Height", 88, typeof(PBInt),
		"TabOrder", 20, typeof(PBInt),
		"Text", "增加", typeof(PBString),
		"TextSize", -10, typeof(PBInt),
		"Weight", 400, typeof(PBInt),
		"FaceName", "宋体", typeof(PBString)
	)]
	public class c__cb_insert : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			((c__w_filter)Parent).dw_seek.SetRow(((c__w_filter)Parent).dw_seek.InsertRow(0));
			((c__w_filter)Parent).dw_seek.SetColumn(1);
			return 0;
		}

		private void _init()
		{
			X = 1262;
			Y = 656;
			Width = 293;
			Height = 88;
			TabOrder = 20;
			Text = "增加";
			TextSize = -10;
			Weight = 400;
			FaceName = "宋体";
			FontCharSet = PBFontCharSet.GB2312;
			FontPitch = PBFontPitch.Variable;
			ID = "cb_insert";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_insert()
		{
			_init();
		}
	}

	/// <summary>
	/// Grid of filter conditions built on the d_filter data object; its events keep columns 3 and 5
	/// in step with column 1.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 5, typeof(PBInt),
		"Y", 4, typeof(PBInt),
		"Width", 2523, typeof(PBInt),
		"Height", 632, typeof(PBInt),
		"TabOrder", 10, typeof(PBInt),
		"DataObject", "d_filter", typeof(PBString),
		"VScrollBar", true, typeof(PBBoolean),
		"LiveScroll", true, typeof(PBBoolean)
	)]
	public class c__dw_seek : PBDataWindow
	{
		/// <summary>
		/// Handles Enter inside the grid. On the last column of the last row it only returns 1.
		/// Anywhere else it sends a message to its own window handle.
		/// </summary>
		[PBEvent("ue_enter")]
		[PBEventToken(PBEventTokens.pbm_dwnprocessenter)]
		public virtual PBLong ue_enter()
		{
			PBAny lany_column = ((PBExtObject)Object)["datawindow", PBBoolean.False];
			lany_column = ((PBExtObject)lany_column.Value)["column", PBBoolean.False];
			// The last column is taken as the column count minus one, so the final column of the
			// data object is left out of this check.
			if ((bool)(GetRow() == RowCount() & GetColumn() == PBSystemFunctions.Integer(((PBExtObject)lany_column.Value)["count", PBBoolean.True]) - 1))
				return 1;
			PBWebFunctions.Send(PBWebFunctions.Handle(this), 256, 9, PBSystemFunctions.Long(0,0));
			return 1;
		}

		/// <summary>
		/// Turns the text shown in column 3 of row al_row into a literal, or a list of literals,
		/// stored in column 5. It also switches the operator in column 2 to match how many values
		/// were given.
		/// </summary>
		[PBEvent("ue_storevalue")]
		public virtual void ue_storevalue(PBLong al_row)
		{
			PBString ls_find = PBString.DefaultValue, ls_coltype = PBString.DefaultValue, ls_sql = PBString.DefaultValue, lsv_expression = PBString.DefaultValue, ls_columnnametext = PBString.DefaultValue, ls_operator = PBString.DefaultValue; PBInt li_pos = PBInt.DefaultValue, li_cnt = PBInt.DefaultValue; PBLong ll_row = PBLong.DefaultValue, ll_col = PBLong.DefaultValue;
			((c__w_filter)Parent).ib_inprocess = true;
			((c__w_filter)Parent).dw_seek.SetRedraw(false);
			// Type handling depends on the coltype of the target column named in column 1.
			ls_find = ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 1);
			ls_coltype = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".coltype");
			if (PBSystemFunctions.Left(ls_coltype, 4) == "char")
			{
				ls_coltype = "char";
			}
			// The current row and column are saved here and restored at the end, because SetText
			// below only writes to the current cell.
			ll_row = ((c__w_filter)Parent).dw_seek.GetRow();
			ll_col = ((c__w_filter)Parent).dw_seek.GetColumn();
			((c__w_filter)Parent).dw_seek.SetRow(al_row);
			((c__w_filter)Parent).dw_seek.SetColumn(3);
			// Reads the display form of column 3, so the pieces are the text the user sees even
			// when a code table is attached.
			ls_columnnametext = ((c__w_filter)Parent).dw_seek.Describe("Evaluate('LookUpDisplay(fieldvalue)'," + PBSystemFunctions.String(al_row) + ")");
			ls_sql = ls_columnnametext + ",";
			// Quotes are removed so that they cannot break the quoted literals built below; the
			// trailing comma added above ensures the last piece is split off like the rest.
			for (li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, "'");li_pos > 0;li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, "'"))
			{
				ls_sql = PBSystemFunctions.Replace(ls_sql, li_pos, 1,"");
			}
			for (li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, "\"");li_pos > 0;li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, "\""))
			{
				ls_sql = PBSystemFunctions.Replace(ls_sql, li_pos, 1,"");
			}
			ls_operator = ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 2);
			// A missing operator defaults to "=", and the default is also written back to the
			// grid.
			if (PBSystemFunctions.IsNull(ls_operator))
			{
				ls_operator = "=";
				((c__w_filter)Parent).dw_seek.SetItem(al_row, 2, "=");
			}
			lsv_expression = "";
			// Splits the text at commas; each non-empty piece is passed through column 3 and
			// appended to the expression with a trailing comma.
			li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, ",");
			for (;li_pos > 0;)
			{
				// SetText plus AcceptText pushes the piece through column 3's edit, so
				// GetItemString returns the stored data value. A code table can map a display text
				// to its data value this way.
				if (PBSystemFunctions.Left(ls_sql, li_pos - 1) != "")
				{
					((c__w_filter)Parent).dw_seek.SetText(PBSystemFunctions.Left(ls_sql, li_pos - 1));
					((c__w_filter)Parent).dw_seek.AcceptText();
					// like1 forms a prefix match 'x%', like2 a suffix match '%x', and any other
					// like a contains match '%x%'.
					if (PBSystemFunctions.Pos(ls_operator, "like") > 0)
					{
						if (ls_operator == "like1" | ls_operator == "not like1")
						{
							lsv_expression = lsv_expression + "'" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "%',";
						}
						else
							if (ls_operator == "like2" | ls_operator == "not like2")
							{
								lsv_expression = lsv_expression + "'%" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "',";
							}
							else
							{
								lsv_expression = lsv_expression + "'%" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "%',";
							}
					}
					else
						if (PBSystemFunctions.Pos(ls_operator, "isnull") > 0)
						{
						}
						else
						{
							// Text pieces are quoted. Date, datetime, timestamp and time pieces
							// are wrapped in date(), datetime() or time() only when they pass
							// validation, and anything else must be a number. A piece that fails
							// its check shows a message and is left out of the list.
							if (ls_coltype == "char")
							{
								lsv_expression = lsv_expression + "'" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "',";
							}
							else
								if (ls_coltype == "date")
								{
									if (PBSystemFunctions.IsDate(((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3)))
										lsv_expression = lsv_expression + "date('" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "'),";
									else
										PBWebFunctions.MessageBox("系统提示", ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + " 不是有效日期!");
								}
								else
									if (ls_coltype == "datetime" | ls_coltype == "timestamp")
									{
										// Datetime values are rewritten by of_convertdatetime into
										// one canonical string before being quoted.
										if (((c__w_filter)Parent).of_isdatetime(((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3)))
											lsv_expression = lsv_expression + "datetime('" + ((c__w_filter)Parent).of_convertdatetime(((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3)) + "'),";
										else
											PBWebFunctions.MessageBox("系统提示", ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + " 不是有效的日期时间!");
									}
									else
										if (ls_coltype == "time")
										{
											if (PBSystemFunctions.IsTime(((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3)))
												lsv_expression = lsv_expression + "time('" + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + "'),";
											else
												PBWebFunctions.MessageBox("系统提示", ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + " 不是有效时间!");
										}
										else
											if (PBSystemFunctions.IsNumber(((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3)))
												lsv_expression = lsv_expression + ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + ",";
											else
												PBWebFunctions.MessageBox("系统提示", ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 3) + " 不是有效数字!");
						}
				}
				// Drops the piece just handled, including its comma; the loop ends when no comma
				// remains.
				ls_sql = PBSystemFunctions.Mid(ls_sql, li_pos + 1);
				li_pos = (PBInt)PBSystemFunctions.Pos(ls_sql, ",");
			}
			// Removes the trailing comma of the last literal.
			if (PBSystemFunctions.Len(lsv_expression) > 0)
			{
				lsv_expression = PBSystemFunctions.Left(lsv_expression, PBSystemFunctions.Len(lsv_expression) - 1);
			}
			// Counts literals as commas plus one, or zero for an empty expression. For example,
			// typing 1,5 for a numeric column yields "1,5" and a count of 2.
			if (PBSystemFunctions.Len(lsv_expression) == 0)
			{
				li_cnt = 0;
			}
			else
			{
				li_cnt = 1;
			}
			for (li_pos = (PBInt)PBSystemFunctions.Pos(lsv_expression, ",");li_pos > 0;li_pos = (PBInt)PBSystemFunctions.Pos(lsv_expression, ",", li_pos + 1))
			{
				li_cnt++;
			}
			switch ((int)li_cnt)
			{
				case 0:
				break;

				// A single value cannot use between or in, so the operator reverts to "=".
				case 1:
					if (PBSystemFunctions.Pos(ls_operator, "between") > 0 | PBSystemFunctions.Pos(ls_operator, "in") > 0)
					{
						((c__w_filter)Parent).dw_seek.SetItem(al_row, 2, "=");
					}
				break;

				// Two values become between unless in was chosen. For in they are wrapped in
				// parentheses; otherwise they are joined with and, so "1,5" becomes "1 and 5".
				case 2:
					if (PBSystemFunctions.Pos(ls_operator, "between") == 0 & PBSystemFunctions.Pos(ls_operator, "in") == 0)
					{
						((c__w_filter)Parent).dw_seek.SetItem(al_row, 2, "between");
						ls_operator = "between";
					}
					if (PBSystemFunctions.Pos(ls_operator, "in") > 0)
					{
						lsv_expression = "(" + lsv_expression + ")";
					}
					else
					{
						li_pos = (PBInt)PBSystemFunctions.Pos(lsv_expression, ",");
						lsv_expression = PBSystemFunctions.Left(lsv_expression, li_pos - 1) + " and " + PBSystemFunctions.Mid(lsv_expression, li_pos + 1);
					}
				break;

				// Three or more values force the in operator and a parenthesised list such as
				// (1,2,3). Column 3 then gets its display text back and column 5 the expression.
				default:
					if (PBSystemFunctions.Pos(ls_operator, "in") == 0)
					{
						((c__w_filter)Parent).dw_seek.SetItem(al_row, 2, "in");
					}
					lsv_expression = "(" + lsv_expression + ")";
				break;
			}
			((c__w_filter)Parent).dw_seek.SetItem(al_row, 3, ls_columnnametext);
			((c__w_filter)Parent).dw_seek.SetItem(al_row, 5, lsv_expression);
			((c__w_filter)Parent).dw_seek.SetRow(ll_row);
			((c__w_filter)Parent).dw_seek.SetColumn((PBInt)ll_col);
			((c__w_filter)Parent).dw_seek.SetRedraw(true);
			((c__w_filter)Parent).ib_inprocess = false;
		}

		/// <summary>
		/// Adapts the value editor in column 3 to the edit style of the target column chosen in row
		/// al_row. The three cases are a fixed value list, a child DataWindow, or free text.
		/// </summary>
		[PBEvent("ue_changestyle")]
		public virtual void ue_changestyle(PBLong al_row)
		{
			// The child instance is created up front and filled by GetChild in the drop-down
			// DataWindow branch.
			PBString ls_find = PBString.DefaultValue, ls_coltype = PBString.DefaultValue, ls_style = PBString.DefaultValue, ls_displaycolumn = PBString.DefaultValue, ls_datacolumn = PBString.DefaultValue, as_codetable = PBString.DefaultValue; PBInt li_row = PBInt.DefaultValue; PBDataWindowChild ldw_child = (PBDataWindowChild)PBSessionBase.GetCurrentSession().CreateInstance(typeof(PBDataWindowChild));
			ls_find = ((c__w_filter)Parent).dw_seek.GetItemString(al_row, 1);
			ls_coltype = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".coltype");
			if (PBSystemFunctions.Left(ls_coltype, 4) == "char")
			{
				ls_coltype = "char";
			}
			ls_style = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".edit.style");
			as_codetable = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".edit.Codetable");
			// A drop-down list, radio buttons or a code table on the target means its value list
			// can be copied straight into column 3, with editing still allowed.
			if (ls_style == "ddlb" | ls_style == "radiobuttons" | as_codetable == "yes")
			{
				Modify("#3.values='" + ((c__w_filter)Parent).idw_data.Describe(ls_find + ".values") + "' #3.ddlb.allowedit=yes #3.ddlb.VScrollBar=yes");
			}
			else
				if (ls_style == "dddw")
				{
					// For a drop-down DataWindow, column 3's list is rebuilt from the child's rows
					// as "display<tab>data".
					ls_displaycolumn = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".dddw.DisplayColumn");
					ls_datacolumn = ((c__w_filter)Parent).idw_data.Describe(ls_find + ".dddw.DataColumn");
					((c__w_filter)Parent).idw_data.GetChild(ls_find, ref ldw_child);
					// Old entries are cleared first, so a shorter child list does not leave values
					// from an earlier column.
					ClearValues(3);
					for (li_row = 1;li_row <= (PBInt)ldw_child.RowCount();li_row++)
					{
						// The data value is read with the getter matching the column type and
						// converted to a string; unknown types are read as numbers.
						switch ((string)ls_coltype)
						{
							case "char":
								SetValue(3, li_row, ldw_child.GetItemString(li_row, ls_displaycolumn) + "\t" + ldw_child.GetItemString(li_row, ls_datacolumn));
							break;

							case "date":
								SetValue(3, li_row, ldw_child.GetItemString(li_row, ls_displaycolumn) + "\t" + PBSystemFunctions.String(ldw_child.GetItemDate(li_row, ls_datacolumn)));
							break;

							case "time":
								SetValue(3, li_row, ldw_child.GetItemString(li_row, ls_displaycolumn) + "\t" + PBSystemFunctions.String(ldw_child.GetItemTime(li_row, ls_datacolumn)));
							break;

							case "datetime":
							case "timestamp":
								SetValue(3, li_row, ldw_child.GetItemString(li_row, ls_displaycolumn) + "\t" + PBSystemFunctions.String(ldw_child.GetItemDateTime(li_row, ls_datacolumn)));
							break;

							default:
								SetValue(3, li_row, ldw_child.GetItemString(li_row, ls_displaycolumn) + "\t" + PBSystemFunctions.String(ldw_child.GetItemNumber(li_row, ls_datacolumn)));
							break;
						}
					}
					// Allowing edits keeps free entry possible, which ue_storevalue needs for
					// comma-separated value lists.
					Modify("#3.ddlb.allowedit=yes #3.ddlb.VScrollBar=yes");
				}
				else
				{
					// Any other style gets a plain edit with no value list.
					ClearValues(3);
					Modify("#3.edit.codetable=false");
				}
		}

		/// <summary>
		/// Reacts to a cell change, unless ue_storevalue is running. On an accepted change it
		/// returns 2, which in this library rejects the typed data while letting focus move; the
		/// values stored by ue_storevalue or SetItem are what remain.
		/// </summary>
		[PBEvent("itemchanged")]
		[PBEventToken(PBEventTokens.pbm_dwnitemchange)]
		public override PBLong itemchanged(PBLong row, PBDWObject dwo, PBString data)
		{
			PBString FS_data = PBString.DefaultValue;
			// During ue_storevalue, its own SetText and AcceptText calls raise this event;
			// returning 0 here stops the event from re-entering.
			if ( ! ((c__w_filter)Parent).ib_inprocess)
				{
					if (PBSystemFunctions.IsValid(dwo))
					{
						// Changing the joiner column stops here; if the changed column is named
						// mode, a new condition row is added as well.
						if (GetColumn() == 4)
						{
							if (((PBExtObject)dwo)["name", PBBoolean.True] == (PBAny)new PBString("mode"))
							{
								((c__w_filter)Parent).cb_insert.TriggerEvent(PBTrigEvent.Clicked);
								return 0;
							}
							return 0;
						}
					}
					
					// AcceptText commits the edit first, so the GetItemString calls below see the
					// new value.
					AcceptText();
					// Until a target column is chosen there is nothing to style or convert.
					if (PBSystemFunctions.IsNull(GetItemString(GetRow(), 1)))
					{
						return 0;
					}
					// Only a change of the chosen column rebuilds the value editor.
					if (GetColumn() == 1)
					{
						ue_changestyle(GetRow());
					}
					FS_data = GetItemString(GetRow(), 3);
					// An empty or blank value clears the stored expression; anything else is
					// reparsed by ue_storevalue.
					if (PBSystemFunctions.IsNull(FS_data) | PBSystemFunctions.Len(PBSystemFunctions.Trim(FS_data)) == 0)
					{
						SetItem(GetRow(), 5, "");
					}
					else
					{
						ue_storevalue(GetRow());
					}
			}
			else
				return 0;
			return 2;
		}

		/// <summary>
		/// Each time another row becomes current, column 3's editor is restyled for that row's
		/// chosen column.
		/// </summary>
		[PBEvent("rowfocuschanged")]
		[PBEventToken(PBEventTokens.pbm_dwnrowchange)]
		public override PBLong rowfocuschanged(PBLong currentrow)
		{
			// GetRow returns 0 when no row is current, e.g. after the last row is deleted.
			if (GetRow() == 0)
			{
					return 0;
			}
			ue_changestyle(GetRow());
			return 0;
		}

		/// <summary>
		/// Before focus leaves a row, fills in the default joiner. It returns 0 in every case, so
		/// the row change is never blocked.
		/// </summary>
		[PBEvent("rowfocuschanging")]
		[PBEventToken(PBEventTokens.pbm_dwnrowchanging)]
		public override PBLong rowfocuschanging(PBLong currentrow, PBLong newrow)
		{
			PBInt li_cnt = PBInt.DefaultValue;
			if (currentrow == 0)
			{
					return 0;
			}
			// Only a row with column, operator and value all filled gets the default joiner; an
			// incomplete row is left as it is.
			for (li_cnt = 1;li_cnt <= 3;li_cnt++)
			{
					if (PBSystemFunctions.IsNull(GetItemString(currentrow,li_cnt)))
					{
							return 0;
					}
			}
			if (PBSystemFunctions.IsNull(GetItemString(currentrow,4)))
			{
					SetItem(currentrow,4,"and");
			}
			return 0;
		}

		/// <summary>
		/// Applies the designer properties and attaches the three DataWindow event handlers.
		/// </summary>
		private void _init()
		{
			X = 5;
			Y = 4;
			Width = 2523;
			Height = 632;
			TabOrder = 10;
			DataObject = "d_filter";
			BorderStyle = PBBorderStyle.Lowered;
			VScrollBar = true;
			LiveScroll = true;
			ID = "dw_seek";
			this.ItemChangedEvent += new PBM_EventHandler_dwn_ldws(this.itemchanged);
			this.RowFocusChangedEvent += new PBM_EventHandler_l(this.rowfocuschanged);
			this.RowFocusChangingEvent += new PBM_EventHandler_ll(this.rowfocuschanging);
			this.OnInitialUpdate();
		}

		public c__dw_seek()
		{
			_init();
		}
	}
}
