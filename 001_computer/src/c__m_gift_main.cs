/*
 * Builds a four-cascade menu bar whose items act on the application's frame window, w_main_base.
 * create registers the menu on the application object, then creates the cascades, and each
 * cascade's create builds its own items; destroy releases them in the same order. Items in m_base
 * and m_会员号码 open sheets into fields of the application object. Items in m_operate forward named
 * ue_* events to the active sheet through of_sheetevent, and items in m_window arrange the sheets.
 * mf_toolbar lets a caller pass a comma-separated code list that picks which m_operate toolbar
 * buttons are visible.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

[PBGroup("m_gift_main", PBGroupType.Menu, "c:\\311\\311.pbl", null)]
public class c__m_gift_main : PBMenu {

	/// <summary>
	/// Each cascade field stays null until create runs; mf_toolbar reads m_operate's items, so it
	/// may only be called after create.
	/// </summary>
	public c__m_base m_base = null;
	public c__m_会员号码 m_会员号码 = null;
	public c__m_operate m_operate = null;
	public c__m_window m_window = null;

	/// <summary>
	/// Builds the menu in a fixed order: InitMenu first, then registering this instance on the
	/// application object, then creating the four cascades, and publishing them through Item last,
	/// so Item never holds a null entry.
	/// </summary>
	[PBEvent("create")]
	public override void create ()
	{
		base.InitMenu(PBMenu.MenuType.Menu);
		// Storing this on the application object lets other code reach the live menu; if another
		// m_gift_main is created later, it replaces the reference.
		c__computer.GetCurrentApplication ().m_gift_main = this;
		// The class name is passed as a string that the compiler does not check against the class,
		// so renaming a nested class means updating this string too.
		m_base = (c__m_base) CreateInstance(this, "c__m_base");
		m_会员号码 = (c__m_会员号码) CreateInstance(this, "c__m_会员号码");
		m_operate = (c__m_operate) CreateInstance(this, "c__m_operate");
		m_window = (c__m_window) CreateInstance(this, "c__m_window");
		// The bounds {1, 4} make a one-based array whose upper bound must equal the number of
		// entries; the array order is the order the cascades appear on the bar.
		Item.AssignFrom(new PBBoundedArray(typeof(PBMenu), new PBArray.ArrayBounds(new int[] {1, 4}), new PBMenu[] {m_base, m_会员号码, m_operate, m_window}));
	}

	/// <summary>
	/// Destroys each cascade that create made; adding or removing a cascade means editing create,
	/// this method and the Item array together.
	/// </summary>
	[PBEvent("destroy")]
	public override void destroy ()
	{
		((IPBSession) PBSession.CurrentSession).DestroyObject(m_base);
		((IPBSession) PBSession.CurrentSession).DestroyObject(m_会员号码);
		((IPBSession) PBSession.CurrentSession).DestroyObject(m_operate);
		((IPBSession) PBSession.CurrentSession).DestroyObject(m_window);
	}

	// shows the m_operate toolbar items whose codes the sheet names, hides the others
	[PBFunction("mf_toolbar", new string[] {"string"}, PBModifier.PUBLIC, PBFunctionType.Function)]
	public virtual PBInt mf_toolbar (PBString as_codes)
	{
		// Lists all 24 m_operate items in Item order. Every one is hidden first, so items with no
		// code below, such as m_add or m_save, are always hidden after this call.
		PBMenu[] lm_items = new PBMenu[] {m_operate.m_refresh, m_operate.m_filter, m_operate.m_add, m_operate.m_del, m_operate.m_modify, m_operate.m_check, m_operate.m_confirm, m_operate.m_reject, m_operate.m_receive, m_operate.m_cancel, m_operate.m_finish, m_operate.m_save, m_operate.m_preview, m_operate.m_sum, m_operate.m_print, m_operate.m_closeshift, m_operate.m_sure, m_operate.m_batset, m_operate.m_indata, m_operate.m_query, m_operate.m_sort, m_operate.m_datasave, m_operate.m__u002d_1, m_operate.m_exit};
		// lm_coded and ls_codes are parallel arrays: the code at index i controls the item at
		// index i. For example, "qr" shows m_confirm, "dc" shows m_datasave and "tc" shows m_exit.
		PBMenu[] lm_coded = new PBMenu[] {m_operate.m_refresh, m_operate.m_filter, m_operate.m_confirm, m_operate.m_sort, m_operate.m_datasave, m_operate.m_print, m_operate.m_modify, m_operate.m_exit};
		// Both arrays must keep the same length and order. An extra code would index past the end
		// of lm_coded and throw, and an extra item would stay hidden.
		string[] ls_codes = new string[] {"sx", "gl", "qr", "px", "dc", "dy", "xg", "tc"};
		// Resetting every item first makes the result depend only on as_codes, not on what a
		// previous call left visible.
		foreach (PBMenu lm_item in lm_items) lm_item.ToolbarItemVisible = false;
		for (int li_i = 0; li_i < ls_codes.Length; li_i++) {
			// Wrapping both sides in commas matches whole codes only. For "sx,dy" the search runs
			// in ",sx,dy," and finds ",sx," and ",dy,", so m_refresh and m_print are shown. "sxa"
			// would not match ",sx,", and in "sx, dy" the code dy fails because of the space. An
			// empty list gives ",," and leaves every item hidden.
			lm_coded[li_i].ToolbarItemVisible = (bool)(Sybase.PowerBuilder.PBSystemFunctions.Pos(new PBString(",") + as_codes + new PBString(","), new PBString("," + ls_codes[li_i] + ",")) > new PBLong(0));
		}
		// Always returns 1, so the result says nothing about which items were shown.
		return new PBInt(1);
	}

	// each m_operate item fires its ue_* event on the active sheet
	public static PBLong of_sheetevent (PBString as_event)
	{
		// Reads the frame's active sheet at click time, so the event goes to whichever sheet is
		// active then.
		PBWindow lw_sheet = c__computer.GetCurrentApplication ().w_main_base.GetActiveSheet();
		// With no sheet open, or with a destroyed one, IsValid is false and the click does
		// nothing.
		if ((bool)Sybase.PowerBuilder.PBSystemFunctions.IsValid(lw_sheet)) {
			// TriggerEvent runs the named event at once on the sheet. Its result is dropped, so
			// any failure it reports, such as a sheet lacking that event, never reaches the
			// caller.
			lw_sheet.TriggerEvent(as_event);
		} 
		// Always 0, so callers cannot tell whether an event ran.
		return new PBLong(0);
	}

	/// <summary>
	/// The first cascade has nine items: four open sheets in the frame and m_quit closes the frame.
	/// </summary>
	public class c__m_base : PBMenu
	{
		public c__m_ m_ = null;
		public c__m_次分类有效期报警 m_次分类有效期报警 = null;
		public c__m_查询次分类初始扣率是否一致 m_查询次分类初始扣率是否一致 = null;
		public c__m_单品积分系数修正 m_单品积分系数修正 = null;
		public c__m__u002d_4ee m__u002d_4ee = null;
		public c__m_未生效倒扣率查询 m_未生效倒扣率查询 = null;
		public c__m_1 m_1 = null;
		public c__m_quit m_quit = null;
		public c__m_0 m_0 = null;

		[PBEvent("create")]
		public override void create ()
		{
			// Uses the cascade type, where the top-level menu uses Menu.
			base.InitMenu(PBMenu.MenuType.MenuCascade);
			m_ = (c__m_) CreateInstance(this, "c__m_");
			m_次分类有效期报警 = (c__m_次分类有效期报警) CreateInstance(this, "c__m_次分类有效期报警");
			m_查询次分类初始扣率是否一致 = (c__m_查询次分类初始扣率是否一致) CreateInstance(this, "c__m_查询次分类初始扣率是否一致");
			m_单品积分系数修正 = (c__m_单品积分系数修正) CreateInstance(this, "c__m_单品积分系数修正");
			m__u002d_4ee = (c__m__u002d_4ee) CreateInstance(this, "c__m__u002d_4ee");
			m_未生效倒扣率查询 = (c__m_未生效倒扣率查询) CreateInstance(this, "c__m_未生效倒扣率查询");
			m_1 = (c__m_1) CreateInstance(this, "c__m_1");
			m_quit = (c__m_quit) CreateInstance(this, "c__m_quit");
			m_0 = (c__m_0) CreateInstance(this, "c__m_0");
			// Nine entries, so the upper bound is 9; keep it equal to the entry count when items
			// change.
			Item.AssignFrom(new PBBoundedArray(typeof(PBMenu), new PBArray.ArrayBounds(new int[] {1, 9}), new PBMenu[] {m_, m_次分类有效期报警, m_查询次分类初始扣率是否一致, m_单品积分系数修正, m__u002d_4ee, m_未生效倒扣率查询, m_1, m_quit, m_0}));
		}

		/// <summary>
		/// Destroys the nine items made in create; each item added there needs a matching call
		/// here.
		/// </summary>
		[PBEvent("destroy")]
		public override void destroy ()
		{
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_次分类有效期报警);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_查询次分类初始扣率是否一致);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_单品积分系数修正);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m__u002d_4ee);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_未生效倒扣率查询);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_1);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_quit);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_0);
		}

		public class c__m_ : PBMenu { }
		public class c__m_次分类有效期报警 : PBMenu
		{
			/// <summary>
			/// Opens c__w_subcls_date as a sheet of w_main_base. The application field is passed by
			/// ref, so the call can store the opened window in it.
			/// </summary>
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__w_subcls_date>(ref c__computer.GetCurrentApplication ().w_subcls_date, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			/// <summary>
			/// Sets the caption and subscribes clicked; the constructor calls this, so each
			/// instance subscribes exactly once.
			/// </summary>
			private void _init () { Text = new PBString("次分类有效期报警"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_次分类有效期报警 () { this._init (); }
		}
		public class c__m_查询次分类初始扣率是否一致 : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__w_pp_sub>(ref c__computer.GetCurrentApplication ().w_pp_sub, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { Text = new PBString("查询次分类初始扣率是否一致"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_查询次分类初始扣率是否一致 () { this._init (); }
		}
		public class c__m_单品积分系数修正 : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Opens c__dw_goods_vipscore as a sheet the same way; its open and resize handlers
				// are wired in that class's _init.
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__dw_goods_vipscore>(ref c__computer.GetCurrentApplication ().dw_goods_vipscore, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { Text = new PBString("单品积分系数修正"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_单品积分系数修正 () { this._init (); }
		}
		/// <summary>
		/// PBName maps this identifier back to the name m_-4ee, because '-' cannot appear in a C#
		/// identifier and is spelled _u002d here.
		/// </summary>
		[PBName("m_-4ee")] public class c__m__u002d_4ee : PBMenu { }
		public class c__m_未生效倒扣率查询 : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Same sheet-opening pattern, for c__dw_subdisc.
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__dw_subdisc>(ref c__computer.GetCurrentApplication ().dw_subdisc, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { Text = new PBString("未生效倒扣率查询"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_未生效倒扣率查询 () { this._init (); }
		}
		public class c__m_1 : PBMenu { }
		/// <summary>
		/// Closes the frame window itself, not a single sheet; m_exit in m_operate closes only the
		/// active sheet.
		/// </summary>
		public class c__m_quit : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				Sybase.PowerBuilder.Web.PBSystemFunctions.Close(c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			/// <summary>
			/// Only the handler is subscribed here; no caption is set.
			/// </summary>
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_quit () { this._init (); }
		}
		public class c__m_0 : PBMenu { }
	}

	/// <summary>
	/// The second cascade has four items: two open sheets, and m_会员排名 has a caption but no click
	/// handler.
	/// </summary>
	public class c__m_会员号码 : PBMenu
	{
		public c__m_会员号码提取 m_会员号码提取 = null;
		public c__m_会员排名 m_会员排名 = null;
		public c__m_2 m_2 = null;
		public c__m_会员单柜累计送分 m_会员单柜累计送分 = null;

		[PBEvent("create")]
		public override void create ()
		{
			base.InitMenu(PBMenu.MenuType.MenuCascade);
			m_会员号码提取 = (c__m_会员号码提取) CreateInstance(this, "c__m_会员号码提取");
			m_会员排名 = (c__m_会员排名) CreateInstance(this, "c__m_会员排名");
			m_2 = (c__m_2) CreateInstance(this, "c__m_2");
			m_会员单柜累计送分 = (c__m_会员单柜累计送分) CreateInstance(this, "c__m_会员单柜累计送分");
			// The bounds {1, 4} match its four entries.
			Item.AssignFrom(new PBBoundedArray(typeof(PBMenu), new PBArray.ArrayBounds(new int[] {1, 4}), new PBMenu[] {m_会员号码提取, m_会员排名, m_2, m_会员单柜累计送分}));
		}

		/// <summary>
		/// Mirrors create: each of the four items it made is destroyed here.
		/// </summary>
		[PBEvent("destroy")]
		public override void destroy ()
		{
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_会员号码提取);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_会员排名);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_2);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_会员单柜累计送分);
		}

		private void _init () { Text = new PBString("会员号码"); }
		public c__m_会员号码 () { this._init (); }

		public class c__m_会员号码提取 : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Opens c__w_tabtest as a sheet and keeps it in the application's w_tabtest field.
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__w_tabtest>(ref c__computer.GetCurrentApplication ().w_tabtest, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { Text = new PBString("会员号码提取"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_会员号码提取 () { this._init (); }
		}
		public class c__m_会员排名 : PBMenu
		{
			private void _init () { Text = new PBString("会员排名"); }
			public c__m_会员排名 () { this._init (); }
		}
		public class c__m_2 : PBMenu { }
		public class c__m_会员单柜累计送分 : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Opens c__w_single_vipcardno as a sheet the same way.
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__w_single_vipcardno>(ref c__computer.GetCurrentApplication ().w_single_vipcardno, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { Text = new PBString("会员单柜累计送分"); ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_会员单柜累计送分 () { this._init (); }
		}
	}

	/// <summary>
	/// The third cascade has 24 items, in the same order as lm_items in mf_toolbar. Most forward a
	/// ue_* event to the active sheet through of_sheetevent, and m_exit closes that sheet.
	/// </summary>
	public class c__m_operate : PBMenu
	{
		public c__m_refresh m_refresh = null;
		public c__m_filter m_filter = null;
		public c__m_add m_add = null;
		public c__m_del m_del = null;
		public c__m_modify m_modify = null;
		public c__m_check m_check = null;
		public c__m_confirm m_confirm = null;
		public c__m_reject m_reject = null;
		public c__m_receive m_receive = null;
		public c__m_cancel m_cancel = null;
		public c__m_finish m_finish = null;
		public c__m_save m_save = null;
		public c__m_preview m_preview = null;
		public c__m_sum m_sum = null;
		public c__m_print m_print = null;
		public c__m_closeshift m_closeshift = null;
		public c__m_sure m_sure = null;
		public c__m_batset m_batset = null;
		public c__m_indata m_indata = null;
		public c__m_query m_query = null;
		public c__m_sort m_sort = null;
		public c__m_datasave m_datasave = null;
		public c__m__u002d_1 m__u002d_1 = null;
		public c__m_exit m_exit = null;

		[PBEvent("create")]
		public override void create ()
		{
			base.InitMenu(PBMenu.MenuType.MenuCascade);
			m_refresh = (c__m_refresh) CreateInstance(this, "c__m_refresh");
			m_filter = (c__m_filter) CreateInstance(this, "c__m_filter");
			m_add = (c__m_add) CreateInstance(this, "c__m_add");
			m_del = (c__m_del) CreateInstance(this, "c__m_del");
			m_modify = (c__m_modify) CreateInstance(this, "c__m_modify");
			m_check = (c__m_check) CreateInstance(this, "c__m_check");
			m_confirm = (c__m_confirm) CreateInstance(this, "c__m_confirm");
			m_reject = (c__m_reject) CreateInstance(this, "c__m_reject");
			m_receive = (c__m_receive) CreateInstance(this, "c__m_receive");
			m_cancel = (c__m_cancel) CreateInstance(this, "c__m_cancel");
			m_finish = (c__m_finish) CreateInstance(this, "c__m_finish");
			m_save = (c__m_save) CreateInstance(this, "c__m_save");
			m_preview = (c__m_preview) CreateInstance(this, "c__m_preview");
			m_sum = (c__m_sum) CreateInstance(this, "c__m_sum");
			m_print = (c__m_print) CreateInstance(this, "c__m_print");
			m_closeshift = (c__m_closeshift) CreateInstance(this, "c__m_closeshift");
			m_sure = (c__m_sure) CreateInstance(this, "c__m_sure");
			m_batset = (c__m_batset) CreateInstance(this, "c__m_batset");
			m_indata = (c__m_indata) CreateInstance(this, "c__m_indata");
			m_query = (c__m_query) CreateInstance(this, "c__m_query");
			m_sort = (c__m_sort) CreateInstance(this, "c__m_sort");
			m_datasave = (c__m_datasave) CreateInstance(this, "c__m_datasave");
			m__u002d_1 = (c__m__u002d_1) CreateInstance(this, "c__m__u002d_1");
			m_exit = (c__m_exit) CreateInstance(this, "c__m_exit");
			// The upper bound of 24 must equal the entry count; keep this list and lm_items in
			// mf_toolbar in step when items change.
			Item.AssignFrom(new PBBoundedArray(typeof(PBMenu), new PBArray.ArrayBounds(new int[] {1, 24}), new PBMenu[] {m_refresh, m_filter, m_add, m_del, m_modify, m_check, m_confirm, m_reject, m_receive, m_cancel, m_finish, m_save, m_preview, m_sum, m_print, m_closeshift, m_sure, m_batset, m_indata, m_query, m_sort, m_datasave, m__u002d_1, m_exit}));
		}

		/// <summary>
		/// Every one of the 24 items from create must be destroyed here; an added item needs its
		/// own call.
		/// </summary>
		[PBEvent("destroy")]
		public override void destroy ()
		{
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_refresh);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_filter);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_add);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_del);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_modify);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_check);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_confirm);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_reject);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_receive);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_cancel);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_finish);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_save);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_preview);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_sum);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_print);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_closeshift);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_sure);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_batset);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_indata);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_query);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_sort);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_datasave);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m__u002d_1);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_exit);
		}

		/// <summary>
		/// of_sheetevent is a static member of the outer menu class, so the nested item classes
		/// call it without qualification.
		/// </summary>
		public class c__m_refresh : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_refresh"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_refresh () { this._init (); }
		}
		public class c__m_filter : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_filter"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_filter () { this._init (); }
		}
		/// <summary>
		/// The event name differs from the item name: m_add triggers ue_addrow.
		/// </summary>
		public class c__m_add : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_addrow"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_add () { this._init (); }
		}
		/// <summary>
		/// m_del triggers ue_deleterow.
		/// </summary>
		public class c__m_del : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_deleterow"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_del () { this._init (); }
		}
		public class c__m_modify : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_modify"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_modify () { this._init (); }
		}
		public class c__m_check : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_check"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_check () { this._init (); }
		}
		/// <summary>
		/// m_confirm triggers ue_sure, the same event as m_sure below, so both items reach the same
		/// sheet handler.
		/// </summary>
		public class c__m_confirm : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_sure"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_confirm () { this._init (); }
		}
		public class c__m_reject : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_reject"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_reject () { this._init (); }
		}
		public class c__m_receive : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_receive"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_receive () { this._init (); }
		}
		public class c__m_cancel : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_cancel"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_cancel () { this._init (); }
		}
		public class c__m_finish : PBMenu { }
		/// <summary>
		/// m_save triggers ue_modok, not an event named after save.
		/// </summary>
		public class c__m_save : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_modok"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_save () { this._init (); }
		}
		public class c__m_preview : PBMenu { }
		public class c__m_sum : PBMenu { }
		public class c__m_print : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_print"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_print () { this._init (); }
		}
		public class c__m_closeshift : PBMenu { }
		public class c__m_sure : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_sure"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_sure () { this._init (); }
		}
		public class c__m_batset : PBMenu { }
		public class c__m_indata : PBMenu { }
		public class c__m_query : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_query"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_query () { this._init (); }
		}
		public class c__m_sort : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_sort"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_sort () { this._init (); }
		}
		/// <summary>
		/// m_datasave triggers ue_saveas.
		/// </summary>
		public class c__m_datasave : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				of_sheetevent(new PBString("ue_saveas"));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_datasave () { this._init (); }
		}
		[PBName("m_-1")] public class c__m__u002d_1 : PBMenu { }
		public class c__m_exit : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Closes the active sheet only if one is valid; the frame stays open, unlike with
				// m_quit in m_base.
				if ((bool)Sybase.PowerBuilder.PBSystemFunctions.IsValid(c__computer.GetCurrentApplication ().w_main_base.GetActiveSheet())) Sybase.PowerBuilder.Web.PBSystemFunctions.Close(c__computer.GetCurrentApplication ().w_main_base.GetActiveSheet());
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_exit () { this._init (); }
		}
	}

	/// <summary>
	/// The fourth cascade holds five items that arrange the frame's sheets, one that opens the
	/// toolbar window, and two with PBName mappings for m_-2 and m_-3.
	/// </summary>
	public class c__m_window : PBMenu
	{
		public c__m_h m_h = null;
		public c__m_v m_v = null;
		public c__m_c m_c = null;
		public c__m_l m_l = null;
		public c__m__u002d_2 m__u002d_2 = null;
		public c__m_a m_a = null;
		public c__m__u002d_3 m__u002d_3 = null;
		public c__m_toolbar m_toolbar = null;

		[PBEvent("create")]
		public override void create ()
		{
			base.InitMenu(PBMenu.MenuType.MenuCascade);
			m_h = (c__m_h) CreateInstance(this, "c__m_h");
			m_v = (c__m_v) CreateInstance(this, "c__m_v");
			m_c = (c__m_c) CreateInstance(this, "c__m_c");
			m_l = (c__m_l) CreateInstance(this, "c__m_l");
			m__u002d_2 = (c__m__u002d_2) CreateInstance(this, "c__m__u002d_2");
			m_a = (c__m_a) CreateInstance(this, "c__m_a");
			m__u002d_3 = (c__m__u002d_3) CreateInstance(this, "c__m__u002d_3");
			m_toolbar = (c__m_toolbar) CreateInstance(this, "c__m_toolbar");
			Item.AssignFrom(new PBBoundedArray(typeof(PBMenu), new PBArray.ArrayBounds(new int[] {1, 8}), new PBMenu[] {m_h, m_v, m_c, m_l, m__u002d_2, m_a, m__u002d_3, m_toolbar}));
		}

		/// <summary>
		/// Destroys the eight items made in create, in the same order.
		/// </summary>
		[PBEvent("destroy")]
		public override void destroy ()
		{
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_h);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_v);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_c);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_l);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m__u002d_2);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_a);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m__u002d_3);
			((IPBSession) PBSession.CurrentSession).DestroyObject(m_toolbar);
		}

		public class c__m_h : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// m_h applies the TileHorizontal arrangement to every sheet of w_main_base.
				c__computer.GetCurrentApplication ().w_main_base.ArrangeSheets(new PBArrangeTypesValue(PBArrangeTypes.TileHorizontal));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_h () { this._init (); }
		}
		public class c__m_v : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// m_v applies the Tile arrangement.
				c__computer.GetCurrentApplication ().w_main_base.ArrangeSheets(new PBArrangeTypesValue(PBArrangeTypes.Tile));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_v () { this._init (); }
		}
		public class c__m_c : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// m_c applies the Cascade arrangement.
				c__computer.GetCurrentApplication ().w_main_base.ArrangeSheets(new PBArrangeTypesValue(PBArrangeTypes.Cascade));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_c () { this._init (); }
		}
		public class c__m_l : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// m_l applies the Layer arrangement.
				c__computer.GetCurrentApplication ().w_main_base.ArrangeSheets(new PBArrangeTypesValue(PBArrangeTypes.Layer));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_l () { this._init (); }
		}
		[PBName("m_-2")] public class c__m__u002d_2 : PBMenu { }
		public class c__m_a : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// m_a applies the Icons arrangement.
				c__computer.GetCurrentApplication ().w_main_base.ArrangeSheets(new PBArrangeTypesValue(PBArrangeTypes.Icons));
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_a () { this._init (); }
		}
		[PBName("m_-3")] public class c__m__u002d_3 : PBMenu { }
		public class c__m_toolbar : PBMenu
		{
			[PBEvent("clicked")]
			public override PBLong clicked ()
			{
				// Opens c__w_toolbars with OpenWithParm, handing it w_main_base, and stores the
				// window in the application's w_toolbars field.
				Sybase.PowerBuilder.Web.PBSystemFunctions.OpenWithParm<c__w_toolbars>(ref c__computer.GetCurrentApplication ().w_toolbars, c__computer.GetCurrentApplication ().w_main_base);
				return new PBLong(0);
			}
			private void _init () { ClickedEvent += new PBM_EventHandler(clicked); }
			public c__m_toolbar () { this._init (); }
		}
	}
}
