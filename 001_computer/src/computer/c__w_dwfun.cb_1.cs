// PowerBuilder generated sources file
using System;
using System.Resources;
using Sybase.PowerBuilder;

namespace computer {
	public partial class c__w_dwfun {
		/// <summary>
		/// The OK button acts on the page named by the parent's il_page. Page 1 sorts idw_dw by the
		/// chosen columns, page 2 filters it, and page 3 finds its next matching row. The window
		/// stays open afterwards except when the sort list is empty.
		/// </summary>
		[Sybase.PowerBuilder.PBFieldInfoCollection("X", 1554, typeof(Sybase.PowerBuilder.PBInt), "Y", 64, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Text", "确定(&O)", typeof(Sybase.PowerBuilder.PBString))]
		public class c__cb_1 : c__vu_cb_enter {
			[Sybase.PowerBuilder.PBEvent("clicked")]
			[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
			public override Sybase.PowerBuilder.PBLong clicked() {
				Sybase.PowerBuilder.PBLong ll_count = Sybase.PowerBuilder.PBLong.DefaultValue;
				Sybase.PowerBuilder.PBString ls_sortstr = Sybase.PowerBuilder.PBString.DefaultValue;
				Sybase.PowerBuilder.PBLong li_qd = Sybase.PowerBuilder.PBLong.DefaultValue;
				// The ancestor's click runs first.
				li_qd = base.clicked();
				// Place user code
				if (((c__w_dwfun)this.Parent).il_page == 1) {
					// With no chosen sort columns, the window closes and idw_dw keeps its current
					// sort.
					if (((c__w_dwfun)this.Parent).dw_sortc.RowCount() <= 0) {
						Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwfun)this.Parent);
						return 0;
					}
					// Each chosen row adds its colname with A when its sort value is 1 and D
					// otherwise; rows name (1) and price (0) give "name A,price D,".
					for (ll_count = 1; ll_count <= ((c__w_dwfun)this.Parent).dw_sortc.RowCount(); ll_count++) {
						if (((c__w_dwfun)this.Parent).dw_sortc.Object[("sort"), 1, ll_count, PBBoolean.True] == 1) {
							ls_sortstr += ((c__w_dwfun)this.Parent).dw_sortc.Object[("colname"), 1, ll_count, PBBoolean.True] + " A,";
						}
						else {
							ls_sortstr += ((c__w_dwfun)this.Parent).dw_sortc.Object[("colname"), 1, ll_count, PBBoolean.True] + " D,";
						}
					}
					// Dropping the last character removes the trailing comma, so "name A,price D,"
					// becomes "name A,price D". The list is non-empty here, so there is always a
					// comma to drop. The sort is then applied and group values are recalculated.
					ls_sortstr = PBSystemFunctions.Left(ls_sortstr, PBSystemFunctions.Len(ls_sortstr) - 1);
					((c__w_dwfun)this.Parent).idw_dw.SetSort(ls_sortstr);
					((c__w_dwfun)this.Parent).idw_dw.Sort();
					((c__w_dwfun)this.Parent).idw_dw.GroupCalc();
				}
				else if (((c__w_dwfun)this.Parent).il_page == 2) {
					((c__w_dwfun)this.Parent).is_filterstr = ((c__w_dwfun)this.Parent).iv_filter.of_getfilstr();
					// A null condition becomes an empty string before it is checked and applied.
					if (PBSystemFunctions.IsNull((PBAny)((c__w_dwfun)this.Parent).is_filterstr)) {
						((c__w_dwfun)this.Parent).is_filterstr = "";
					}
					// A nonzero result from wf_khpb shows a prompt to check the brackets and
					// returns without filtering.
					if (((c__w_dwfun)this.Parent).wf_khpb(((c__w_dwfun)this.Parent).is_filterstr) != 0) {
						Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox("提示", "请检查括弧");
						return 0;
					}
					((c__w_dwfun)this.Parent).idw_dw.SetFilter(((c__w_dwfun)this.Parent).is_filterstr);
					((c__w_dwfun)this.Parent).idw_dw.Filter();
					((c__w_dwfun)this.Parent).idw_dw.GroupCalc();
				}
				else if (((c__w_dwfun)this.Parent).il_page == 3) {
					((c__w_dwfun)this.Parent).is_filterstr = ((c__w_dwfun)this.Parent).iv_find.of_getfilstr();
					if (PBSystemFunctions.IsNull((PBAny)((c__w_dwfun)this.Parent).is_filterstr)) {
						((c__w_dwfun)this.Parent).is_filterstr = "";
					}
					// The same bracket check guards the find and leaves il_currrow as it was.
					if (((c__w_dwfun)this.Parent).wf_khpb(((c__w_dwfun)this.Parent).is_filterstr) != 0) {
						Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox("提示", "请检查括弧");
						return 0;
					}
					((c__w_dwfun)this.Parent).il_currrow = ((c__w_dwfun)this.Parent).idw_dw.Find(((c__w_dwfun)this.Parent).is_filterstr, ((c__w_dwfun)this.Parent).il_currrow + 1, ((c__w_dwfun)this.Parent).idw_dw.RowCount());
					if (((c__w_dwfun)this.Parent).il_currrow > 0) {
						((c__w_dwfun)this.Parent).idw_dw.ScrollToRow(((c__w_dwfun)this.Parent).il_currrow);
						((c__w_dwfun)this.Parent).idw_dw.SetRow(((c__w_dwfun)this.Parent).il_currrow);
						((c__w_dwfun)this.Parent).idw_dw.SelectRow(0, false);
						((c__w_dwfun)this.Parent).idw_dw.SelectRow(((c__w_dwfun)this.Parent).il_currrow, true);
					}
					// A hit on the last row resets il_currrow to 0, so the next search wraps to
					// the top.
					if (((c__w_dwfun)this.Parent).il_currrow == ((c__w_dwfun)this.Parent).idw_dw.RowCount()) {
						((c__w_dwfun)this.Parent).il_currrow = 0;
					}
				}
				return 0;
			}
			
			private void _init() {
				this.X = 1554;
				this.Y = 64;
				this.TabOrder = 20;
				this.TextSize = -10;
				this.Text = "确定(&O)";
				this.ID = "cb_1";
				this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
				OnInitialUpdate();
			}
			
			public c__cb_1() {
				this._init();
			}
		}
	}
}
