// PowerBuilder generated sources file
using System;
using System.Resources;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer {
	public partial class c__w_dwfun {
		[Sybase.PowerBuilder.PBFieldInfoCollection("Y", 60, typeof(Sybase.PowerBuilder.PBInt), "Width", 2793, typeof(Sybase.PowerBuilder.PBInt), "Height", 780, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 10, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -12, typeof(Sybase.PowerBuilder.PBInt), "Weight", 700, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "宋体", typeof(Sybase.PowerBuilder.PBString), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "RaggedRight", true, typeof(Sybase.PowerBuilder.PBBoolean), "FocusOnButtonDown", true, typeof(Sybase.PowerBuilder.PBBoolean), "SelectedTab", 1, typeof(Sybase.PowerBuilder.PBInt))]
		public partial class c__tab_1 : Sybase.PowerBuilder.Web.PBTab {
			/// <summary>
			/// Construction only runs _init, which sets the tab's layout and wires
			/// selectionchanged.
			/// </summary>
			public c__tab_1() {
				this._init();
			}
			
			/// <summary>
			/// Sort page; created in create and released in destroy, like the other two pages.
			/// </summary>
			public c__tabpage_1 tabpage_1 = null;
			
			/// <summary>
			/// Filter page, second in Control, so its index is 2.
			/// </summary>
			public c__tabpage_2 tabpage_2 = null;
			
			/// <summary>
			/// Find page, third in Control, index 3.
			/// </summary>
			public c__tabpage_3 tabpage_3 = null;
			
			/// <summary>
			/// Pages are placed in Control in the order sort, filter, find, with bounds 1 to 3.
			/// Because the tab reports a page's position in this array as newindex, this order is
			/// what makes il_page 1, 2 and 3 mean sort, filter and find to the buttons. Reordering
			/// the array changes what each button does.
			/// </summary>
			[Sybase.PowerBuilder.PBEvent("create")]
			public override void create() {
				this.tabpage_1 = (c__tabpage_1)this.CreateInstance(this, "c__tabpage_1");
				this.tabpage_2 = (c__tabpage_2)this.CreateInstance(this, "c__tabpage_2");
				this.tabpage_3 = (c__tabpage_3)this.CreateInstance(this, "c__tabpage_3");
				this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(
					typeof(Sybase.PowerBuilder.Web.PBUserObject),
					new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2] { 1, 3 }), 
					new Sybase.PowerBuilder.Web.PBUserObject[3] { 
						this.tabpage_1,
						this.tabpage_2,
						this.tabpage_3
					}));
			}
			
			/// <summary>
			/// Releases the three pages made in create.
			/// </summary>
			[Sybase.PowerBuilder.PBEvent("destroy")]
			public override void destroy() {
				((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.tabpage_1);
				((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.tabpage_2);
				((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.tabpage_3);
			}
			
			/// <summary>
			/// Records the newly selected page in the window's il_page; switching pages only
			/// changes what the buttons act on next and applies nothing by itself.
			/// </summary>
			[Sybase.PowerBuilder.PBEvent("selectionchanged")]
			[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.selectionchanged)]
			public override Sybase.PowerBuilder.PBLong selectionchanged(Sybase.PowerBuilder.PBInt oldindex, Sybase.PowerBuilder.PBInt newindex) {
				// Place user code
				((c__w_dwfun)this.Parent).il_page = newindex;
				return 0;
			}
			
			[Sybase.PowerBuilder.PBFieldInfoCollection("X", 18, typeof(Sybase.PowerBuilder.PBInt), "Y", 112, typeof(Sybase.PowerBuilder.PBInt), "Width", 2757, typeof(Sybase.PowerBuilder.PBInt), "Height", 652, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "排序", typeof(Sybase.PowerBuilder.PBString), "TabTextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "PictureMaskColor", 536870912, typeof(Sybase.PowerBuilder.PBLong))]
			public partial class c__tabpage_1 : Sybase.PowerBuilder.Web.PBUserObject {
				/// <summary>
				/// Right-hand list at X 846, with no event handlers of its own.
				/// </summary>
				public c__dw_sort dw_sort = null;
				
				/// <summary>
				/// Left-hand list whose clicks choose a sort column.
				/// </summary>
				public c__dw_sort1 dw_sort1 = null;
				
				public c__tabpage_1() {
					this._init();
				}
				
				/// <summary>
				/// Both DataWindows go into the page's Control array with bounds 1 to 2.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("create")]
				public override void create() {
					this.dw_sort = (c__dw_sort)this.CreateInstance(this, "c__dw_sort");
					this.dw_sort1 = (c__dw_sort1)this.CreateInstance(this, "c__dw_sort1");
					this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(
						typeof(Sybase.PowerBuilder.Web.PBDataWindow),
						new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2] { 1, 2 }), 
						new Sybase.PowerBuilder.Web.PBDataWindow[2] { 
							this.dw_sort,
							this.dw_sort1
						}));
				}
				
				/// <summary>
				/// Releases the two DataWindows made in create.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("destroy")]
				public override void destroy() {
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_sort);
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_sort1);
				}
				
				/// <summary>
				/// Plain DataWindow showing d_dwsort with a vertical scroll bar and a lowered
				/// border.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("X", 846, typeof(Sybase.PowerBuilder.PBInt), "Y", 36, typeof(Sybase.PowerBuilder.PBInt), "Width", 1893, typeof(Sybase.PowerBuilder.PBInt), "Height", 616, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "d_dwsort", typeof(Sybase.PowerBuilder.PBString), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_sort : Sybase.PowerBuilder.Web.PBDataWindow {
					/// <summary>
					/// Sets layout, data object and scrolling, then the border and ID, and finishes
					/// with OnInitialUpdate once every property is set.
					/// </summary>
					private void _init() {
						this.X = 846;
						this.Y = 36;
						this.Width = 1893;
						this.Height = 616;
						this.TabOrder = 30;
						this.Title = "none";
						this.DataObject = "d_dwsort";
						this.VScrollBar = true;
						this.LiveScroll = true;
						this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
						this.ID = "dw_sort";
						OnInitialUpdate();
					}
					
					public c__dw_sort() {
						this._init();
					}
				}
				
				/// <summary>
				/// Also shows d_dwsort; no X is given, unlike dw_sort at 846.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("Y", 36, typeof(Sybase.PowerBuilder.PBInt), "Width", 832, typeof(Sybase.PowerBuilder.PBInt), "Height", 616, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "d_dwsort", typeof(Sybase.PowerBuilder.PBString), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_sort1 : Sybase.PowerBuilder.Web.PBDataWindow {
					/// <summary>
					/// A click on a data row moves that row from the window's dw_sorts to the end
					/// of its dw_sortc and sets its sort value to 1, which the OK button turns into
					/// an ascending key. A click with row 0, outside any row, does nothing.
					/// </summary>
					[Sybase.PowerBuilder.PBEvent("clicked")]
					[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_dwnlbuttonclk)]
					public override Sybase.PowerBuilder.PBLong clicked(Sybase.PowerBuilder.PBInt xpos, Sybase.PowerBuilder.PBInt ypos, Sybase.PowerBuilder.PBLong row, Sybase.PowerBuilder.PBDWObject dwo) {
						// Parent.Parent.Parent climbs from this DataWindow to tabpage_1, then
						// tab_1, then the window, so the casts hold only while that nesting stays
						// as it is.
						Sybase.PowerBuilder.PBLong ll_count = Sybase.PowerBuilder.PBLong.DefaultValue;
						// Place user code
						if (row > 0) {
							((c__w_dwfun)this.Parent.Parent.Parent).dw_sorts.RowsMove(row, row, new Sybase.PowerBuilder.PBDWBufferValue(Sybase.PowerBuilder.PBDWBuffer.Primary), ((c__w_dwfun)this.Parent.Parent.Parent).dw_sortc, ((c__w_dwfun)this.Parent.Parent.Parent).dw_sortc.RowCount() + 1, new Sybase.PowerBuilder.PBDWBufferValue(Sybase.PowerBuilder.PBDWBuffer.Primary));
							// After the move, the new row is the last one, so RowCount gives its
							// row number. For example, with 2 rows already in dw_sortc, the moved
							// row lands at 3 and row 3 gets sort 1.
							ll_count = ((c__w_dwfun)this.Parent.Parent.Parent).dw_sortc.RowCount();
							((c__w_dwfun)this.Parent.Parent.Parent).dw_sortc.Object[("sort"), 1, ll_count] = 1;
						}
						return 0;
					}
					
					/// <summary>
					/// Layout and scrolling like dw_sort, plus the clicked handler, then
					/// OnInitialUpdate.
					/// </summary>
					private void _init() {
						this.Y = 36;
						this.Width = 832;
						this.Height = 616;
						this.TabOrder = 20;
						this.Title = "none";
						this.DataObject = "d_dwsort";
						this.VScrollBar = true;
						this.LiveScroll = true;
						this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
						this.ID = "dw_sort1";
						this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler_dwn_iildw(this.clicked);
						OnInitialUpdate();
					}
					
					public c__dw_sort1() {
						this._init();
					}
				}
			}
			
			[Sybase.PowerBuilder.PBFieldInfoCollection("X", 18, typeof(Sybase.PowerBuilder.PBInt), "Y", 112, typeof(Sybase.PowerBuilder.PBInt), "Width", 2757, typeof(Sybase.PowerBuilder.PBInt), "Height", 652, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "过滤", typeof(Sybase.PowerBuilder.PBString), "TabTextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "PictureMaskColor", 536870912, typeof(Sybase.PowerBuilder.PBLong))]
			public partial class c__tabpage_2 : Sybase.PowerBuilder.Web.PBUserObject {
				/// <summary>
				/// Column list for filter conditions.
				/// </summary>
				public c__dw_filter1 dw_filter1 = null;
				
				/// <summary>
				/// Filter condition editor, a c__vu_filtercol.
				/// </summary>
				public c__dw_filter dw_filter = null;
				
				public c__tabpage_2() {
					this._init();
				}
				
				/// <summary>
				/// The list goes first in Control, then the editor, with bounds 1 to 2.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("create")]
				public override void create() {
					this.dw_filter1 = (c__dw_filter1)this.CreateInstance(this, "c__dw_filter1");
					this.dw_filter = (c__dw_filter)this.CreateInstance(this, "c__dw_filter");
					this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(
						typeof(Sybase.PowerBuilder.Web.PBDataWindow),
						new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2] { 1, 2 }), 
						new Sybase.PowerBuilder.Web.PBDataWindow[2] { 
							this.dw_filter1,
							this.dw_filter
						}));
				}
				
				/// <summary>
				/// Releases both controls made in create.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("destroy")]
				public override void destroy() {
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_filter1);
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_filter);
				}
				
				/// <summary>
				/// Shows d_dwsort at the left of the filter page with a vertical scroll bar.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("Y", 28, typeof(Sybase.PowerBuilder.PBInt), "Width", 827, typeof(Sybase.PowerBuilder.PBInt), "Height", 624, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "d_dwsort", typeof(Sybase.PowerBuilder.PBString), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_filter1 : Sybase.PowerBuilder.Web.PBDataWindow {
					/// <summary>
					/// A click on a row reads that row's colname and hands it, with the window's
					/// idw_dw, to iv_filter.of_init, the object whose of_getfilstr the OK button
					/// applies as the filter. Clicks with row 0 return at once.
					/// </summary>
					[Sybase.PowerBuilder.PBEvent("clicked")]
					[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_dwnlbuttonclk)]
					public override Sybase.PowerBuilder.PBLong clicked(Sybase.PowerBuilder.PBInt xpos, Sybase.PowerBuilder.PBInt ypos, Sybase.PowerBuilder.PBLong row, Sybase.PowerBuilder.PBDWObject dwo) {
						Sybase.PowerBuilder.PBString ls_field = Sybase.PowerBuilder.PBString.DefaultValue;
						// Place user code
						if (row <= 0) {
							return 0;
						}
						// The column name comes from the clicked row itself, so no prior change of
						// current row is needed.
						ls_field = this.Object[("colname"), 1, row, PBBoolean.True];
						((c__w_dwfun)this.Parent.Parent.Parent).iv_filter.of_init(((c__w_dwfun)this.Parent.Parent.Parent).idw_dw, ls_field);
						return 0;
					}
					
					/// <summary>
					/// Sets layout and scrolling, wires clicked, then runs OnInitialUpdate.
					/// </summary>
					private void _init() {
						this.Y = 28;
						this.Width = 827;
						this.Height = 624;
						this.TabOrder = 20;
						this.Title = "none";
						this.DataObject = "d_dwsort";
						this.VScrollBar = true;
						this.LiveScroll = true;
						this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
						this.ID = "dw_filter1";
						this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler_dwn_iildw(this.clicked);
						OnInitialUpdate();
					}
					
					public c__dw_filter1() {
						this._init();
					}
				}
				
				/// <summary>
				/// Condition editor from c__vu_filtercol, placed right of the list at X 846 with a
				/// scroll bar and a border.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("X", 846, typeof(Sybase.PowerBuilder.PBInt), "Y", 28, typeof(Sybase.PowerBuilder.PBInt), "Width", 1906, typeof(Sybase.PowerBuilder.PBInt), "Height", 624, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "Border", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_filter : c__vu_filtercol {
					/// <summary>
					/// Only layout and ID are set here; the editing behaviour comes from
					/// c__vu_filtercol.
					/// </summary>
					private void _init() {
						this.X = 846;
						this.Y = 28;
						this.Width = 1906;
						this.Height = 624;
						this.TabOrder = 40;
						this.VScrollBar = true;
						this.Border = true;
						this.ID = "dw_filter";
						OnInitialUpdate();
					}
					
					public c__dw_filter() {
						this._init();
					}
				}
			}
			
			[Sybase.PowerBuilder.PBFieldInfoCollection("X", 18, typeof(Sybase.PowerBuilder.PBInt), "Y", 112, typeof(Sybase.PowerBuilder.PBInt), "Width", 2757, typeof(Sybase.PowerBuilder.PBInt), "Height", 652, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "查找", typeof(Sybase.PowerBuilder.PBString), "TabTextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "PictureMaskColor", 536870912, typeof(Sybase.PowerBuilder.PBLong))]
			public partial class c__tabpage_3 : Sybase.PowerBuilder.Web.PBUserObject {
				/// <summary>
				/// Find condition editor, a c__vu_filtercol.
				/// </summary>
				public c__dw_find dw_find = null;
				
				/// <summary>
				/// Column list for find conditions.
				/// </summary>
				public c__dw_find1 dw_find1 = null;
				
				public c__tabpage_3() {
					this._init();
				}
				
				/// <summary>
				/// Editor first, then list, in the page's Control array with bounds 1 to 2; this is
				/// the reverse of the filter page's order.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("create")]
				public override void create() {
					this.dw_find = (c__dw_find)this.CreateInstance(this, "c__dw_find");
					this.dw_find1 = (c__dw_find1)this.CreateInstance(this, "c__dw_find1");
					this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(
						typeof(Sybase.PowerBuilder.Web.PBDataWindow),
						new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2] { 1, 2 }), 
						new Sybase.PowerBuilder.Web.PBDataWindow[2] { 
							this.dw_find,
							this.dw_find1
						}));
				}
				
				/// <summary>
				/// Releases the two controls made in create.
				/// </summary>
				[Sybase.PowerBuilder.PBEvent("destroy")]
				public override void destroy() {
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_find);
					((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_find1);
				}
				
				/// <summary>
				/// Find editor at X 837 with a border and no scroll bar set.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("X", 837, typeof(Sybase.PowerBuilder.PBInt), "Y", 32, typeof(Sybase.PowerBuilder.PBInt), "Width", 1915, typeof(Sybase.PowerBuilder.PBInt), "Height", 624, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "Border", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_find : c__vu_filtercol {
					private void _init() {
						this.X = 837;
						this.Y = 32;
						this.Width = 1915;
						this.Height = 624;
						this.TabOrder = 40;
						this.Border = true;
						this.ID = "dw_find";
						OnInitialUpdate();
					}
					
					public c__dw_find() {
						this._init();
					}
				}
				
				/// <summary>
				/// Find column list showing d_dwsort; unlike the filter list, it sets no vertical
				/// scroll bar.
				/// </summary>
				[Sybase.PowerBuilder.PBFieldInfoCollection("Y", 32, typeof(Sybase.PowerBuilder.PBInt), "Width", 827, typeof(Sybase.PowerBuilder.PBInt), "Height", 624, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "d_dwsort", typeof(Sybase.PowerBuilder.PBString), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean))]
				public class c__dw_find1 : Sybase.PowerBuilder.Web.PBDataWindow {
					/// <summary>
					/// Works like the filter list's click but sends the column to iv_find.of_init,
					/// the object whose of_getfilstr the OK button searches with. Clicks with row 0
					/// are ignored.
					/// </summary>
					[Sybase.PowerBuilder.PBEvent("clicked")]
					[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_dwnlbuttonclk)]
					public override Sybase.PowerBuilder.PBLong clicked(Sybase.PowerBuilder.PBInt xpos, Sybase.PowerBuilder.PBInt ypos, Sybase.PowerBuilder.PBLong row, Sybase.PowerBuilder.PBDWObject dwo) {
						Sybase.PowerBuilder.PBString ls_field = Sybase.PowerBuilder.PBString.DefaultValue;
						// Place user code
						if (row <= 0) {
							return 0;
						}
						// Reads colname from the clicked row.
						ls_field = this.Object[("colname"), 1, row, PBBoolean.True];
						((c__w_dwfun)this.Parent.Parent.Parent).iv_find.of_init(((c__w_dwfun)this.Parent.Parent.Parent).idw_dw, ls_field);
						return 0;
					}
					
					/// <summary>
					/// Sets layout and live scrolling, wires clicked, then runs OnInitialUpdate.
					/// </summary>
					private void _init() {
						this.Y = 32;
						this.Width = 827;
						this.Height = 624;
						this.TabOrder = 40;
						this.Title = "none";
						this.DataObject = "d_dwsort";
						this.LiveScroll = true;
						this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
						this.ID = "dw_find1";
						this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler_dwn_iildw(this.clicked);
						OnInitialUpdate();
					}
					
					public c__dw_find1() {
						this._init();
					}
				}
			}
		}
	}
}
