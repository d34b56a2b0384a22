/*
 * Searches a DataWindow handed in by the opener for the next row meeting a condition the user
 * builds. On open, idw_dw is taken from the application's message PowerObjectParm, and each
 * visible column is listed in dw_find1 by name and header text. Clicking a listed column passes it
 * with idw_dw to dw_find.of_init. cb_1 then runs dw_find.of_getfilstr through idw_dw.Find and
 * moves il_currrow forward, and cb_3 closes the window. idw_dw is set only in open, so clicks and
 * searches rely on open having received a DataWindow.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

// the find window of gf_filsort(dw, "find"), built like the find page of w_dwfun
[PBGroup("w_dwfind", PBGroupType.Window, "c:\\311\\filter.pbl", null)]
[PBFieldInfoCollection(new object[] { "Width", 2793, typeof(PBInt), "Height", 900, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "查找", typeof(PBString), "ControlMenu", true, typeof(PBBoolean), "BackColor", 67108864, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean) })]
public class c__w_dwfind : PBWindow {

	#region Construction

	// Creates the four controls and registers them in the window's Control array with bounds 1 to
	// 4; destroy releases the same four.
	[PBEvent("create")]
	public override void create ()
	{
		cb_3 = (c__cb_3) CreateInstance(this, "c__cb_3");
		cb_1 = (c__cb_1) CreateInstance(this, "c__cb_1");
		dw_find = (c__dw_find) CreateInstance(this, "c__dw_find");
		dw_find1 = (c__dw_find1) CreateInstance(this, "c__dw_find1");
		Control.AssignFrom(new PBBoundedArray(typeof(PBWindowObject), new PBArray.ArrayBounds(new int[] {1, 4}), new PBWindowObject[] {cb_3, cb_1, dw_find, dw_find1}));
	}


	[PBEvent("destroy")]
	public override void destroy ()
	{
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_3);
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(dw_find);
		((IPBSession) PBSession.CurrentSession).DestroyObject(dw_find1);
	}
	#endregion

	#region  Declarations

	public c__cb_3 cb_3 = null;
	public c__cb_1 cb_1 = null;
	public c__dw_find dw_find = null;
	public c__dw_find1 dw_find1 = null;
	// The DataWindow being searched; assigned only in open and read by every search and column
	// click.
	public PBDataWindow idw_dw = null;
	// Row of the last hit, and the next search resumes after it; it goes back to 0 when nothing is
	// found or the last row is hit, so the next search starts at row 1.
	public PBLong il_currrow = PBLong.DefaultValue;

	#endregion

	#region Methods

	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open ()
	{
		PBLong ll_col = PBLong.DefaultValue;
		PBLong ll_row = PBLong.DefaultValue;
		PBString ls_col = PBString.DefaultValue;
		// The cast needs the opener to pass a DataWindow in the message's PowerObjectParm.
		idw_dw = (PBDataWindow) (PBPowerObject) Sybase.PowerBuilder.PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication ().message.PowerObjectParm);
		// Walks column numbers 1 to the count Describe reports; for example, with 5 columns,
		// ll_col 3 asks for "#3.name" and gets the third column's name.
		for (ll_col = new PBLong(1); (bool)(ll_col <= Sybase.PowerBuilder.PBSystemFunctions.Long(idw_dw.Describe(new PBString("datawindow.column.count")))); ll_col = ll_col + new PBLong(1)) {
			ls_col = idw_dw.Describe(new PBString("#") + Sybase.PowerBuilder.PBSystemFunctions.String(ll_col) + new PBString(".name"));
			// Only columns whose visible property reads "1" are offered, so hidden columns can't
			// be picked here.
			if ((bool)(idw_dw.Describe(ls_col + new PBString(".visible")) == new PBString("1"))) {
				ll_row = dw_find1.InsertRow(new PBLong(0));
				dw_find1.SetItem(ll_row, new PBString("colname"), ls_col);
				// The label is the text of the header object named by the column name plus "_t";
				// InsertRow(0) appends, so list order follows column number.
				dw_find1.SetItem(ll_row, new PBString("colcname"), idw_dw.Describe(ls_col + new PBString("_t.text")));
			} 
		}
		return new PBLong(0);
	}

	#endregion

	#region  Constructor

	private void _init ()
	{
		Width = new PBInt(2793);
		Height = new PBInt(900);
		TitleBar = new PBBoolean(true);
		Title = new PBString("查找");
		ControlMenu = new PBBoolean(true);
		BackColor = new PBLong(67108864);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
	}

	public c__w_dwfind ()
	{
		this._init ();
	}

	#endregion

	[PBFieldInfoCollection(new object[] { "X", 2386, typeof(PBInt), "Y", 680, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "Text", "退出(&E)", typeof(PBString) })]
	public class c__cb_3 : c__vu_cb_enter {

		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			base.clicked();
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwfind) Parent);
			return new PBLong(0);
		}

		private void _init ()
		{
			X = new PBInt(2386);
			Y = new PBInt(680);
			TabOrder = new PBInt(40);
			Text = new PBString("退出(&E)");
			ID = "cb_3";
			ClickedEvent += new PBM_EventHandler(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}

		public c__cb_3 ()
		{
			this._init ();
		}
	}

	[PBFieldInfoCollection(new object[] { "X", 1554, typeof(PBInt), "Y", 680, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "Text", "查找(&F)", typeof(PBString) })]
	public class c__cb_1 : c__vu_cb_enter {

		// finds the next row that meets the conditions, wrapping after the last row
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			c__w_dwfind lw_parent = (c__w_dwfind) Parent;
			base.clicked();
			// Find scans from the row after the last hit through the last row and returns 0 on no
			// match. Example: with 10 rows and il_currrow 3, rows 4 to 10 are scanned, and a hit
			// at 7 makes the next click start at 8.
			lw_parent.il_currrow = lw_parent.idw_dw.Find(lw_parent.dw_find.of_getfilstr(), lw_parent.il_currrow + new PBLong(1), lw_parent.idw_dw.RowCount());
			if ((bool)(lw_parent.il_currrow > new PBLong(0))) {
				lw_parent.idw_dw.ScrollToRow(lw_parent.il_currrow);
				lw_parent.idw_dw.SetRow(lw_parent.il_currrow);
				// Clearing every selection first leaves only the found row highlighted.
				lw_parent.idw_dw.SelectRow(new PBLong(0), false);
				lw_parent.idw_dw.SelectRow(lw_parent.il_currrow, true);
			} 
			// A hit on the final row resets the position so the next click wraps to row 1; with 10
			// rows, a hit at 10 sets il_currrow to 0.
			if ((bool)(lw_parent.il_currrow == lw_parent.idw_dw.RowCount())) {
				lw_parent.il_currrow = new PBLong(0);
			} 
			return new PBLong(0);
		}

		private void _init ()
		{
			X = new PBInt(1554);
			Y = new PBInt(680);
			TabOrder = new PBInt(30);
			Text = new PBString("查找(&F)");
			ID = "cb_1";
			ClickedEvent += new PBM_EventHandler(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}

		public c__cb_1 ()
		{
			this._init ();
		}
	}

	// Condition editor inherited from c__vu_filtercol; its of_init and of_getfilstr are what
	// dw_find1 and cb_1 call.
	[PBFieldInfoCollection(new object[] { "X", 855, typeof(PBInt), "Y", 32, typeof(PBInt), "Width", 1915, typeof(PBInt), "Height", 624, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "Border", true, typeof(PBBoolean) })]
	public class c__dw_find : c__vu_filtercol {

		private void _init ()
		{
			X = new PBInt(855);
			Y = new PBInt(32);
			Width = new PBInt(1915);
			Height = new PBInt(624);
			TabOrder = new PBInt(20);
			Border = new PBBoolean(true);
			ID = "dw_find";
			((PBWindowObject) this).OnInitialUpdate();
		}

		public c__dw_find ()
		{
			this._init ();
		}
	}

	// Column list, filled in open with colname and colcname for each visible column of idw_dw.
	[PBFieldInfoCollection(new object[] { "X", 18, typeof(PBInt), "Y", 32, typeof(PBInt), "Width", 827, typeof(PBInt), "Height", 624, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "DataObject", "d_dwsort", typeof(PBString), "LiveScroll", true, typeof(PBBoolean) })]
	public class c__dw_find1 : PBDataWindow {

		// a click on a column adds a condition row for it
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_dwnlbuttonclk)]
		public override PBLong clicked (PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			// A click outside any data row gives row 0 and is ignored; otherwise the clicked row's
			// colname goes to dw_find.of_init together with idw_dw.
			if ((bool)(row <= new PBLong(0))) {
				return new PBLong(0);
			} 
			((c__w_dwfind) Parent).dw_find.of_init(((c__w_dwfind) Parent).idw_dw, GetItemString(row, new PBString("colname")));
			return new PBLong(0);
		}

		private void _init ()
		{
			X = new PBInt(18);
			Y = new PBInt(32);
			Width = new PBInt(827);
			Height = new PBInt(624);
			TabOrder = new PBInt(10);
			DataObject = new PBString("d_dwsort");
			LiveScroll = new PBBoolean(true);
			ID = "dw_find1";
			ClickedEvent += new PBM_EventHandler_dwn_iildw(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}

		public c__dw_find1 ()
		{
			this._init ();
		}
	}
}
