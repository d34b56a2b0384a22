/*
 * Shows a print preview of a DataWindow handed over through the application message object, lets
 * the user page, zoom and switch rulers or grid lines, and prints it. open copies the source's
 * syntax and full state into the dw_print control, and dw_print's scroll and row-change events
 * post ue_set_page to refresh the "page/count" text in em_page. Print settings pass between
 * controls through the window's instance fields: cb_option fills ii_print_mode, is_print_range and
 * ii_print_copies from the setup window's reply, and cb_print reads them when it prints. After
 * printing, ib_printed is set and the window closes, and closequery reports through
 * message.LongParm whether printing happened. The nested classes are the window's controls; create
 * builds them and destroy releases them.
 */
using System;

using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;

[PBFieldInfoCollection(new object[] { "X", 320, typeof(PBInt), "Y", 336, typeof(PBInt), "Width", 3227, typeof(PBInt), "Height", 2272, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "ControlMenu", true, typeof(PBBoolean), "BackColor", 79741120, typeof(PBLong), "Center", true, typeof(PBBoolean) })]
[PBGroup("w_dw_print_preview", PBGroupType.Window, @"c:\311\printview.pbl", null)]
public partial class c__w_dw_print_preview : PBWindow {


	// Print mode from the setup reply. cb_print treats 1 as all pages and 2 as is_print_range, and
	// leaves the current range alone for any other value. cb_option handles 3 by setting the range
	// to the page of the current row.
	[PBVariable(VariableTypeKind.Instance, "ii_print_mode", null, "w_dw_print_preview", 1, typeof(PBInt), PBModifier.None, "ii_print_mode = 1")]
	public PBInt ii_print_mode = new PBInt(1);

	// Page range text parsed out of the setup reply. It reaches datawindow.print.page.range only
	// when cb_print runs with ii_print_mode equal to 2.
	[PBVariable(VariableTypeKind.Instance, "is_print_range", null, "w_dw_print_preview", "0", typeof(PBString), PBModifier.None, "is_print_range = '0'")]
	public PBString is_print_range = new PBString("0");

	// Copies count parsed from the setup reply. Both cb_option and cb_print write it to
	// datawindow.print.copies.
	[PBVariable(VariableTypeKind.Instance, "ii_print_copies", null, "w_dw_print_preview", 1, typeof(PBInt), PBModifier.None, "ii_print_copies = 1")]
	public PBInt ii_print_copies = new PBInt(1);

	// DataWindow passed in through message.PowerObjectParm. open reads its syntax and full state
	// into dw_print, and the later zoom, ruler and grid changes in this window are made on
	// dw_print, not on this control.
	[PBVariable(VariableTypeKind.Instance, "idw_data", null, "w_dw_print_preview", null, null, PBModifier.None, "")]
	public PBDataWindow idw_data = null;

	// Total page count, rewritten by ue_set_page each time that event runs.
	[PBVariable(VariableTypeKind.Instance, "ii_pagecount", null, "w_dw_print_preview", null, null, PBModifier.None, "")]
	public PBInt ii_pagecount = PBInt.DefaultValue;

	// Set only by cb_print after Print returns. closequery turns it into 1 or 0 in
	// message.LongParm.
	[PBVariable(VariableTypeKind.Instance, "ib_printed", null, "w_dw_print_preview", null, null, PBModifier.None, "")]
	public PBBoolean ib_printed = PBBoolean.DefaultValue;
	public c__w_dw_print_preview() { _init(); }

	// Preview DataWindow. Its scroll and row-change events post ue_set_page so the page text
	// follows navigation, and a right click switches grid lines on or off.
	[PBFieldInfoCollection(new object[] { "X", 50, typeof(PBInt), "Y", 24, typeof(PBInt), "Width", 2757, typeof(PBInt), "Height", 2108, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "HScrollBar", true, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean) })]
	public class c__dw_print : PBDataWindow {


		// Walks the columns by position, building references such as "#3.edit.style". For each
		// column whose edit style is dddw it reads the column name and the dddw name and fetches
		// the column's child DataWindow into dwchild_1 with GetChild. open calls this once, after
		// the state copy and the sort.
		[PBEvent("ue_sharechild")]
		public virtual void ue_sharechild() {
		PBLong ll_count;
		PBLong ll_i;
		PBString ls_columnname;
		PBString ls_dddwname;
		PBDataWindowChild dwchild_1;
		dwchild_1 = (PBDataWindowChild)((IPBSession)PBSessionBase.GetCurrentSession()).CreateInstance(typeof(PBDataWindowChild ));
		// Describe returns Column.Count as text, so it is converted to a number. The loop below
		// runs from 1 to this count inclusive, and a count of 0 skips it.
		ll_count = PBSystemFunctions.Long((PBAny)Describe(new PBString("DataWindow.Column.Count")));
		if (((bool)(ll_count > (PBLong)0)))
		{
			ll_i = (PBLong)1;
			while (((bool)(ll_i <= ll_count)))
			{
				// Example: with ll_i = 2 the Describe argument is "#2.edit.style". Only a result
				// of exactly "dddw" selects the column.
				if (((bool)((Describe(((new PBString("#") + PBSystemFunctions.String((PBAny)ll_i)) + new PBString(".edit.style"))) == new PBString("dddw")))))
				{
					ls_columnname = Describe(((new PBString("#") + PBSystemFunctions.String((PBAny)ll_i)) + new PBString(".name")));
					ls_dddwname = Describe(((new PBString("#") + PBSystemFunctions.String((PBAny)ll_i)) + new PBString(".dddw.name")));
					GetChild(ls_columnname, ref dwchild_1);
				}
				ll_i += (PBLong)1;
			}
		}
			}

		// Posted rather than triggered, so the window's ue_set_page runs from the event queue
		// after this handler has returned. Returns 0 in every case.
		[PBEventToken(PBEventTokens.pbm_dwnvscroll)]
		[PBEvent("scrollvertical")]
		public override PBLong scrollvertical(PBLong scrollpos)
		{
			((c__w_dw_print_preview)Parent).PostEvent(new PBString("ue_set_page"));
			return new PBLong(0);
		}


		// Same post as in scrollvertical, so a change of current row also refreshes the page text
		// in em_page.
		[PBEvent("rowfocuschanged")]
		[PBEventToken(PBEventTokens.pbm_dwnrowchange)]
		public override PBLong rowfocuschanged(PBLong currentrow)
		{
			((c__w_dw_print_preview)Parent).PostEvent(new PBString("ue_set_page"));
			return new PBLong(0);
		}

		// Switches grid lines on each right click. It reads datawindow.grid.lines through the
		// Object property and writes "1" if it was "0", and "0" otherwise. Any value other than
		// "0" therefore turns the lines off. The click position, row and object arguments are not
		// used.
		[PBEventToken(PBEventTokens.pbm_dwnrbuttondown)]
		[PBEvent("rbuttondown")]
		public override PBLong rbuttondown(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			PBAny la_grid;
			// The dotted path datawindow.grid.lines is reached one segment at a time. Each step
			// unwraps the PBAny value returned by the step before.
			la_grid = ((PBExtObject)base.Object)[new PBString("datawindow"), PBBoolean.False];
			la_grid = ((PBExtObject)(object)la_grid.Value)[new PBString("grid"), PBBoolean.False];
			if (((bool)(((PBExtObject)(object)la_grid.Value)[new PBString("lines"), PBBoolean.True] == (PBAny)new PBString("0")))){
				la_grid = ((PBExtObject)base.Object)[new PBString("datawindow"), PBBoolean.False];
				la_grid = ((PBExtObject)(object)la_grid.Value)[new PBString("grid"), PBBoolean.False];
				((PBExtObject)(object)la_grid.Value)[new PBString("lines")] = (PBAny)new PBString("1");
}
			else {
				la_grid = ((PBExtObject)base.Object)[new PBString("datawindow"), PBBoolean.False];
				la_grid = ((PBExtObject)(object)la_grid.Value)[new PBString("grid"), PBBoolean.False];
				((PBExtObject)(object)la_grid.Value)[new PBString("lines")] = (PBAny)new PBString("0");
}
			return new PBLong(0);
			}

		// Sets the design-time geometry, scroll bars and border, and attaches the three overridden
		// events to their handlers. OnInitialUpdate is called last, after every setting and
		// handler is in place.
		void _init()
		{
			X = new PBInt(50);
			Y = new PBInt(24);
			Width = new PBInt(2757);
			Height = new PBInt(2108);
			TabOrder = new PBInt(10);
			BringToTop = PBBoolean.True;
			HScrollBar = PBBoolean.True;
			VScrollBar = PBBoolean.True;
			LiveScroll = PBBoolean.True;
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "dw_print";
			this.ScrollVerticalEvent += new PBM_EventHandler_l(scrollvertical);
			this.RowFocusChangedEvent += new PBM_EventHandler_l(rowfocuschanged);
			this.RButtonDownEvent += new PBM_EventHandler_dwn_iildw(rbuttondown);
			this.OnInitialUpdate();
		}

		public c__dw_print() { _init(); }
	}
	// Label beside the zoom list. Enabled is false, and it has no event handlers.
	[PBFieldInfoCollection(new object[] { "X", 2821, typeof(PBInt), "Y", 868, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "显示比例：", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_scale : PBStaticText {
		void _init()
		{
			X = new PBInt(2821);
			Y = new PBInt(868);
			Width = new PBInt(320);
			Height = new PBInt(60);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(8388608);
			BackColor = new PBLong(79741120);
			Enabled = PBBoolean.False;
			Text = new PBString("显示比例：");
			FocusRectangle = PBBoolean.False;
			ID = "st_scale";
			this.OnInitialUpdate();
		}

		public c__st_scale() { _init(); }
	}

	// Checkbox that switches the preview rulers. It starts checked, matching the rulers=yes that
	// open sets on dw_print.
	[PBFieldInfoCollection(new object[] { "X", 2821, typeof(PBInt), "Y", 588, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 72, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Text", "显示标尺", typeof(PBString), "Checked", true, typeof(PBBoolean), "LeftText", true, typeof(PBBoolean) })]
	public class c__cbx_rule : PBCheckBox {


		// Writes "Yes" or "No" to datawindow.print.preview.rulers on dw_print according to the new
		// Checked state, then returns 0.
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBAny la_preview;
			if (((bool)Checked)) {
		la_preview = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
		la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("print"), PBBoolean.False];
		la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("preview"), PBBoolean.False];
		((PBExtObject)(object)la_preview.Value)[new PBString("rulers")] = (PBAny)new PBString("Yes");
}
		else {
		la_preview = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
		la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("print"), PBBoolean.False];
		la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("preview"), PBBoolean.False];
		((PBExtObject)(object)la_preview.Value)[new PBString("rulers")] = (PBAny)new PBString("No");
}
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2821);
			Y = new PBInt(588);
			Width = new PBInt(320);
			Height = new PBInt(72);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(8388608);
			BackColor = new PBLong(79741120);
			Text = new PBString("显示标尺");
			Checked = PBBoolean.True;
			LeftText = PBBoolean.True;
			ID = "cbx_rule";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cbx_rule() { _init(); }
	}
	// Label placed beside em_page. Enabled is false, and it has no event handlers.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 520, typeof(PBInt), "Width", 123, typeof(PBInt), "Height", 56, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 67108864, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "页号", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_1 : PBStaticText {
		void _init()
		{
			X = new PBInt(2825);
			Y = new PBInt(520);
			Width = new PBInt(123);
			Height = new PBInt(56);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(8388608);
			BackColor = new PBLong(67108864);
			Enabled = PBBoolean.False;
			Text = new PBString("页号");
			FocusRectangle = PBBoolean.False;
			ID = "st_1";
			this.OnInitialUpdate();
		}

		public c__st_1() { _init(); }
	}

	// Display-only field for the "page/count" text. Its design-time text is replaced as soon as
	// ue_set_page runs.
	[PBFieldInfoCollection(new object[] { "X", 2953, typeof(PBInt), "Y", 512, typeof(PBInt), "Width", 187, typeof(PBInt), "Height", 56, typeof(PBInt), "TabOrder", 100, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 255, typeof(PBInt), "Text", "99/99", typeof(PBString), "Border", false, typeof(PBBoolean), "DisplayOnly", true, typeof(PBBoolean), "Mask", "aaaaaa", typeof(PBString) })]
	public class c__em_page : PBEditMask {
		void _init()
		{
			X = new PBInt(2953);
			Y = new PBInt(512);
			Width = new PBInt(187);
			Height = new PBInt(56);
			TabOrder = new PBInt(100);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(255);
			Text = new PBString("99/99");
			Border = PBBoolean.False;
			Alignment = new PBAlignmentValue(PBAlignment.Left);
			DisplayOnly = PBBoolean.True;
			MaskDataType = new PBMaskDataTypeValue(PBMaskDataType.String);
			Mask = new PBString("aaaaaa");
			ID = "em_page";
			this.OnInitialUpdate();
		}

		public c__em_page() { _init(); }
	}

	// Label for the em_1 zoom field and its step buttons. Enabled is false, and it has no event
	// handlers.
	[PBFieldInfoCollection(new object[] { "X", 2816, typeof(PBInt), "Y", 692, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 8388608, typeof(PBLong), "BackColor", 79741120, typeof(PBLong), "Enabled", false, typeof(PBBoolean), "Text", "字体缩放：", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_font : PBStaticText {
		void _init()
		{
			X = new PBInt(2816);
			Y = new PBInt(692);
			Width = new PBInt(320);
			Height = new PBInt(60);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(8388608);
			BackColor = new PBLong(79741120);
			Enabled = PBBoolean.False;
			Text = new PBString("字体缩放：");
			FocusRectangle = PBBoolean.False;
			ID = "st_font";
			this.OnInitialUpdate();
		}

		public c__st_font() { _init(); }
	}

	// Editable zoom list holding the entries from 500% down to 10%. AllowEdit lets the user type a
	// value as well as pick one, and Sorted is false so the list keeps the order given below.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 928, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 320, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "AllowEdit", true, typeof(PBBoolean), "Sorted", false, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean) })]
	public class c__ddlb_pre : PBDropDownListBox {


		// Cuts the text at its first % and writes the number to datawindow.print.preview.zoom.
		// Example: "150%" gives Pos = 4, so Mid(Text, 1, 3) = "150" and the zoom is 150. A typed
		// "80" has no %, so the whole text is used. cb_printer also calls this directly to reapply
		// the zoom.
		[PBEvent("modified")]
		[PBEventToken(PBEventTokens.pbm_cbnmodified)]
		public override PBLong modified()
		{
			PBInt li_pos;
			PBString ls_zoom;
			PBAny la_preview;
			li_pos = (PBInt)PBSystemFunctions.Pos(Text, new PBString("%"), (PBLong)1);
			if (((bool)((PBLong)li_pos > (PBLong)0)))
			{
				ls_zoom = PBSystemFunctions.Mid(Text, (PBLong)1, (PBLong)li_pos - (PBLong)1);
			}
			else
			{
				ls_zoom = Text;
			}
			la_preview = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
			la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("print"), PBBoolean.False];
			la_preview = ((PBExtObject)(object)la_preview.Value)[new PBString("preview"), PBBoolean.False];
			((PBExtObject)(object)la_preview.Value)[new PBString("zoom")] = (PBAny)PBSystemFunctions.Integer((PBAny)ls_zoom);
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2825);
			Y = new PBInt(928);
			Width = new PBInt(320);
			Height = new PBInt(320);
			TabOrder = new PBInt(40);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			this.TextColor = new PBLong(33554432);
			this.AllowEdit = PBBoolean.True;
			this.Sorted = PBBoolean.False;
			this.VScrollBar = PBBoolean.True;
			// The array bounds 1 to 9 match the nine strings that follow.
			this.Item.AssignFrom(new PBBoundedStringArray(new PBArray.ArrayBounds(new int[]{1,9}), new PBString[] { new PBString("500%"), new PBString("200%"), new PBString("150%"), new PBString("125%"), new PBString("100%"), new PBString("75%"), new PBString("50%"), new PBString("25%"), new PBString("10%")}));
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "ddlb_pre";
			this.ModifiedEvent += new PBM_EventHandler(modified);
			this.OnInitialUpdate();
		}

		public c__ddlb_pre() { _init(); }
		}

	// Button that steps the em_1 zoom down by 5.
	[PBFieldInfoCollection(new object[] { "X", 2834, typeof(PBInt), "Y", 768, typeof(PBInt), "Width", 69, typeof(PBInt), "Height", 68, typeof(PBInt), "TabOrder", 110, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "<", typeof(PBString) })]
	public class c__cb_1 : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			// Treats an empty em_1 as 100, subtracts 5, writes the result back, and then calls
			// em_1.modified directly so the new value reaches the DataWindow zoom. Example: "100"
			// becomes "95". From "50" the result is 45, which modified raises back to 50.
			if (((bool)(((c__w_dw_print_preview)Parent).em_1.Text == new PBString("")))){
		((c__w_dw_print_preview)Parent).em_1.Text = new PBString("100");
			}
		((c__w_dw_print_preview)Parent).em_1.Text = PBSystemFunctions.String((PBAny)((PBLong)PBSystemFunctions.Integer((PBAny)((c__w_dw_print_preview)Parent).em_1.Text) - (PBLong)5));
		((c__w_dw_print_preview)Parent).em_1.modified();
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2834);
			Y = new PBInt(768);
			Width = new PBInt(69);
			Height = new PBInt(68);
			TabOrder = new PBInt(110);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("<");
			ID = "cb_1";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_1() { _init(); }
	}
	[PBFieldInfoCollection(new object[] { "X", 3063, typeof(PBInt), "Y", 768, typeof(PBInt), "Width", 73, typeof(PBInt), "Height", 68, typeof(PBInt), "TabOrder", 130, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", ">", typeof(PBString) })]
	public class c__cb_2 : PBCommandButton {
		// Mirror of cb_1 that adds 5 instead. modified applies only its lower limit of 50, so for
		// example "100" goes to "105".
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			if (((bool)(((c__w_dw_print_preview)Parent).em_1.Text == new PBString("")))){
		((c__w_dw_print_preview)Parent).em_1.Text = new PBString("100");
			}
		((c__w_dw_print_preview)Parent).em_1.Text = PBSystemFunctions.String((PBAny)((PBLong)PBSystemFunctions.Integer((PBAny)((c__w_dw_print_preview)Parent).em_1.Text) + (PBLong)5));
		((c__w_dw_print_preview)Parent).em_1.modified();
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(3063);
			Y = new PBInt(768);
			Width = new PBInt(73);
			Height = new PBInt(68);
			TabOrder = new PBInt(130);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString(">");
			ID = "cb_2";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_2() { _init(); }
	}
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 760, typeof(PBInt), "Width", 320, typeof(PBInt), "Height", 84, typeof(PBInt), "TabOrder", 140, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "Mask", "###", typeof(PBString) })]
	public partial class c__em_1 : PBEditMask {


		// Turns the text into a zoom percentage. Empty text counts as 100, and values below 50 are
		// raised to 50 with the text rewritten to match. The value is applied with
		// Modify("DataWindow.Zoom =N") only when Describe("DataWindow.Processing") does not return
		// "3"; otherwise the text changes but dw_print keeps its old zoom. This is
		// DataWindow.Zoom, which is a separate property from the preview zoom that ddlb_pre sets.
		[PBEventToken(PBEventTokens.pbm_enmodified)]
		[PBEvent("modified")]
		public override PBLong modified()
		{
			PBInt li_zoom;
			if (((bool)(Text == new PBString("")))){
		li_zoom = new PBInt(100);
			}
			else {
		li_zoom = PBSystemFunctions.Integer((PBAny)Text);
			}
			if (((bool)((PBLong)li_zoom < (PBLong)50))){
		Text = new PBString("50");
		li_zoom = new PBInt(50);
			}
			if (((bool)(((c__w_dw_print_preview)Parent).dw_print.Describe(new PBString("DataWindow.Processing")) != new PBString("3")))){
		((c__w_dw_print_preview)Parent).dw_print.Modify((new PBString("DataWindow.Zoom =") + PBSystemFunctions.String((PBAny)PBSystemFunctions.Integer((PBAny)li_zoom))));
			}
			return new PBLong(0);
			}

		public c__em_1() { _init(); }
	}
	// Button that opens the print setup window and stores the print settings it returns.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1336, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 120, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印参数", typeof(PBString) })]
	public class c__cb_option : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			// Opens the setup window and returns early when it answers with DoubleParm -1.
			// Otherwise it reads StringParm as mode&range&copies and stores the three parts in the
			// window's fields.
			PBString ls_parm;
			PBString ls_page_range;
			PBInt li_pos;
			PBInt li_pos2;
			PBLong ll_row;
			PBAny la_print;
			Sybase.PowerBuilder.Web.PBSystemFunctions.Open<c__w_print_setup>(ref c__computer.GetCurrentApplication().w_print_setup);
			if (((bool)(c__computer.GetCurrentApplication().message.DoubleParm == (PBDouble)new PBInt(-1)))){
		return new PBLong(0);
			}
			ls_parm = c__computer.GetCurrentApplication().message.StringParm;
			// Example: "2&1-3&2" gives li_pos = 2, so the mode is Mid(1, 1) = 2. Then li_pos2 = 6,
			// so the range is Mid(3, 6 - 2 - 1) = "1-3", and the copies are Mid(7, 7 - 6) = "2".
			// The reply needs both & separators for these offsets to line up.
			li_pos = (PBInt)PBSystemFunctions.Pos(ls_parm, new PBString("&"), (PBLong)1);
			((c__w_dw_print_preview)Parent).ii_print_mode = PBSystemFunctions.Integer((PBAny)PBSystemFunctions.Mid(ls_parm, (PBLong)1, (PBLong)li_pos - (PBLong)1));
			li_pos2 = (PBInt)PBSystemFunctions.Pos(ls_parm, new PBString("&"), (PBLong)li_pos + (PBLong)1);
			((c__w_dw_print_preview)Parent).is_print_range = PBSystemFunctions.Mid(ls_parm, (PBLong)li_pos + (PBLong)1, (PBLong)li_pos2 - (PBLong)li_pos - (PBLong)1);
			((c__w_dw_print_preview)Parent).ii_print_copies = PBSystemFunctions.Integer((PBAny)PBSystemFunctions.Mid(ls_parm, (PBLong)li_pos2 + (PBLong)1, (PBSystemFunctions.Len(ls_parm) - (PBLong)li_pos2)));
			// The copies setting is applied here straight away, and cb_print applies it again
			// before printing.
			la_print = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
			la_print = ((PBExtObject)(object)la_print.Value)[new PBString("print"), PBBoolean.False];
			((PBExtObject)(object)la_print.Value)[new PBString("copies")] = (PBAny)((c__w_dw_print_preview)Parent).ii_print_copies;
			// Mode 3 prints only the page that holds the current row. evaluate('page()', row)
			// gives that page number, which becomes the page range if Describe returns non-empty
			// text.
			if (((bool)(((c__w_dw_print_preview)Parent).ii_print_mode == new PBInt(3)))){
		ll_row = ((c__w_dw_print_preview)Parent).dw_print.GetRow();
		ls_page_range = ((c__w_dw_print_preview)Parent).dw_print.Describe((new PBString("evaluate('page()',") + PBSystemFunctions.String((PBAny)ll_row)) + new PBString(")"));
		if (((bool)(PBSystemFunctions.Len(ls_page_range) > (PBLong)0))){
			((c__w_dw_print_preview)Parent).dw_print.Modify(((new PBString(" datawindow.print.page.range = '") + ls_page_range) + new PBString("'")));
		}
			}
			return new PBLong(0);
			}
		void _init()
		{
			X = new PBInt(2825);
			Y = new PBInt(1336);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(120);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("打印参数");
			ID = "cb_option";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_option() { _init(); }
	}
	// Button that opens the printer setup dialog.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1196, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印机", typeof(PBString) })]
	public class c__cb_printer : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			// After the printer dialog, redraw is turned on and ddlb_pre.modified runs again to
			// reapply the chosen preview zoom.
			Sybase.PowerBuilder.Web.PBSystemFunctions.PrintSetUp();
			((c__w_dw_print_preview)Parent).dw_print.SetRedraw(PBBoolean.True);
			((c__w_dw_print_preview)Parent).ddlb_pre.modified();
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2825);
			Y = new PBInt(1196);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(20);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("打印机");
			ID = "cb_printer";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_printer() { _init(); }
		}

	// Button that prints dw_print with the stored settings and then closes the window.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 1052, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 50, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "打印", typeof(PBString) })]
	public class c__cb_print : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			// Applies the copies count and the page range for the stored mode, prints dw_print,
			// sets ib_printed and closes the window. Because of this, closequery then reports 1.
			PBInt li_print_mode;
			PBAny la_print;
			la_print = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
			la_print = ((PBExtObject)(object)la_print.Value)[new PBString("print"), PBBoolean.False];
			((PBExtObject)(object)la_print.Value)[new PBString("copies")] = (PBAny)((c__w_dw_print_preview)Parent).ii_print_copies;
			li_print_mode = ((c__w_dw_print_preview)Parent).ii_print_mode;
			// Mode 1 clears the range so that every page prints, and mode 2 uses the parsed
			// is_print_range. Mode 3 and any other value leave the range that is already set, such
			// as the single page that cb_option chose for mode 3.
			if (((bool)(li_print_mode == new PBInt(1)))){
		((c__w_dw_print_preview)Parent).dw_print.Modify(new PBString(" datawindow.print.page.range = ''"));
			}
			else if (((bool)(li_print_mode == new PBInt(2)))){
		la_print = ((PBExtObject)((c__w_dw_print_preview)Parent).dw_print.Object)[new PBString("datawindow"), PBBoolean.False];
		la_print = ((PBExtObject)(object)la_print.Value)[new PBString("print"), PBBoolean.False];
		la_print = ((PBExtObject)(object)la_print.Value)[new PBString("page"), PBBoolean.False];
		((PBExtObject)(object)la_print.Value)[new PBString("range")] = (PBAny)((c__w_dw_print_preview)Parent).is_print_range;
			}
			((c__w_dw_print_preview)Parent).dw_print.Print();
			((c__w_dw_print_preview)Parent).ib_printed = PBBoolean.True;
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close(((c__w_dw_print_preview)Parent));
			return new PBLong(0);
			}
		void _init()
		{
			X = new PBInt(2830);
			Y = new PBInt(1052);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(50);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("打印");
			ID = "cb_print";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_print() { _init(); }
	}
	// Button that closes the window without printing, so ib_printed stays false and closequery
	// reports 0.
	[PBFieldInfoCollection(new object[] { "X", 2825, typeof(PBInt), "Y", 1476, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "退出", typeof(PBString) })]
	public class c__cb_exit : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close(((c__w_dw_print_preview)Parent));
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2825);
			Y = new PBInt(1476);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(30);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("退出");
			ID = "cb_exit";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_exit() { _init(); }
	}
	// Button that goes to the start of the preview. ScrollToRow with row 0 scrolls to the first
	// row.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 20, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 60, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "首页", typeof(PBString) })]
	public class c__cb_first : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			((c__w_dw_print_preview)Parent).dw_print.ScrollToRow((PBLong)0);
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2830);
			Y = new PBInt(20);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(60);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("首页");
			ID = "cb_first";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_first() { _init(); }
		}

	// Button that pages backward through the preview with ScrollPriorPage.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 144, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 70, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "上页", typeof(PBString) })]
	public class c__cb_prior : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			((c__w_dw_print_preview)Parent).dw_print.ScrollPriorPage();
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2830);
			Y = new PBInt(144);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(70);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("上页");
			ID = "cb_prior";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_prior() { _init(); }
		}

	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 268, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 80, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "下页", typeof(PBString) })]
	public class c__cb_next : PBCommandButton {
		// Button that pages forward through the preview with ScrollNextPage.
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			((c__w_dw_print_preview)Parent).dw_print.ScrollNextPage();
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2830);
			Y = new PBInt(268);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(80);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("下页");
			ID = "cb_next";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_next() { _init(); }
		}

	// Button that goes to the end of the preview. It scrolls to a row number far larger than the
	// expected row count.
	[PBFieldInfoCollection(new object[] { "X", 2830, typeof(PBInt), "Y", 392, typeof(PBInt), "Width", 325, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 90, typeof(PBInt), "BringToTop", true, typeof(PBBoolean), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "末页", typeof(PBString) })]
	public class c__cb_last : PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked()
		{
			((c__w_dw_print_preview)Parent).dw_print.ScrollToRow(new PBLong(9999999));
			return new PBLong(0);
		}
		void _init()
		{
			X = new PBInt(2830);
			Y = new PBInt(392);
			Width = new PBInt(325);
			Height = new PBInt(108);
			TabOrder = new PBInt(90);
			BringToTop = PBBoolean.True;
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("末页");
			ID = "cb_last";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			this.OnInitialUpdate();
		}

		public c__cb_last() { _init(); }
	}
	// Control references that create fills in and destroy releases. They stay null until create
	// runs.
	public c__dw_print dw_print = null;
	public c__st_scale st_scale = null;
	public c__cbx_rule cbx_rule = null;
	public c__st_1 st_1 = null;
	public c__em_page em_page = null;
	public c__st_font st_font = null;
	public c__ddlb_pre ddlb_pre = null;
	public c__cb_1 cb_1 = null;
	public c__cb_2 cb_2 = null;
	public c__em_1 em_1 = null;
	public c__cb_option cb_option = null;
	public c__cb_printer cb_printer = null;
	public c__cb_print cb_print = null;
	public c__cb_exit cb_exit = null;
	public c__cb_first cb_first = null;
	public c__cb_prior cb_prior = null;
	public c__cb_next cb_next = null;
	public c__cb_last cb_last = null;


	// Refreshes em_page as "page/count". pagecount() is evaluated at row 1 and kept in
	// ii_pagecount, and page() is evaluated at the row that GetRow returns. Example: a current row
	// on page 3 of 12 gives "3/12". The event is reached through posts from open and from
	// dw_print's scroll and row-change events.
	[PBEvent("ue_set_page")]
	public virtual void ue_set_page()
	{
		PBInt li_page;
		ii_pagecount = PBSystemFunctions.Integer((PBAny)dw_print.Describe(new PBString("evaluate('pagecount()',1)")));
		li_page = PBSystemFunctions.Integer((PBAny)dw_print.Describe(new PBString("evaluate('page()',") + PBSystemFunctions.String((PBAny)dw_print.GetRow()) + new PBString(")")));
		em_page.Text = PBSystemFunctions.String((PBAny)li_page) + new PBString("/") + PBSystemFunctions.String((PBAny)ii_pagecount);
	}


	// Instantiates all eighteen controls with the window as parent and lists them in Control,
	// whose bounds 1 to 18 must match the number of entries. Adding or removing a control means
	// changing the field, this list and destroy together.
	[PBEvent("create")]
	public override void create()
	{
		dw_print = (c__dw_print)CreateInstance(this, "c__dw_print");
		st_scale = (c__st_scale)CreateInstance(this, "c__st_scale");
		cbx_rule = (c__cbx_rule)CreateInstance(this, "c__cbx_rule");
		st_1 = (c__st_1)CreateInstance(this, "c__st_1");
		em_page = (c__em_page)CreateInstance(this, "c__em_page");
		st_font = (c__st_font)CreateInstance(this, "c__st_font");
		ddlb_pre = (c__ddlb_pre)CreateInstance(this, "c__ddlb_pre");
		cb_1 = (c__cb_1)CreateInstance(this, "c__cb_1");
		cb_2 = (c__cb_2)CreateInstance(this, "c__cb_2");
		em_1 = (c__em_1)CreateInstance(this, "c__em_1");
		cb_option = (c__cb_option)CreateInstance(this, "c__cb_option");
		cb_printer = (c__cb_printer)CreateInstance(this, "c__cb_printer");
		cb_print = (c__cb_print)CreateInstance(this, "c__cb_print");
		cb_exit = (c__cb_exit)CreateInstance(this, "c__cb_exit");
		cb_first = (c__cb_first)CreateInstance(this, "c__cb_first");
		cb_prior = (c__cb_prior)CreateInstance(this, "c__cb_prior");
		cb_next = (c__cb_next)CreateInstance(this, "c__cb_next");
		cb_last = (c__cb_last)CreateInstance(this, "c__cb_last");
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[]{1,18}), new PBDragObject [] { dw_print, st_scale, cbx_rule, st_1, em_page, st_font, ddlb_pre, cb_1, cb_2, em_1, cb_option, cb_printer, cb_print, cb_exit, cb_first, cb_prior, cb_next, cb_last}));
	}


	// Destroys every control that create made, one call for each field.
	[PBEvent("destroy")]
	public override void destroy()
	{
		((IPBSession)PBSession.CurrentSession).DestroyObject(dw_print);
		((IPBSession)PBSession.CurrentSession).DestroyObject(st_scale);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cbx_rule);
		((IPBSession)PBSession.CurrentSession).DestroyObject(st_1);
		((IPBSession)PBSession.CurrentSession).DestroyObject(em_page);
		((IPBSession)PBSession.CurrentSession).DestroyObject(st_font);
		((IPBSession)PBSession.CurrentSession).DestroyObject(ddlb_pre);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_1);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_2);
		((IPBSession)PBSession.CurrentSession).DestroyObject(em_1);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_option);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_printer);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_print);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_exit);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_first);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_prior);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_next);
		((IPBSession)PBSession.CurrentSession).DestroyObject(cb_last);
	}

	// Builds the preview from the caller's DataWindow. It creates dw_print from the source syntax,
	// copies the full state through a blob, sorts and recalculates groups, runs ue_sharechild, and
	// then switches on print preview with rulers.
	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open()
	{
		PBBlob lblb_data = PBBlob.DefaultValue;

		// open relies on the caller having put a DataWindow in message.PowerObjectParm. idw_data
		// is used directly on the next line.
		idw_data = (PBDataWindow)(PBPowerObject)PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
		dw_print.Create(idw_data.Describe(new PBString("datawindow.syntax")));
		// The full state travels in one blob, so Create has to run first to give dw_print the
		// definition that matches the state.
		idw_data.GetFullState(ref lblb_data);
		dw_print.SetFullState(lblb_data.ToPBBlob(-1));
		// Sort and GroupCalc run on dw_print after the state copy.
		dw_print.Sort();
		dw_print.GroupCalc();
		dw_print.ue_sharechild();
		dw_print.Modify(new PBString("datawindow.print.preview=yes datawindow.print.preview.rulers=yes"));
		((PBSessionBase)PBSession.CurrentSession).PostMethod(this, "ue_set_page", new PBArgument[0]);
		// The title is the DataWindow's print document name followed by a fixed suffix.
		Title = ((dw_print.Describe(new PBString("datawindow.print.documentname")) + new PBString("  预览")));
		// Both zoom controls start their text at 100.
		ddlb_pre.Text = new PBString("100%");
		em_1.Text = new PBString("100");
		// With no rows, the printer, print and paging buttons are disabled, while option, zoom,
		// rulers and exit stay usable. With rows, the same buttons are enabled.
		if (((bool)(dw_print.RowCount() == (PBLong)0)))
		{
			cb_printer.Enabled = PBBoolean.False;
			cb_print.Enabled = PBBoolean.False;
			cb_first.Enabled = PBBoolean.False;
			cb_last.Enabled = PBBoolean.False;
			cb_prior.Enabled = PBBoolean.False;
			cb_next.Enabled = PBBoolean.False;
		}
		else
		{
			cb_printer.Enabled = PBBoolean.True;
			cb_print.Enabled = PBBoolean.True;
			cb_first.Enabled = PBBoolean.True;
			cb_last.Enabled = PBBoolean.True;
			cb_prior.Enabled = PBBoolean.True;
			cb_next.Enabled = PBBoolean.True;
		}
		return new PBLong(0);
		}




	// Returns 0 without moving any control, so the controls keep their design positions when the
	// window size changes.
	[PBEvent("resize")]
	[PBEventToken(PBEventTokens.pbm_size)]
	public override PBLong resize(PBULong sizetype, PBInt newwidth, PBInt newheight)
	{
		return new PBLong(0);
	}

	// Reports the result to the opener through message.LongParm: 1 when cb_print printed and 0
	// otherwise. Returning 0 lets the close go ahead.
	[PBEvent("closequery")]
	[PBEventToken(PBEventTokens.pbm_closequery)]
	public override PBLong closequery()
	{
		PBInt li_printed;

		if (((bool)ib_printed))
		{
			li_printed = new PBInt(1);
		}
		else
		{
			li_printed = new PBInt(0);
		}
		c__computer.GetCurrentApplication().message.LongParm = (PBLong)li_printed;
					return new PBLong(0);
	}
}
