/*
 * Shows a print preview of a DataWindow that the caller passes in through the application's
 * message object, and lets the user page through it, zoom, toggle rulers and grid lines, set print
 * options and print. open copies the source's syntax and full state into its own dw_print control,
 * switches that copy into preview mode, and posts ue_set_page so the page counter is filled in
 * once open has finished. Scrolling and row-focus changes in dw_print post ue_set_page again, so
 * the counter follows the user. Each button reaches dw_print or the shared option fields by
 * casting its Parent back to this window. cb_option stores the choices from w_print_setup in the
 * ii_print_* and is_print_range fields and writes them into dw_print's print properties, so
 * cb_print only has to call Print.
 */
using System;
using System.ComponentModel;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;

[PBGroup("w_dw_print_preview_popup", PBGroupType.Window, "c:\\311\\printview.pbl", null)]
[PBFieldInfoCollection(new object[] { "X", 320, typeof(PBInt), "Y", 336, typeof(PBInt), "Width", 3227, typeof(PBInt), "Height", 1744, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "ControlMenu", true, typeof(PBBoolean), "MinBox", true, typeof(PBBoolean), "MaxBox", true, typeof(PBBoolean), "Resizable", true, typeof(PBBoolean), "BackColor", 79741120, typeof(PBLong) })]
public partial class c__w_dw_print_preview_popup : PBWindow
{
	// These control fields stay null until create instantiates them, and open and every handler
	// dereference them without checking, so none of them may run before create.
	public c__w_dw_print_preview_popup.c__dw_print dw_print = null;
	public c__w_dw_print_preview_popup.c__st_scale st_scale = null;
	public c__w_dw_print_preview_popup.c__cbx_rule cbx_rule = null;
	public c__w_dw_print_preview_popup.c__st_1 st_1 = null;
	public c__w_dw_print_preview_popup.c__em_page em_page = null;
	public c__w_dw_print_preview_popup.c__st_font st_font = null;
	public c__w_dw_print_preview_popup.c__ddlb_pre ddlb_pre = null;
	public c__w_dw_print_preview_popup.c__cb_font_1 cb_font_1 = null;
	public c__w_dw_print_preview_popup.c__cb_font_2 cb_font_2 = null;
	public c__w_dw_print_preview_popup.c__em_font em_font = null;
	public c__w_dw_print_preview_popup.c__cb_first cb_first = null;
	public c__w_dw_print_preview_popup.c__cb_prior cb_prior = null;
	public c__w_dw_print_preview_popup.c__cb_next cb_next = null;
	public c__w_dw_print_preview_popup.c__cb_last cb_last = null;
	public c__w_dw_print_preview_popup.c__cb_option cb_option = null;
	public c__w_dw_print_preview_popup.c__cb_printer cb_printer = null;
	public c__w_dw_print_preview_popup.c__cb_print cb_print = null;
	public c__w_dw_print_preview_popup.c__cb_exit cb_exit = null;

	// Print mode chosen in the setup dialog. cb_option treats 3 as "page of the current row", 2 as
	// "use is_print_range", and any other value as "clear the page range".
	[PBVariable(VariableTypeKind.Instance, "ii_print_mode", null, "w_dw_print_preview_popup", 1, typeof(PBInt), PBModifier.PUBLIC, "ii_print_mode = 1")]
	public PBInt ii_print_mode = new PBInt(1);
	// Page-range text from the setup dialog. It is written into datawindow.print.page.range only
	// when ii_print_mode is 2; otherwise it is stored but not applied.
	[PBVariable(VariableTypeKind.Instance, "is_print_range", null, "w_dw_print_preview_popup", "0", typeof(PBString), PBModifier.PUBLIC, "is_print_range = '0'")]
	public PBString is_print_range = new PBString("0");
	// Copy count parsed from the last field of the setup dialog's result string and written to
	// datawindow.print.copies by cb_option.
	[PBVariable(VariableTypeKind.Instance, "ii_print_copies", null, "w_dw_print_preview_popup", 1, typeof(PBInt), PBModifier.PUBLIC, "ii_print_copies = 1")]
	public PBInt ii_print_copies = new PBInt(1);
	// The caller's DataWindow. It is read only in open, as the source of the syntax and state
	// copied into dw_print, and is never shown or changed here.
	[PBVariable(VariableTypeKind.Instance, "idw_data", null, "w_dw_print_preview_popup", null, null, PBModifier.PUBLIC, "")]
	public PBDataWindow idw_data = null;
	// Total page count, refreshed on each ue_set_page call and shown as the denominator in
	// em_page.
	[PBVariable(VariableTypeKind.Instance, "ii_pagecount", null, "w_dw_print_preview_popup", null, null, PBModifier.PUBLIC, "")]
	public PBInt ii_pagecount = PBInt.DefaultValue;
	[PBVariable(VariableTypeKind.Instance, "ib_printed", null, "w_dw_print_preview_popup", null, null, PBModifier.PUBLIC, "")]
	public PBBoolean ib_printed = PBBoolean.DefaultValue;

	public c__w_dw_print_preview_popup ()
	{
		_init();
	}

	// Rebuilds the "current/total" page text in em_page from two Describe evaluations on dw_print.
	// It runs after open finishes and again after each vertical scroll or row-focus change,
	// because those handlers post it.
	[PBEvent("ue_set_page")]
	public virtual void ue_set_page ()
	{
		PBInt li_nowpage = PBInt.DefaultValue;

		// pagecount() gives the same value on every row, so evaluating it against row 1 is enough.
		// The Describe result is a string, so it is converted with Integer.
		ii_pagecount = PBSystemFunctions.Integer((PBAny) (dw_print.Describe(new PBString("evaluate('pagecount()',1)"))));
		// page() depends on the row it is evaluated for, so the current row from GetRow is spliced
		// into the expression. For example, current row 25 gives "evaluate('page()',25)", which
		// returns that row's page number.
		li_nowpage = PBSystemFunctions.Integer((PBAny) (dw_print.Describe(new PBString("evaluate('page()',") + PBSystemFunctions.String((PBAny) dw_print.GetRow()) + new PBString(")"))));
		// If row 25 sits on page 3 of 7, em_page shows "3/7". The text is assigned directly, so
		// em_page's display-only setting does not get in the way.
		em_page.Text = PBSystemFunctions.String((PBAny) li_nowpage) + new PBString("/") + PBSystemFunctions.String((PBAny) ii_pagecount);
	}

	// Instantiates every child control and registers it in the window's Control array. open,
	// resize and all button handlers depend on these instances existing.
	[PBEvent("create")]
	public override void create ()
	{
		this.dw_print = (c__dw_print) CreateInstance(this, "c__dw_print");
		this.st_scale = (c__st_scale) CreateInstance(this, "c__st_scale");
		this.cbx_rule = (c__cbx_rule) CreateInstance(this, "c__cbx_rule");
		this.st_1 = (c__st_1) CreateInstance(this, "c__st_1");
		this.em_page = (c__em_page) CreateInstance(this, "c__em_page");
		this.st_font = (c__st_font) CreateInstance(this, "c__st_font");
		this.ddlb_pre = (c__ddlb_pre) CreateInstance(this, "c__ddlb_pre");
		this.cb_font_1 = (c__cb_font_1) CreateInstance(this, "c__cb_font_1");
		this.cb_font_2 = (c__cb_font_2) CreateInstance(this, "c__cb_font_2");
		this.em_font = (c__em_font) CreateInstance(this, "c__em_font");
		this.cb_first = (c__cb_first) CreateInstance(this, "c__cb_first");
		this.cb_prior = (c__cb_prior) CreateInstance(this, "c__cb_prior");
		this.cb_next = (c__cb_next) CreateInstance(this, "c__cb_next");
		this.cb_last = (c__cb_last) CreateInstance(this, "c__cb_last");
		this.cb_option = (c__cb_option) CreateInstance(this, "c__cb_option");
		this.cb_printer = (c__cb_printer) CreateInstance(this, "c__cb_printer");
		this.cb_print = (c__cb_print) CreateInstance(this, "c__cb_print");
		this.cb_exit = (c__cb_exit) CreateInstance(this, "c__cb_exit");
		// The Control array is bounded 1 to 18, one slot per control field, in declaration order.
		// Adding or removing a control means changing the bounds, this list, the fields and
		// destroy together.
		this.Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[]{1, 18}), new PBDragObject[]{this.dw_print, this.st_scale, this.cbx_rule, this.st_1, this.em_page, this.st_font, this.ddlb_pre, this.cb_font_1, this.cb_font_2, this.em_font, this.cb_first, this.cb_prior, this.cb_next, this.cb_last, this.cb_option, this.cb_printer, this.cb_print, this.cb_exit}) );
	}

	// Releases each of the 18 controls created in create, one by one, through the current session.
	[PBEvent("destroy")]
	public override void destroy ()
	{
		PBSession.CurrentSession.DestroyObject(this.dw_print);
		PBSession.CurrentSession.DestroyObject(this.st_scale);
		PBSession.CurrentSession.DestroyObject(this.cbx_rule);
		PBSession.CurrentSession.DestroyObject(this.st_1);
		PBSession.CurrentSession.DestroyObject(this.em_page);
		PBSession.CurrentSession.DestroyObject(this.st_font);
		PBSession.CurrentSession.DestroyObject(this.ddlb_pre);
		PBSession.CurrentSession.DestroyObject(this.cb_font_1);
		PBSession.CurrentSession.DestroyObject(this.cb_font_2);
		PBSession.CurrentSession.DestroyObject(this.em_font);
		PBSession.CurrentSession.DestroyObject(this.cb_first);
		PBSession.CurrentSession.DestroyObject(this.cb_prior);
		PBSession.CurrentSession.DestroyObject(this.cb_next);
		PBSession.CurrentSession.DestroyObject(this.cb_last);
		PBSession.CurrentSession.DestroyObject(this.cb_option);
		PBSession.CurrentSession.DestroyObject(this.cb_printer);
		PBSession.CurrentSession.DestroyObject(this.cb_print);
		PBSession.CurrentSession.DestroyObject(this.cb_exit);
	}

	// Builds the preview from the caller's DataWindow and sets the starting state of the controls.
	// The caller must have placed a DataWindow in message.PowerObjectParm before opening this
	// window.
	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open ()
	{
		PBBlob lblb_data = PBBlob.DefaultValue;

		// The parameter is cast straight to PBDataWindow, so any other object type in
		// PowerObjectParm fails here, before any control has been changed.
		this.idw_data = (PBDataWindow) (PBPowerObject) PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
		// Creating dw_print from the source's own syntax gives the preview the same layout,
		// columns and print settings as the source.
		this.dw_print.Create(idw_data.Describe(new PBString("datawindow.syntax")));
		// GetFullState packs the source's data and state into a blob. SetFullState then loads it
		// into dw_print, so the preview shows the source's current rows without retrieving them
		// again.
		idw_data.GetFullState(ref lblb_data);
		this.dw_print.SetFullState(lblb_data.ToPBBlob(-1));
		// Preview mode is what makes the page-based scrolling, zoom and ruler properties used by
		// the other handlers take effect. Rulers start on to match cbx_rule's initial Checked
		// value.
		this.dw_print.Modify(new PBString("datawindow.print.preview=yes datawindow.print.preview.rulers=yes"));
		// The call is posted rather than made directly, so ue_set_page runs after open returns,
		// once dw_print already holds the copied rows.
		PBSession.CurrentSession.PostMethod(this, "ue_set_page", new PBArgument[0]);
		// The window title is the DataWindow's print document name with a preview suffix added
		// after two spaces.
		this.Title = this.dw_print.Describe(new PBString("datawindow.print.documentname")) + new PBString("  预览");
		// These two assignments only set the displayed text to match the default zoom of 100. The
		// zoom properties are changed only by the modified handlers of ddlb_pre and em_font.
		this.ddlb_pre.Text = new PBString("100%");
		this.em_font.Text = new PBString("100");
		// With no rows there is nothing to print or page through, so printing and the four
		// navigation buttons are disabled. Zoom, rulers, print options and exit stay usable.
		if ((bool) (this.dw_print.RowCount() == new PBInt(0)))
		{
			this.cb_printer.Enabled = new PBBoolean(false);
			this.cb_print.Enabled = new PBBoolean(false);
			this.cb_first.Enabled = new PBBoolean(false);
			this.cb_last.Enabled = new PBBoolean(false);
			this.cb_prior.Enabled = new PBBoolean(false);
			this.cb_next.Enabled = new PBBoolean(false);
		}
		return new PBLong(0);
	}

	// Keeps dw_print filling the left side of the window and moves the right-hand control column
	// along with the new width. Only X positions change for the controls; their Y positions and
	// sizes stay fixed.
	[PBEvent("resize")]
	[PBEventToken(PBEventTokens.pbm_size)]
	public override PBLong resize (PBULong sizetype, PBInt newwidth, PBInt newheight)
	{
		PBInt li_objwidth = PBInt.DefaultValue;
		PBInt li_disty = PBInt.DefaultValue;
		PBInt li_distx = PBInt.DefaultValue;

		// li_distx is the horizontal margin and li_disty the bottom margin. li_objwidth is the
		// width reserved for the right column: the button width plus six margins. With
		// cb_first.Width 325 this gives 325 + 54 = 379.
		li_distx = new PBInt(9);
		li_disty = new PBInt(12);
		li_objwidth = (PBInt) (this.cb_first.Width + li_distx * new PBInt(6));
		// For a new width of 3200, dw_print becomes 3200 - 379 - 9 = 2812 wide. Its height is the
		// new height minus its top Y and the bottom margin, so a new height of 1600 with Y 12
		// gives 1600 - 12 - 12 = 1576.
		this.dw_print.Width = (PBInt) (newwidth - li_objwidth - li_distx);
		this.dw_print.Height = (PBInt) (newheight - this.dw_print.Y - li_disty);
		// The column starts three margins into the reserved strip. For a width of 3200 that is
		// 3200 - 379 + 27 = 2848, and every column control below is aligned to this X.
		this.cb_first.X = (PBInt) (newwidth - li_objwidth + li_distx * new PBInt(3));
		this.cb_prior.X = this.cb_first.X;
		this.cb_last.X = this.cb_first.X;
		this.cb_next.X = this.cb_first.X;
		this.cb_printer.X = this.cb_first.X;
		this.cb_print.X = this.cb_first.X;
		this.cb_prior.X = this.cb_first.X;
		this.cb_exit.X = this.cb_first.X;
		this.cb_option.X = this.cb_first.X;
		this.cbx_rule.X = this.cb_first.X;
		this.ddlb_pre.X = this.cb_first.X;
		this.st_1.X = this.cb_first.X;
		// em_page sits 4 units right of its label st_1. With st_1 at X 2848 and width 123, it
		// lands at 2975.
		this.em_page.X = (PBInt) (this.st_1.X + this.st_1.Width + new PBInt(4));
		this.st_scale.X = this.cb_first.X;
		this.st_font.X = this.cb_first.X;
		this.em_font.X = this.cb_first.X;
		// The two font buttons sit inside em_font's box, 9 units in from its left and right edges.
		// With em_font at 2848, width 320, and cb_font_2 width 73, cb_font_2 lands at 2848 + 320 -
		// 73 - 9 = 3086.
		this.cb_font_1.X = (PBInt) (this.em_font.X + new PBInt(9));
		this.cb_font_2.X = (PBInt) (this.em_font.X + this.em_font.Width - this.cb_font_2.Width - new PBInt(9));
		return new PBLong(0);
	}

	// Returning 0 lets the window close without any confirmation, whether the user pressed cb_exit
	// or the control menu.
	[PBEventToken(PBEventTokens.pbm_closequery)]
	[PBEvent("closequery")]
	public override PBLong closequery ()
	{
		return new PBLong(0);
	}

	// The preview DataWindow itself. Its data and layout are supplied in the window's open event.
	// Its scroll and row-focus events keep the page counter current, and a right click toggles
	// grid lines.
	[PBFieldInfoCollection(new object[] { "X", 14, typeof(PBInt), "Y", 12, typeof(PBInt), "Width", 2757, typeof(PBInt), "Height", 1560, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "HScrollBar", true, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean) })]
	public class c__dw_print : PBDataWindow
	{
		// The event is posted rather than triggered, so ue_set_page reads page() after this scroll
		// handler has returned.
		[PBEventToken(PBEventTokens.pbm_dwnvscroll)]
		[PBEvent("scrollvertical")]
		public override PBLong scrollvertical (PBLong scrollpos)
		{
			((c__w_dw_print_preview_popup) this.Parent).PostEvent(new PBString("ue_set_page"));

			return new PBLong(0);
		}

		// A change of current row can move the preview to another page, and ue_set_page evaluates
		// page() for the current row, so the counter is refreshed here too.
		[PBEvent("rowfocuschanged")]
		[PBEventToken(PBEventTokens.pbm_dwnrowchange)]
		public override PBLong rowfocuschanged (PBLong currentrow)
		{
			((c__w_dw_print_preview_popup) this.Parent).PostEvent(new PBString("ue_set_page"));

			return new PBLong(0);
		}

		// Toggles the grid-line setting of a grid-style DataWindow on each right click, wherever
		// the click lands. The path datawindow.grid.lines is walked one level at a time through
		// the dynamic Object property.
		[PBEvent("rbuttondown")]
		[PBEventToken(PBEventTokens.pbm_dwnrbuttondown)]
		public override PBLong rbuttondown (PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			PBAny la_grid = ((PBExtObject) this.Object)[new PBString("datawindow"), PBBoolean.False];
			la_grid = ((PBExtObject) la_grid.Value)[new PBString("grid"), PBBoolean.False];
			// Only the exact string "0" counts as off. Any other value, for example "2", is
			// treated as on, so the click sets it to "0".
			if ((bool) (((PBExtObject) la_grid.Value)[new PBString("lines"), PBBoolean.True] == (PBAny) new PBString("0")))
			{
				la_grid = ((PBExtObject) this.Object)[new PBString("datawindow"), PBBoolean.False];
				la_grid = ((PBExtObject) la_grid.Value)[new PBString("grid"), PBBoolean.False];
				((PBExtObject) la_grid.Value)[new PBString("lines")] = (PBAny) new PBString("1");
			}
			else
			{
				la_grid = ((PBExtObject) this.Object)[new PBString("datawindow"), PBBoolean.False];
				la_grid = ((PBExtObject) la_grid.Value)[new PBString("grid"), PBBoolean.False];
				((PBExtObject) la_grid.Value)[new PBString("lines")] = (PBAny) new PBString("0");
			}
			return new PBLong(0);
		}

		// Applies the designer values and subscribes the three handlers. OnInitialUpdate runs
		// last, after all properties and subscriptions are in place.
		private void _init()
		{
			this.X = new PBInt(14);
			this.Y = new PBInt(12);
			this.Width = new PBInt(2757);
			this.Height = new PBInt(1560);
			this.TabOrder = new PBInt(10);
			this.BringToTop = new PBBoolean(true);
			this.HScrollBar = new PBBoolean(true);
			this.VScrollBar = new PBBoolean(true);
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID = "dw_print";
			// Without these subscriptions the overridden handlers above would never be called.
			this.ScrollVerticalEvent += new PBM_EventHandler_l(this.scrollvertical);
			this.RowFocusChangedEvent += new PBM_EventHandler_l(this.rowfocuschanged);
			this.RButtonDownEvent += new PBM_EventHandler_dwn_iildw(this.rbuttondown);
			this.OnInitialUpdate();
		}

		public c__dw_print ()
		{
			_init();
		}
	}

	// A disabled static label placed just above ddlb_pre, naming the display-scale list.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 868, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "显示比例：", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_scale : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(868);
			this.Width = new PBInt(320);
			this.Height = new PBInt(60);
			this.BringToTop = new PBBoolean(true);
			// In PowerBuilder a negative TextSize gives the size in points rather than pixels. All
			// controls here share the same 9-point font settings.
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(8388608);
			this.BackColor = new PBLong(79741120);
			this.Enabled = new PBBoolean(false);
			this.Text = new PBString("显示比例：");
			this.FocusRectangle = new PBBoolean(false);
			this.ID = "st_scale";
			this.OnInitialUpdate();
		}

		public c__st_scale ()
		{
			_init();
		}
	}

	// Check box that turns the preview rulers on or off. It starts checked because open already
	// turns rulers on.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 588, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 72, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Text", "显示标尺", typeof(PBString), "Checked", true, typeof(PBBoolean) })]
	public class c__cbx_rule : PBCheckBox
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked ()
		{
			PBAny la_preview;

			// The handler reads Checked and writes the matching value into
			// datawindow.print.preview.rulers, "Yes" or "No". It does not keep any state of its
			// own.
			if ((bool) this.Checked)
			{
				la_preview = ((PBExtObject) ((c__w_dw_print_preview_popup) this.Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
				la_preview = ((PBExtObject) la_preview.Value)[new PBString("print"), PBBoolean.False];
				la_preview = ((PBExtObject) la_preview.Value)[new PBString("preview"), PBBoolean.False];
				((PBExtObject) la_preview.Value)[new PBString("rulers")] = (PBAny) new PBString("Yes");
			}
			else
			{
				la_preview = ((PBExtObject) ((c__w_dw_print_preview_popup) this.Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
				la_preview = ((PBExtObject) la_preview.Value)[new PBString("print"), PBBoolean.False];
				la_preview = ((PBExtObject) la_preview.Value)[new PBString("preview"), PBBoolean.False];
				((PBExtObject) la_preview.Value)[new PBString("rulers")] = (PBAny) new PBString("No");
			}
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(588);
			this.Width = new PBInt(320);
			this.Height = new PBInt(72);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(8388608);
			this.BackColor = new PBLong(79741120);
			this.Text = new PBString("显示标尺");
			this.Checked = new PBBoolean(true);
			this.ID = "cbx_rule";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cbx_rule ()
		{
			_init();
		}
	}

	// A disabled static label shown to the left of em_page. The resize event positions em_page
	// relative to this label's X and Width.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 520, typeof(PBInt), "Width", 123, typeof(PBInt), "Height", 56, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 67108864, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "页号", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_1 : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(520);
			this.Width = new PBInt(123);
			this.Height = new PBInt(56);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(8388608);
			this.BackColor = new PBLong(67108864);
			this.Enabled = new PBBoolean(false);
			this.Text = new PBString("页号");
			this.FocusRectangle = new PBBoolean(false);
			this.ID = "st_1";
			this.OnInitialUpdate();
		}

		public c__st_1 ()
		{
			_init();
		}
	}

	// Display-only edit mask that shows the page counter. "99/99" is only placeholder text until
	// ue_set_page first replaces it.
	[PBFieldInfoCollection(new object[] { "X", 2953, typeof(PBInt), "Y", 512, typeof(PBInt), "Width", 187, typeof(PBInt), "Height", 56, typeof(PBInt), "TabOrder", 70, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 255, typeof(PBInt), "Text", "99/99", typeof(PBString), "Border", false, typeof(PBBoolean), "DisplayOnly", true, typeof(PBBoolean), "Mask", "aaaaaa", typeof(PBString) })]
	public class c__em_page : PBEditMask
	{
		private void _init()
		{
			this.X = new PBInt(2953);
			this.Y = new PBInt(512);
			this.Width = new PBInt(187);
			this.Height = new PBInt(56);
			this.TabOrder = new PBInt(70);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(255);
			this.Text = new PBString("99/99");
			this.Border = new PBBoolean(false);
			this.Alignment = new PBAlignmentValue(PBAlignment.Left);
			this.DisplayOnly = new PBBoolean(true);
			this.MaskDataType = new PBMaskDataTypeValue(PBMaskDataType.String);
			this.Mask = new PBString("aaaaaa");
			this.ID = "em_page";
			this.OnInitialUpdate();
		}

		public c__em_page ()
		{
			_init();
		}
	}

	// A disabled static label placed above em_font and its two step buttons.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 692, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "字体缩放：", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_font : PBStaticText
	{
		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(692);
			this.Width = new PBInt(320);
			this.Height = new PBInt(60);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(8388608);
			this.BackColor = new PBLong(79741120);
			this.Enabled = new PBBoolean(false);
			this.Text = new PBString("字体缩放：");
			this.FocusRectangle = new PBBoolean(false);
			this.ID = "st_font";
			this.OnInitialUpdate();
		}

		public c__st_font ()
		{
			_init();
		}
	}

	// Editable drop-down list of preview zoom percentages. AllowEdit lets the user type a value
	// that is not in the list, and modified turns whatever text is present into
	// datawindow.print.preview.zoom.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 928, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 320, typeof(PBInt), "TabOrder", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "AllowEdit", true, typeof(PBBoolean), "Sorted", false, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean) })]
	public class c__ddlb_pre : PBDropDownListBox
	{
		[PBEventToken(PBEventTokens.pbm_cbnmodified)]
		[PBEvent("modified")]
		public override PBLong modified ()
		{
			PBInt li_pos = PBInt.DefaultValue;
			PBString ls_scale = PBString.DefaultValue;

			// Everything from the first "%" onward is dropped. For "150%", Pos returns 4 and
			// Mid(text, 1, 3) gives "150". Typed text without "%", such as "80", is used whole.
			li_pos = (PBInt) PBSystemFunctions.Pos(this.Text, new PBString("%"), new PBInt(1));
			if ((bool) (li_pos > new PBInt(0)))
			{
				ls_scale = PBSystemFunctions.Mid(this.Text, new PBInt(1), li_pos - new PBInt(1));
			}
			else
			{
				ls_scale = this.Text;
			}
			// This sets print.preview.zoom, which is separate from the datawindow.zoom property
			// that em_font controls.
			PBAny la_preview = ((PBExtObject) ((c__w_dw_print_preview_popup) this.Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
			la_preview = ((PBExtObject) la_preview.Value)[new PBString("print"), PBBoolean.False];
			la_preview = ((PBExtObject) la_preview.Value)[new PBString("preview"), PBBoolean.False];
			((PBExtObject) la_preview.Value)[new PBString("zoom")] = (PBAny) PBSystemFunctions.Integer((PBAny) ls_scale);
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(928);
			this.Width = new PBInt(320);
			this.Height = new PBInt(320);
			this.TabOrder = new PBInt(60);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = new PBLong(33554432);
			this.AllowEdit = new PBBoolean(true);
			this.Sorted = new PBBoolean(false);
			this.VScrollBar = new PBBoolean(true);
			// Nine preset values from 500% down to 10%. Sorted is false so this descending order
			// is kept; sorting as strings would scramble it.
			this.Item.AssignFrom(new PBBoundedStringArray(new PBArray.ArrayBounds(new int[]{1, 9}), new PBString[]{new PBString("500%"), new PBString("200%"), new PBString("150%"), new PBString("125%"), new PBString("100%"), new PBString("75%"), new PBString("50%"), new PBString("25%"), new PBString("10%")}) );
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID = "ddlb_pre";
			this.ModifiedEvent += new PBM_EventHandler(this.modified);
			this.OnInitialUpdate();
		}

		public c__ddlb_pre ()
		{
			_init();
		}
	}

	// Step button that lowers the font scale in em_font by 5 and applies it.
	[PBFieldInfoCollection(new object[] { "X", 2834, typeof(PBInt), "Y", 768, typeof(PBInt), "Width", 69, typeof(PBInt), "Height", 68, typeof(PBInt), "TabOrder", 110, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "<", typeof(PBString) })]
	public class c__cb_font_1 : PBCommandButton
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked ()
		{
			// An empty field is first treated as 100, so clicking on an empty field yields 95.
			if ((bool) (((c__w_dw_print_preview_popup) this.Parent).em_font.Text == new PBString("")))
			{
				((c__w_dw_print_preview_popup) this.Parent).em_font.Text = new PBString("100");
			}
			((c__w_dw_print_preview_popup) this.Parent).em_font.Text = PBSystemFunctions.String((PBAny) (PBSystemFunctions.Integer((PBAny) ((c__w_dw_print_preview_popup) this.Parent).em_font.Text) - new PBInt(5)));
			((c__w_dw_print_preview_popup) this.Parent).em_font.modified();
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2834);
			this.Y = new PBInt(768);
			this.Width = new PBInt(69);
			this.Height = new PBInt(68);
			this.TabOrder = new PBInt(110);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("<");
			this.ID = "cb_font_1";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_font_1 ()
		{
			_init();
		}
	}

	// Step button that raises the font scale in em_font by 5 and applies it. For example, "100"
	// becomes "105". Neither this handler nor em_font.modified sets an upper limit.
	[PBFieldInfoCollection(new object[] { "X", 3063, typeof(PBInt), "Y", 768, typeof(PBInt), "Width", 73, typeof(PBInt), "Height", 68, typeof(PBInt), "TabOrder", 120, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", ">", typeof(PBString) })]
	public class c__cb_font_2 : PBCommandButton
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked ()
		{
			// An empty field is treated as 100 first, so clicking on an empty field yields 105.
			if ((bool) (((c__w_dw_print_preview_popup) this.Parent).em_font.Text == new PBString("")))
			{
				((c__w_dw_print_preview_popup) this.Parent).em_font.Text = new PBString("100");
			}
			((c__w_dw_print_preview_popup) this.Parent).em_font.Text = PBSystemFunctions.String((PBAny) (PBSystemFunctions.Integer((PBAny) ((c__w_dw_print_preview_popup) this.Parent).em_font.Text) + new PBInt(5)));
			((c__w_dw_print_preview_popup) this.Parent).em_font.modified();
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(3063);
			this.Y = new PBInt(768);
			this.Width = new PBInt(73);
			this.Height = new PBInt(68);
			this.TabOrder = new PBInt(120);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString(">");
			this.ID = "cb_font_2";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_font_2 ()
		{
			_init();
		}
	}

	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 760, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 84, typeof(PBInt), "TabOrder", 130, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "Mask", "###", typeof(PBString) })]
	public partial class c__em_font : PBEditMask
	{
		// Applies the scale in em_font to datawindow.zoom, which scales the DataWindow's contents.
		// The preview zoom set by ddlb_pre is a separate property.
		[PBEventToken(PBEventTokens.pbm_enmodified)]
		[PBEvent("modified")]
		public override PBLong modified ()
		{
			PBInt li_scale = PBInt.DefaultValue;

			// An empty field means 100. Any other text is converted with Integer.
			if ((bool) (this.Text == new PBString("")))
			{
				li_scale = new PBInt(100);
			}
			else
			{
				li_scale = PBSystemFunctions.Integer((PBAny) this.Text);
			}
			// 50 is the lower limit. Text such as "30" is rewritten to "50" so that the field
			// shows the value actually applied.
			if ((bool) (li_scale < new PBInt(50)))
			{
				this.Text = new PBString("50");
				li_scale = new PBInt(50);
			}
			((PBExtObject) ((PBExtObject) ((c__w_dw_print_preview_popup) this.Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False].Value)[new PBString("zoom")] = (PBAny) PBSystemFunctions.Integer((PBAny) li_scale);
			return new PBLong(0);
		}

		public c__em_font ()
		{
			_init();
		}
	}

	// First-page button. It passes row 0 to ScrollToRow, while cb_last passes a row number far
	// above any expected row count to reach the end.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 20, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "首页", typeof(PBString) })]
	public class c__cb_first : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			((c__w_dw_print_preview_popup) this.Parent).dw_print.ScrollToRow(new PBLong(0));

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2830);
			this.Y = new PBInt(20);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(20);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("首页");
			this.ID = "cb_first";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_first ()
		{
			_init();
		}
	}

	// Previous-page button. It uses the DataWindow's own page scrolling, and the resulting scroll
	// event posts ue_set_page.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 144, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "上页", typeof(PBString) })]
	public class c__cb_prior : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			((c__w_dw_print_preview_popup) this.Parent).dw_print.ScrollPriorPage();

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2830);
			this.Y = new PBInt(144);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(30);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("上页");
			this.ID = "cb_prior";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_prior ()
		{
			_init();
		}
	}

	// Next-page button, the counterpart of cb_prior, which uses ScrollNextPage.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 268, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "下页", typeof(PBString) })]
	public class c__cb_next : PBCommandButton
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked ()
		{
			((c__w_dw_print_preview_popup) this.Parent).dw_print.ScrollNextPage();

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2830);
			this.Y = new PBInt(268);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(40);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("下页");
			this.ID = "cb_next";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_next ()
		{
			_init();
		}
	}

	// Last-page button. The 9999999 row number is simply a value meant to be past the last row.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 392, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 50, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "末页", typeof(PBString) })]
	public class c__cb_last : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			((c__w_dw_print_preview_popup) this.Parent).dw_print.ScrollToRow(new PBLong(9999999));

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2830);
			this.Y = new PBInt(392);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(50);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("末页");
			this.ID = "cb_last";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_last ()
		{
			_init();
		}
	}

	// Opens the print-setup window and applies its result to dw_print's copy count and page range,
	// storing the parsed values in the parent's option fields.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1336, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 100, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印参数", typeof(PBString) })]
	public class c__cb_option : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			PBString ls_ret = PBString.DefaultValue;
			PBInt li_pos = PBInt.DefaultValue;
			PBInt li_pos_copies = PBInt.DefaultValue;
			PBLong li_row = PBLong.DefaultValue;
			PBString ls_page = PBString.DefaultValue;

			// The result comes back through the application's message object, so it is read
			// immediately after Open returns.
			Sybase.PowerBuilder.Web.PBSystemFunctions.Open<c__w_print_setup>(ref c__computer.GetCurrentApplication().w_print_setup);
			// A DoubleParm of -1 means the dialog was cancelled. In that case the stored options
			// and the print properties are left as they were.
			if ((bool) (c__computer.GetCurrentApplication().message.DoubleParm == new PBInt(-1))) 
			 {
				return new PBInt(0);
			}
			// StringParm has the form "mode&range&copies". For example, with "2&3-5&2", li_pos is
			// 2 and the mode is "2". The next "&" is at 6, so the range is Mid(3, 3) = "3-5", and
			// copies is Mid(7, 7 - 6) = "2".
			ls_ret = c__computer.GetCurrentApplication().message.StringParm;
			li_pos = (PBInt) PBSystemFunctions.Pos(ls_ret, new PBString("&"), new PBInt(1));
			((c__w_dw_print_preview_popup) this.Parent).ii_print_mode = PBSystemFunctions.Integer((PBAny) PBSystemFunctions.Mid(ls_ret, new PBInt(1), li_pos - new PBInt(1)));
			li_pos_copies = (PBInt) PBSystemFunctions.Pos(ls_ret, new PBString("&"), li_pos + new PBInt(1));
			((c__w_dw_print_preview_popup) this.Parent).is_print_range = PBSystemFunctions.Mid(ls_ret, li_pos + new PBInt(1), li_pos_copies - li_pos - new PBInt(1));
			((c__w_dw_print_preview_popup) this.Parent).ii_print_copies = PBSystemFunctions.Integer((PBAny) PBSystemFunctions.Mid(ls_ret, li_pos_copies + new PBInt(1), PBSystemFunctions.Len(ls_ret) - li_pos_copies));
			// Copies are written to datawindow.print.copies whatever mode was chosen.
			PBAny la_print = ((PBExtObject) ((c__w_dw_print_preview_popup) this.Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
			la_print = ((PBExtObject) la_print.Value)[new PBString("print"), PBBoolean.False];
			((PBExtObject) la_print.Value)[new PBString("copies")] = (PBAny) ((c__w_dw_print_preview_popup) this.Parent).ii_print_copies;
			// Mode 3 prints the page holding the current row. If Describe returns an empty string,
			// the existing page range is left unchanged. Mode 2 uses the typed range as given. Any
			// other mode sets an empty range.
			if ((bool) (((c__w_dw_print_preview_popup) this.Parent).ii_print_mode == new PBInt(3))) 
			 {
				li_row = ((c__w_dw_print_preview_popup) this.Parent).dw_print.GetRow();
				ls_page = ((c__w_dw_print_preview_popup) this.Parent).dw_print.Describe(new PBString("evaluate('page()',") + PBSystemFunctions.String((PBAny) li_row) + new PBString(")"));
				if ((bool) (PBSystemFunctions.Len(ls_page) > new PBInt(0))) 
				 {
					((c__w_dw_print_preview_popup) this.Parent).dw_print.Modify(new PBString(" datawindow.print.page.range = '") + ls_page + new PBString("'"));
				}
			}
			else if ((bool) (((c__w_dw_print_preview_popup) this.Parent).ii_print_mode == new PBInt(2)))
			 {
				((c__w_dw_print_preview_popup) this.Parent).dw_print.Modify(new PBString(" datawindow.print.page.range = '") + ((c__w_dw_print_preview_popup) this.Parent).is_print_range + new PBString("'"));
			}
			else
			 {
				((c__w_dw_print_preview_popup) this.Parent).dw_print.Modify(new PBString(" datawindow.print.page.range = ''"));
			}
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(1336);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(100);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("打印参数");
			this.ID = "cb_option";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_option ()
		{
			_init();
		}
	}

	// Opens the printer setup dialog, then turns redraw on for dw_print and reapplies the zoom
	// value currently shown in ddlb_pre.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1196, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 90, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印机", typeof(PBString) })]
	public class c__cb_printer : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			// ddlb_pre.modified is called directly because no text change happened in the list, so
			// its modified event would not fire by itself.
			Sybase.PowerBuilder.Web.PBSystemFunctions.PrintSetUp();
			((c__w_dw_print_preview_popup) this.Parent).dw_print.SetRedraw(new PBBoolean(true));
			((c__w_dw_print_preview_popup) this.Parent).ddlb_pre.modified();
			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(1196);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(90);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("打印机");
			this.ID = "cb_printer";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_printer ()
		{
			_init();
		}
	}

	// Sends dw_print to the printer with whatever copies and page range cb_option last wrote into
	// its print properties. Without cb_option, the settings copied from the source apply.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 1052, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 80, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印", typeof(PBString) })]
	public class c__cb_print : PBCommandButton
	{
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked ()
		{
			((c__w_dw_print_preview_popup) this.Parent).dw_print.Print();

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2830);
			this.Y = new PBInt(1052);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(80);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("打印");
			this.ID = "cb_print";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_print ()
		{
			_init();
		}
	}

	// Closes this window. closequery returns 0, so the close goes ahead.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1476, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 100, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "退出", typeof(PBString) })]
	public class c__cb_exit : PBCommandButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			// The parent is cast back to PBWindow because Close needs the window itself, not the
			// button.
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((PBWindow) (c__w_dw_print_preview_popup)this.Parent);

			return new PBLong(0);
		}

		private void _init()
		{
			this.X = new PBInt(2825);
			this.Y = new PBInt(1476);
			this.Width = new PBInt(325);
			this.Height = new PBInt(108);
			this.TabOrder = new PBInt(100);
			this.BringToTop = new PBBoolean(true);
			this.TextSize = new PBInt(-9);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.Text = new PBString("退出");
			this.ID = "cb_exit";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		public c__cb_exit ()
		{
			_init();
		}
	}
}
