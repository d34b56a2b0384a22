/*
 * A PowerBuilder window, run through the Sybase web runtime, that lets the user pick a
 * comma-separated list of codes, a spending threshold, a reward amount and a date range, and then
 * fills the dw_main DataWindow with matching data. open binds dw_main to the application's front
 * transaction and calls ue_refresh. ue_refresh splits the code list into a string array, checks
 * that both numeric boxes hold numbers, rewrites three computed-field expressions in dw_main from
 * those numbers, and retrieves with the two dates and the array. The cbx_1 checkbox fills the code
 * box, cbx_2 shows or hides the detail rows, and resize keeps dw_main below the date pickers.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;

[PBGroup("w_single_vipcardno", PBGroupType.Window, @"c:\311\vipanalyse.pbl", null)]
public partial class c__w_single_vipcardno : c__w_basewin_base
{
	/// <summary>
	/// Exposes the base window's dw_main typed as this window's nested c__dw_main, so the getter's
	/// cast throws if the base field ever holds a different DataWindow class.
	/// </summary>
	public c__w_single_vipcardno.c__dw_main dw_main
	{
		get
		{
			return (c__w_single_vipcardno.c__dw_main) base.dw_main;
		}
		set
		{
			base.dw_main = value;
		}
	}

	/// <summary>
	/// Same retyping as dw_main, for the title text control inherited from the base window.
	/// </summary>
	public c__w_single_vipcardno.c__st_title st_title
	{
		get
		{
			return (c__w_single_vipcardno.c__st_title) base.st_title;
		}
		set
		{
			base.st_title = value;
		}
	}

	/// <summary>
	/// This and the other control fields stay null until create() instantiates them, so nothing may
	/// touch them before create has run.
	/// </summary>
	public c__cbx_1 cbx_1 = null;

	public c__sle_1 sle_1 = null;

	public c__st_1 st_1 = null;

	public c__sle_2 sle_2 = null;

	public c__st_2 st_2 = null;

	public c__sle_3 sle_3 = null;

	public c__st_3 st_3 = null;

	public c__st_4 st_4 = null;

	public c__dp_1 dp_1 = null;

	public c__dp_2 dp_2 = null;

	public c__st_5 st_5 = null;

	public c__cbx_2 cbx_2 = null;

	[PBEventToken(PBEventTokens.pbm_open)]
	[PBEvent("open")]
	public override PBLong open()
	{
		// Passes the toolbar its button list as one comma-separated string.
		c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx,dc,dy"));
		st_title.Text = new PBString("会员单柜累计送");
		Title = st_title.Text;
		// The transaction must be bound before ue_refresh runs on the next line, because
		// ue_refresh ends in a Retrieve through this transaction.
		dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
		ue_refresh();
		return new PBLong(0);
	}

	[PBEvent("create")]
	public override void create()
	{
		// Holds the size of the Control array after base.create() has filled it, so this window's
		// controls are appended after the inherited ones and do not overwrite them.
		PBInt li_UpperBound = PBInt.DefaultValue;
		base.create();
		this.cbx_1 = (c__w_single_vipcardno.c__cbx_1) CreateInstance(this, "c__cbx_1");
		this.sle_1 = (c__w_single_vipcardno.c__sle_1) CreateInstance(this, "c__sle_1");
		this.st_1 = (c__w_single_vipcardno.c__st_1) CreateInstance(this, "c__st_1");
		this.sle_2 = (c__w_single_vipcardno.c__sle_2) CreateInstance(this, "c__sle_2");
		this.st_2 = (c__w_single_vipcardno.c__st_2) CreateInstance(this, "c__st_2");
		this.sle_3 = (c__w_single_vipcardno.c__sle_3) CreateInstance(this, "c__sle_3");
		this.st_3 = (c__w_single_vipcardno.c__st_3) CreateInstance(this, "c__st_3");
		this.st_4 = (c__w_single_vipcardno.c__st_4) CreateInstance(this, "c__st_4");
		this.dp_1 = (c__w_single_vipcardno.c__dp_1) CreateInstance(this, "c__dp_1");
		this.dp_2 = (c__w_single_vipcardno.c__dp_2) CreateInstance(this, "c__dp_2");
		this.st_5 = (c__w_single_vipcardno.c__st_5) CreateInstance(this, "c__st_5");
		this.cbx_2 = (c__w_single_vipcardno.c__cbx_2) CreateInstance(this, "c__cbx_2");
		li_UpperBound = (PBInt) PBSystemFunctions.UpperBound(Control);
		// Each Extend grows the array to the given index before assigning, placing the twelve
		// controls at base count + 1 through base count + 12.
		Control[Control.Extend(li_UpperBound + 1)] = this.cbx_1;
		Control[Control.Extend(li_UpperBound + 2)] = this.sle_1;
		Control[Control.Extend(li_UpperBound + 3)] = this.st_1;
		Control[Control.Extend(li_UpperBound + 4)] = this.sle_2;
		Control[Control.Extend(li_UpperBound + 5)] = this.st_2;
		Control[Control.Extend(li_UpperBound + 6)] = this.sle_3;
		Control[Control.Extend(li_UpperBound + 7)] = this.st_3;
		Control[Control.Extend(li_UpperBound + 8)] = this.st_4;
		Control[Control.Extend(li_UpperBound + 9)] = this.dp_1;
		Control[Control.Extend(li_UpperBound + 10)] = this.dp_2;
		Control[Control.Extend(li_UpperBound + 11)] = this.st_5;
		Control[Control.Extend(li_UpperBound + 12)] = this.cbx_2;
	}

	[PBEvent("destroy")]
	public override void destroy()
	{
		base.destroy();
		// Destroys the window's menu only if one is attached, then each of the twelve controls
		// created in create().
		if ((bool) PBSystemFunctions.IsValid(MenuID))
		{
			((IPBSession) PBSession.CurrentSession).DestroyObject(MenuID);
		}
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.cbx_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.sle_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.st_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.sle_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.st_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.sle_3);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.st_3);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.st_4);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.dp_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.dp_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.st_5);
		((IPBSession) PBSession.CurrentSession).DestroyObject(this.cbx_2);
	}

	[PBEventToken(PBEventTokens.pbm_size)]
	[PBEvent("resize")]
	public override PBLong resize(PBULong sizetype, PBInt newwidth, PBInt newheight)
	{
		PBLong ll_rc = PBLong.DefaultValue;
		// The base handler's result is kept in ll_rc but not returned; this event always returns
		// 0.
		ll_rc = base.resize(sizetype, newwidth, newheight);
		// Puts dw_main 8 units below the bottom of dp_2. With dp_2 at Y 348 and height 84,
		// dw_main.Y becomes 440.
		dw_main.Y = dp_2.Y + dp_2.Height + 8;
		// Fills the remaining workspace with an 8-unit bottom margin. With a workspace height of
		// 1500 and Y at 440, the height is 1052.
		dw_main.Height = WorkSpaceHeight() - dw_main.Y - 8;
		return new PBLong(0);
	}

	[PBEvent("ue_refresh")]
	public override void ue_refresh()
	{
		// Receives one entry per comma-separated piece of sle_1's text and is passed as the third
		// Retrieve argument.
		PBUnboundedStringArray par = new PBUnboundedStringArray();
		PBString ls_vipkinds = PBString.DefaultValue;
		PBLong ll_begin_date = PBLong.DefaultValue;
		PBLong ll_end_date = PBLong.DefaultValue;
		PBInt v = PBInt.DefaultValue;
		PBBoolean bFirst = PBBoolean.DefaultValue;
		PBDateTime ldt_begin_date = PBDateTime.DefaultValue;
		PBDateTime ldt_end_date = PBDateTime.DefaultValue;
		PBString ls_mod = PBString.DefaultValue;
		base.ue_refresh();
		ls_vipkinds = sle_1.Text;
		v = new PBInt(1);
		bFirst = new PBBoolean(true);
		// Peels off the text before the first comma on each pass. For example, "A,B,C" gives
		// par[1]="A" and leaves "B,C", then par[2]="B" and leaves "C". "C" has no comma, so it
		// becomes par[3] and the loop stops.
		while ((bool) bFirst)
		{
			if ((bool) (PBSystemFunctions.Pos(ls_vipkinds, new PBString(",")) > new PBInt(0)))
			{
				par[par.Extend(v)] = PBSystemFunctions.Mid(ls_vipkinds, new PBInt(1), PBSystemFunctions.Pos(ls_vipkinds, new PBString(",")) - new PBInt(1));
				// The remaining length is Len minus the comma position. For "A,B,C" that is 5 - 2
				// = 3 characters starting at position 3, giving "B,C".
				ls_vipkinds = PBSystemFunctions.Mid(ls_vipkinds, PBSystemFunctions.Pos(ls_vipkinds, new PBString(",")) + new PBInt(1), PBSystemFunctions.Len(ls_vipkinds) - PBSystemFunctions.Pos(ls_vipkinds, new PBString(",")));
			}
			else
			{
				// The last piece, or the whole text if there is no comma. Empty text therefore
				// yields a one-entry array holding an empty string, and a trailing comma yields an
				// empty last entry.
				par[par.Extend(v)] = ls_vipkinds;
				bFirst = new PBBoolean(false);
			}
			v = v + (short) 1;
		}
		// The split has already run, but if either amount box fails IsNumber, only a message is
		// shown and neither the expressions nor the data are touched.
		if ((bool) !PBSystemFunctions.IsNumber(sle_2.Text))
		{
			Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("请输入正确的累计参数！"));
		}
		else if ((bool) !PBSystemFunctions.IsNumber(sle_3.Text))
		{
			Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("请输入正确的累计参数！"));
		}
		else
		{
			dp_1.GetValue(ref ldt_begin_date);
			dp_2.GetValue(ref ldt_end_date);
			// Formatting as yyyymmdd and converting to Long turns each picked date into an
			// eight-digit year-month-day number, so numeric order matches date order. The time
			// part of the picker value is dropped.
			ll_begin_date = PBSystemFunctions.Long(PBSystemFunctions.String(ldt_begin_date, new PBString("yyyymmdd")));
			ll_end_date = PBSystemFunctions.Long(PBSystemFunctions.String(ldt_end_date, new PBString("yyyymmdd")));
			// The threshold text is pasted into the expression as typed. compute_3 becomes 1 when
			// the group-1 sum of vipconshist_calmny reaches the threshold, and 0 otherwise. The
			// whole expression is wrapped in single quotes inside the Modify string.
			ls_mod = new PBString("if (sum(  vipconshist_calmny for group 1) >=") + sle_2.Text + new PBString(",1,0)");
			dw_main.Modify(new PBString("compute_3.Expression='") + ls_mod + new PBString("'"));
			// compute_5 is the whole number of thresholds contained in compute_1. For example,
			// compute_1 = 1230 with threshold 500 gives int(2.46) = 2.
			ls_mod = new PBString("int( compute_1 /") + sle_2.Text + new PBString(")");
			dw_main.Modify(new PBString("compute_5.Expression='") + ls_mod + new PBString("'"));
			// compute_4 multiplies that count by the reward in sle_3. Continuing the example, with
			// a reward of 20: int(1230/500) * 20 = 40.
			ls_mod = new PBString("int( compute_1 /") + sle_2.Text + new PBString(") *") + sle_3.Text;
			dw_main.Modify(new PBString("compute_4.Expression='") + ls_mod + new PBString("'"));
			// The expressions are set before Retrieve, and the arguments go in this order: begin
			// date, end date, code array.
			dw_main.Retrieve(ll_begin_date, ll_end_date, par);
		}
	}

	/// <summary>
	/// The window's main DataWindow control. It sets its DataObject and ID when constructed.
	/// </summary>
	public class c__dw_main : c__w_basewin_base.c__dw_main
	{
		private void _init()
		{
			// This starting Y and height apply only until the first resize event, which recomputes
			// both from dp_2's position.
			this.Y = new PBInt(464);
			this.Height = new PBInt(820);
			DataObject = new PBString("dw_single_vipcard");
			ID = "dw_main";
			OnInitialUpdate();
		}

		public c__dw_main()
		{
			_init();
		}
	}

	public class c__st_title : c__w_basewin_base.c__st_title
	{
		private void _init()
		{
			ID = "st_title";
			OnInitialUpdate();
		}

		public c__st_title()
		{
			_init();
		}
	}

	/// <summary>
	/// The checkbox that fills sle_1 with every code from 001 to 099 when checked and clears it
	/// when unchecked.
	/// </summary>
	public class c__cbx_1 : PBCheckBox
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			PBInt bg_loop = PBInt.DefaultValue;
			// Checking the box appends codes to whatever sle_1 already holds. Unchecking it
			// replaces the text with an empty string rather than removing only the added codes.
			if ((bool) this.Checked)
			{
				bg_loop = new PBInt(1);
				// Runs for bg_loop 1 through 99, 99 passes in all. Each pass appends a comma and
				// bg_loop formatted with "000", so 7 becomes "007".
				for (;;)
				{
					((c__w_single_vipcardno) Parent).sle_1.Text = ((c__w_single_vipcardno) Parent).sle_1.Text + new PBString(",") + PBSystemFunctions.String(bg_loop, new PBString("000"));
					bg_loop += (short) 1;
					if ((bool) !(bg_loop <= new PBInt(99)))
					{
						break;
					}
				}
			}
			else
			{
				((c__w_single_vipcardno) Parent).sle_1.Text = new PBString("");
			}
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(23);
			this.Y = new PBInt(152);
			this.Width = new PBInt(334);
			this.Height = new PBInt(76);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("所有部门");
			ID = "cbx_1";
			// Connects the clicked override to the control's event so the handler runs on a button
			// click.
			ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
			OnInitialUpdate();
		}

		public c__cbx_1()
		{
			_init();
		}
	}

	/// <summary>
	/// The edit box holding the comma-separated code list that ue_refresh splits into the Retrieve
	/// array.
	/// </summary>
	public class c__sle_1 : PBSingleLineEdit
	{
		private void _init()
		{
			this.X = new PBInt(393);
			this.Y = new PBInt(140);
			this.Width = new PBInt(1943);
			this.Height = new PBInt(100);
			this.TabOrder = new PBInt(10);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "sle_1";
			OnInitialUpdate();
		}

		public c__sle_1()
		{
			_init();
		}
	}

	public class c__st_1 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(23);
			this.Y = new PBInt(268);
			this.Width = new PBInt(366);
			this.Height = new PBInt(52);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("单柜累计满:");
			FocusRectangle = new PBBoolean(false);
			ID = "st_1";
			OnInitialUpdate();
		}

		public c__st_1()
		{
			_init();
		}
	}

	/// <summary>
	/// The threshold amount used as the divisor and comparison value in the three computed
	/// expressions. It starts as "0" and must pass IsNumber before ue_refresh modifies or retrieves
	/// anything.
	/// </summary>
	public class c__sle_2 : PBSingleLineEdit
	{
		private void _init()
		{
			this.X = new PBInt(393);
			this.Y = new PBInt(248);
			this.Width = new PBInt(238);
			this.Height = new PBInt(92);
			this.TabOrder = new PBInt(20);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			Text = new PBString("0");
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "sle_2";
			OnInitialUpdate();
		}

		public c__sle_2()
		{
			_init();
		}
	}

	public class c__st_2 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(645);
			this.Y = new PBInt(268);
			this.Width = new PBInt(192);
			this.Height = new PBInt(52);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("元，送");
			FocusRectangle = new PBBoolean(false);
			ID = "st_2";
			OnInitialUpdate();
		}

		public c__st_2()
		{
			_init();
		}
	}

	/// <summary>
	/// The reward multiplier used in compute_4. It starts as "0" and must pass IsNumber like sle_2.
	/// </summary>
	public class c__sle_3 : PBSingleLineEdit
	{
		private void _init()
		{
			this.X = new PBInt(864);
			this.Y = new PBInt(248);
			this.Width = new PBInt(283);
			this.Height = new PBInt(92);
			this.TabOrder = new PBInt(30);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			Text = new PBString("0");
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "sle_3";
			OnInitialUpdate();
		}

		public c__sle_3()
		{
			_init();
		}
	}

	public class c__st_3 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(1189);
			this.Y = new PBInt(268);
			this.Width = new PBInt(110);
			this.Height = new PBInt(52);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("分");
			FocusRectangle = new PBBoolean(false);
			ID = "st_3";
			OnInitialUpdate();
		}

		public c__st_3()
		{
			_init();
		}
	}

	public class c__st_4 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(23);
			this.Y = new PBInt(364);
			this.Width = new PBInt(325);
			this.Height = new PBInt(52);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("日期范围:");
			FocusRectangle = new PBBoolean(false);
			ID = "st_4";
			OnInitialUpdate();
		}

		public c__st_4()
		{
			_init();
		}
	}

	/// <summary>
	/// The begin-date picker. ue_refresh reads its value with GetValue, and the picker limits the
	/// allowed range through MinDate and MaxDate.
	/// </summary>
	public class c__dp_1 : PBDatePicker
	{
		private void _init()
		{
			this.X = new PBInt(393);
			this.Y = new PBInt(348);
			this.Width = new PBInt(439);
			this.Height = new PBInt(84);
			this.TabOrder = new PBInt(30);
			BringToTop = new PBBoolean(true);
			Border = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			MaxDate = PBSystemFunctions.Date(new PBString("2999-12-31"));
			MinDate = PBSystemFunctions.Date(new PBString("1800-01-01"));
			Value = PBSystemFunctions.DateTime(PBSystemFunctions.Date(new PBString("2009-06-13")), PBSystemFunctions.Time(new PBString("10:25:17.000000")));
			TextSize = new PBInt(-10);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			CalendarFontWeight = new PBInt(400);
			TodaySection = new PBBoolean(true);
			TodayCircle = new PBBoolean(true);
			ID = "dp_1";
			OnInitialUpdate();
		}

		public c__dp_1()
		{
			_init();
		}
	}

	/// <summary>
	/// The end-date picker. Its Y and Height also decide where resize places dw_main.
	/// </summary>
	public class c__dp_2 : PBDatePicker
	{
		private void _init()
		{
			this.X = new PBInt(969);
			this.Y = new PBInt(348);
			this.Width = new PBInt(439);
			this.Height = new PBInt(84);
			this.TabOrder = new PBInt(40);
			BringToTop = new PBBoolean(true);
			Border = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			MaxDate = PBSystemFunctions.Date(new PBString("2999-12-31"));
			MinDate = PBSystemFunctions.Date(new PBString("1800-01-01"));
			Value = PBSystemFunctions.DateTime(PBSystemFunctions.Date(new PBString("2009-06-13")), PBSystemFunctions.Time(new PBString("10:25:17.000000")));
			TextSize = new PBInt(-10);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			CalendarFontWeight = new PBInt(400);
			TodaySection = new PBBoolean(true);
			TodayCircle = new PBBoolean(true);
			ID = "dp_2";
			OnInitialUpdate();
		}

		public c__dp_2()
		{
			_init();
		}
	}

	public class c__st_5 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(855);
			this.Y = new PBInt(368);
			this.Width = new PBInt(110);
			this.Height = new PBInt(52);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("到");
			FocusRectangle = new PBBoolean(false);
			ID = "st_5";
			OnInitialUpdate();
		}

		public c__st_5()
		{
			_init();
		}
	}

	/// <summary>
	/// The checkbox that shows or hides dw_main's detail rows by changing the detail band height
	/// through Modify, without retrieving again.
	/// </summary>
	public class c__cbx_2 : PBCheckBox
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			// A height of 92 makes the detail rows visible. A height of 0 collapses them so only
			// the other bands stay visible.
			if ((bool) this.Checked)
			{
				((c__w_single_vipcardno) Parent).dw_main.Modify(new PBString("DataWindow.Detail.Height='92'"));
			}
			else
			{
				((c__w_single_vipcardno) Parent).dw_main.Modify(new PBString("DataWindow.Detail.Height='0'"));
			}
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(1669);
			this.Y = new PBInt(368);
			this.Width = new PBInt(480);
			this.Height = new PBInt(64);
			BringToTop = new PBBoolean(true);
			TextSize = new PBInt(-10);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			Text = new PBString("显示明细");
			// The box starts checked, but the detail band height is only changed by a click, so
			// until then dw_main shows whatever height its DataObject defines.
			Checked = new PBBoolean(true);
			ID = "cbx_2";
			ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
			OnInitialUpdate();
		}

		public c__cbx_2()
		{
			_init();
		}
	}

	/// <summary>
	/// Runs the window-level _init when the window object is constructed, before create() builds
	/// the child controls.
	/// </summary>
	public c__w_single_vipcardno()
	{
		_init();
	}
}
