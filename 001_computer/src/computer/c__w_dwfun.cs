// PowerBuilder generated sources file
using System;
using System.Resources;
using Sybase.PowerBuilder;

namespace computer {
	[Sybase.PowerBuilder.PBGroup("w_dwfun", Sybase.PowerBuilder.PBGroupType.Window, @"c:\311\filter.pbl", null)]
	[Sybase.PowerBuilder.PBFieldInfoCollection("Width", 2793, typeof(Sybase.PowerBuilder.PBInt), "Height", 840, typeof(Sybase.PowerBuilder.PBInt), "Border", false, typeof(Sybase.PowerBuilder.PBBoolean), "BackColor", 255, typeof(Sybase.PowerBuilder.PBInt), "Icon", "AppIcon!", typeof(Sybase.PowerBuilder.PBString), "Center", true, typeof(Sybase.PowerBuilder.PBBoolean))]
	public partial class c__w_dwfun : Sybase.PowerBuilder.Web.PBWindow {
		/// <summary>
		/// Handler for the set-focus event token; it does no work and always returns a null long.
		/// </summary>
		[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_setfocus)]
		[Sybase.PowerBuilder.PBEvent("getfocus")]
		[Sybase.PowerBuilder.PBNoImplement]
		public virtual Sybase.PowerBuilder.PBLong getfocus() {
			return Sybase.PowerBuilder.PBLong.NullValue;
		}
		
		/// <summary>
		/// Handler for the lose-focus event, likewise empty and always returning a null long.
		/// </summary>
		[Sybase.PowerBuilder.PBEvent("losefocus")]
		[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.losefocus)]
		[Sybase.PowerBuilder.PBNoImplement]
		public virtual Sybase.PowerBuilder.PBLong losefocus() {
			return Sybase.PowerBuilder.PBLong.NullValue;
		}
		
		/// <summary>
		/// Copies the current condition string into is_filterstr from the filter builder when
		/// il_page is 2, or from the find builder when il_page is 3; any other page leaves
		/// is_filterstr unchanged.
		/// </summary>
		[Sybase.PowerBuilder.PBEvent("ue_getfilstr")]
		public virtual void ue_getfilstr() {
			if (il_page == 2) {
				is_filterstr = iv_filter.of_getfilstr();
			}
			else if (il_page == 3) {
				is_filterstr = iv_find.of_getfilstr();
			}
		}
		
		/// <summary>
		/// Declared with no body, so calling it has no effect.
		/// </summary>
		[Sybase.PowerBuilder.PBFunction("wf_select", new string[] {}, Sybase.PowerBuilder.PBModifier.None, Sybase.PowerBuilder.PBFunctionType.Function)]
		public virtual void wf_select() {
		}
		
		/// <summary>
		/// Fills ads_colpro with one row per visible detail-band column or computed field of
		/// adw_dw, holding its name, display title and type, then sorts the rows by title.
		/// </summary>
		[Sybase.PowerBuilder.PBFunction("wf_getdwpropreties", new string[] { "datawindow", "ref datastore" }, Sybase.PowerBuilder.PBModifier.None, Sybase.PowerBuilder.PBFunctionType.Function)]
		public virtual void wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore<T1>(Sybase.PowerBuilder.Web.PBDataWindow adw_dw, ref T1 ads_colpro) where T1 : Sybase.PowerBuilder.Web.PBDataStore {
			Sybase.PowerBuilder.PBLong ll_find = Sybase.PowerBuilder.PBLong.DefaultValue;
			Sybase.PowerBuilder.PBLong ll_newrow = Sybase.PowerBuilder.PBLong.DefaultValue;
			Sybase.PowerBuilder.PBLong ll_find2 = Sybase.PowerBuilder.PBLong.DefaultValue;
			Sybase.PowerBuilder.PBString ls_colname = Sybase.PowerBuilder.PBString.DefaultValue;
			Sybase.PowerBuilder.PBString ls_title = Sybase.PowerBuilder.PBString.DefaultValue;
			Sybase.PowerBuilder.PBString ls_coltype = Sybase.PowerBuilder.PBString.DefaultValue;
			Sybase.PowerBuilder.PBString ls_visible = Sybase.PowerBuilder.PBString.DefaultValue;
			Sybase.PowerBuilder.PBString ls_objects = Sybase.PowerBuilder.PBString.DefaultValue;
			// Assigning the DataObject resets the store to the d_colpr layout, so rows from any
			// earlier call are dropped.
			ads_colpro.DataObject		= "d_colpr";
			// Describe returns the names of all objects in the DataWindow, separated by tab
			// characters.
			ls_objects					= PBSystemFunctions.Trim(adw_dw.Describe("datawindow.Objects"));
			// A trailing tab makes the last name end with a tab too, so the loop can cut every
			// name the same way.
			if (PBSystemFunctions.Right(ls_objects, 1) != "\t")
				ls_objects += "\t";
			// Trace for "a\tb": it becomes "a\tb\t"; the first pass takes "a" and keeps the 2
			// characters "b\t"; the second pass takes "b" and leaves "", which ends the loop.
			do {
				ll_find = PBSystemFunctions.Pos(ls_objects, "\t");
				ll_find2 = ll_find - 1;
				ls_colname = PBSystemFunctions.Left(ls_objects, ll_find2);
				// Keeps only column or compute objects placed in the detail band, and skips the
				// object named "asd"; headers, labels and other bands are ignored.
				if((adw_dw.Describe(ls_colname + ".type") == "column" | adw_dw.Describe(ls_colname + ".type")=="compute") & adw_dw.Describe(ls_colname + ".band") == "detail" & ls_colname != "asd") {
					// The display title is read from the header text object named after the column
					// with a "_t" suffix.
					ls_title = PBSystemFunctions.Trim(adw_dw.Describe(ls_colname + "_t.text"));
					
					// If the header text is null or "!", the column's tag is used as the title
					// instead.
					if (PBSystemFunctions.IsNull((PBAny)ls_title) | ls_title=="!") {
						ls_title = PBSystemFunctions.Trim(adw_dw.Describe(ls_colname + ".tag"));
					}
					
					ls_coltype	= adw_dw.Describe(ls_colname + ".coltype");
					ls_visible	= adw_dw.Describe(ls_colname + ".visible");
					// Only columns whose title is not "?" and whose visible property is "1" are
					// listed, so hidden columns cannot be picked.
					if (ls_title != "?" & ls_visible == "1") {
						// InsertRow(0) appends a row, and the returned row number is where the
						// three values are written.
						ll_newrow = ads_colpro.InsertRow(0);
						ads_colpro.Object[("colname"), 1, ll_newrow] = ls_colname;
						ads_colpro.Object[("colcname"), 1, ll_newrow] = ls_title;
						ads_colpro.Object[("coltype"), 1, ll_newrow] = ls_coltype;
					}
				}
				ls_objects	= PBSystemFunctions.Right(ls_objects, PBSystemFunctions.Len(ls_objects) - ll_find);
			} while (PBSystemFunctions.Pos(ls_objects, "\t") > 0);
			
			// Sorting on colcname ascending orders the list by display title, not by internal
			// column name.
			ads_colpro.SetSort("colcname A");
			ads_colpro.Sort();
		}
		
		/// <summary>
		/// Returns the count of "(" minus the count of ")" in as_filstr. For example, "(a&gt;1) and
		/// (b&lt;2" gives 1, a balanced string gives 0, and extra closing brackets give a negative
		/// number.
		/// </summary>
		[Sybase.PowerBuilder.PBFunction("wf_khpb", new string[] { "string" }, Sybase.PowerBuilder.PBModifier.None, Sybase.PowerBuilder.PBFunctionType.Function)]
		public virtual Sybase.PowerBuilder.PBInt wf_khpb(Sybase.PowerBuilder.PBString as_filstr) {
			Sybase.PowerBuilder.PBInt i1 = Sybase.PowerBuilder.PBInt.DefaultValue;
			Sybase.PowerBuilder.PBInt ls_count = Sybase.PowerBuilder.PBInt.DefaultValue;
			Sybase.PowerBuilder.PBInt ls_len = Sybase.PowerBuilder.PBInt.DefaultValue;
			Sybase.PowerBuilder.PBString ls_char = Sybase.PowerBuilder.PBString.DefaultValue;
			ls_len = (Sybase.PowerBuilder.PBInt)PBSystemFunctions.Len(as_filstr);
			// An empty string returns 0 straight away, before the scan starts.
			if (ls_len <= 0) {
				return 0;
			}
			
			// Start For
			for (i1 = 1; i1 <= ls_len; i1++) {
				// Mid is 1-based, so i1 runs from 1 to the length to visit each character once.
				ls_char = PBSystemFunctions.Mid(as_filstr, i1, 1);
				if (ls_char == "(") {
					ls_count++;
				}
				else if (ls_char == ")") {
					ls_count--;
				}
			}
			// End For
			return ls_count;
		}
		
		/// <summary>
		/// The three buttons and the tab control are created in create and destroyed in destroy.
		/// </summary>
		public c__cb_3 cb_3 = null;
		
		public c__cb_2 cb_2 = null;
		
		public c__cb_1 cb_1 = null;
		
		public c__tab_1 tab_1 = null;
		
		/// <summary>
		/// The DataWindow this window works on, taken from the message's PowerObjectParm when the
		/// window opens.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("idw_dw", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataWindow idw_dw = null;
		
		/// <summary>
		/// Column list on the first tab page, filled in open.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("dw_sorts", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataWindow dw_sorts = null;
		
		/// <summary>
		/// Second DataWindow on the first tab page; open assigns it but fills no rows in it.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("dw_sortc", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataWindow dw_sortc = null;
		
		[Sybase.PowerBuilder.PBVariable("dw_filter", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataWindow dw_filter = null;
		
		[Sybase.PowerBuilder.PBVariable("dw_find", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataWindow dw_find = null;
		
		/// <summary>
		/// Column descriptions of idw_dw in the d_colpr layout, built by wf_getdwpropreties and
		/// copied into each tab's list.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("ids_dwpro", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.Web.PBDataStore ids_dwpro = null;
		
		/// <summary>
		/// Filter builder on the second tab page; ue_getfilstr reads its condition string.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("iv_filter", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public c__vu_filtercol iv_filter = null;
		
		/// <summary>
		/// Find builder on the third tab page, read by ue_getfilstr when il_page is 3.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("iv_find", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public c__vu_filtercol iv_find = null;
		
		/// <summary>
		/// Tells ue_getfilstr which builder to read: 2 for filter, 3 for find.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("il_page", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.PBLong il_page = Sybase.PowerBuilder.PBLong.DefaultValue;
		
		[Sybase.PowerBuilder.PBVariable("il_currrow", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.PBLong il_currrow = Sybase.PowerBuilder.PBLong.DefaultValue;
		
		/// <summary>
		/// True while the window is collapsed to a strip by clicked.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("ib_hide", null, "w_dwfun", false, typeof(Sybase.PowerBuilder.PBBoolean), Sybase.PowerBuilder.PBModifier.None, "ib_hide = false")]
		public Sybase.PowerBuilder.PBBoolean ib_hide = false;
		
		/// <summary>
		/// The last condition string fetched by ue_getfilstr.
		/// </summary>
		[Sybase.PowerBuilder.PBVariable("is_filterstr", null, "w_dwfun", null, null, Sybase.PowerBuilder.PBModifier.None, "")]
		public Sybase.PowerBuilder.PBString is_filterstr = Sybase.PowerBuilder.PBString.DefaultValue;
		
		public c__w_dwfun() {
			// _init runs when the object is constructed.
			this._init();
		}
		
		[Sybase.PowerBuilder.PBEvent("create")]
		public override void create() {
			// The controls are created before being placed in the Control array, which lists them
			// in the order cb_3, cb_2, cb_1, tab_1.
			this.cb_3 = (c__cb_3)this.CreateInstance(this, "c__cb_3");
			this.cb_2 = (c__cb_2)this.CreateInstance(this, "c__cb_2");
			this.cb_1 = (c__cb_1)this.CreateInstance(this, "c__cb_1");
			this.tab_1 = (c__tab_1)this.CreateInstance(this, "c__tab_1");
			this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(
				typeof(Sybase.PowerBuilder.Web.PBDragObject),
				new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2] { 1, 4 }), 
				new Sybase.PowerBuilder.Web.PBDragObject[4] { 
					this.cb_3,
					this.cb_2,
					this.cb_1,
					this.tab_1
				}));
		}
		
		[Sybase.PowerBuilder.PBEvent("destroy")]
		public override void destroy() {
			((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_3);
			((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_2);
			((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_1);
			((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.tab_1);
		}
		
		/// <summary>
		/// Reads the target DataWindow, builds its column list, then copies each column's name and
		/// title into the sort, filter and find lists on the three tab pages.
		/// </summary>
		[Sybase.PowerBuilder.PBEvent("open")]
		[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_open)]
		public override Sybase.PowerBuilder.PBLong open() {
			Sybase.PowerBuilder.PBLong ll_find = Sybase.PowerBuilder.PBLong.DefaultValue;
			Sybase.PowerBuilder.PBLong ll_count = Sybase.PowerBuilder.PBLong.DefaultValue;
			// Place user code
			idw_dw		= (Sybase.PowerBuilder.Web.PBDataWindow)(Sybase.PowerBuilder.PBPowerObject)Sybase.PowerBuilder.PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
			dw_sorts	= tab_1.tabpage_1.dw_sort1;
			dw_sortc	= tab_1.tabpage_1.dw_sort;
			ids_dwpro	= (Sybase.PowerBuilder.Web.PBDataStore)base.CreateInstance(typeof(Sybase.PowerBuilder.Web.PBDataStore));
			// wf_getdwpropreties must run before the loops below, because they copy rows out of
			// ids_dwpro.
			wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore(idw_dw, ref ids_dwpro);
			
			// Start For
			ll_count = ids_dwpro.RowCount();
			// With no listed columns the event returns here, so dw_filter, iv_filter, dw_find and
			// iv_find stay unassigned.
			if (ll_count <= 0) {
				return 0;
			}
			for (ll_find = 1; ll_find <= ll_count; ll_find++) {
				// Row ll_find is written after appending, which lines up with the new row only if
				// the list started with no rows; the same holds for the filter and find loops.
				dw_sorts.InsertRow(0);
				dw_sorts.Object[("colname"), 1, ll_find] = ids_dwpro.Object[("colname"), 1, ll_find, PBBoolean.True];
				dw_sorts.Object[("colcname"), 1, ll_find] = ids_dwpro.Object[("colcname"), 1, ll_find, PBBoolean.True];
			}
			// End For
			dw_filter	= tab_1.tabpage_2.dw_filter1;
			// The filter builder object is the DataWindow named dw_filter on the second tab page,
			// and dw_filter1 holds the column list.
			iv_filter	= tab_1.tabpage_2.dw_filter;
			
			// Start For
			for (ll_find = 1; ll_find <= ll_count; ll_find++) {
				dw_filter.InsertRow(0);
				dw_filter.Object[("colname"), 1, ll_find] = ids_dwpro.Object[("colname"), 1, ll_find, PBBoolean.True];
				dw_filter.Object[("colcname"), 1, ll_find] = ids_dwpro.Object[("colcname"), 1, ll_find, PBBoolean.True];
			}
			// End For
			dw_find		= tab_1.tabpage_3.dw_find1;
			// On the third tab page, dw_find1 holds the column list and the DataWindow named
			// dw_find is the find builder.
			iv_find		= tab_1.tabpage_3.dw_find;
			
			// Start For
			for (ll_find = 1; ll_find <= ll_count; ll_find++) {
				dw_find.InsertRow(0);
				dw_find.Object[("colname"), 1, ll_find] = ids_dwpro.Object[("colname"), 1, ll_find, PBBoolean.True];
				dw_find.Object[("colcname"), 1, ll_find] = ids_dwpro.Object[("colcname"), 1, ll_find, PBBoolean.True];
			}
			// End For
			return 0;
		}
		
		[Sybase.PowerBuilder.PBEvent("mousemove")]
		[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.mousemove)]
		public override Sybase.PowerBuilder.PBLong mousemove(Sybase.PowerBuilder.PBULong flags, Sybase.PowerBuilder.PBInt xpos, Sybase.PowerBuilder.PBInt ypos) {
			// Place user code
			Sybase.PowerBuilder.Web.PBSystemFunctions.Send(Sybase.PowerBuilder.Web.PBSystemFunctions.Handle(this), 274, 61458, 0);
			return 0;
		}
		
		[Sybase.PowerBuilder.PBEvent("clicked")]
		[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.Clicked)]
		public override Sybase.PowerBuilder.PBLong clicked(Sybase.PowerBuilder.PBULong flags, Sybase.PowerBuilder.PBInt xpos, Sybase.PowerBuilder.PBInt ypos) {
			// Each click toggles between the full height of 840 and a 60-unit strip. When
			// collapsing, focus moves to the target DataWindow so the user can keep working in it.
			if (ib_hide) {
				Height		= 840;
				ib_hide		= false;
			}
			else {
				Height		= 60;
				ib_hide		= true;
				idw_dw.SetFocus();
			}
			return 0;
		}
		
	}
}
