// PowerBuilder generated sources file
using System.Resources;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer {
	public partial class c__w_dwfun {
		/// <summary>
		/// The delete button acts on the active page. On page 1 it moves the current row of
		/// dw_sortc back into dw_sorts rather than deleting it. On pages 2 and 3 it deletes the
		/// current condition row of iv_filter or iv_find.
		/// </summary>
		[Sybase.PowerBuilder.PBFieldInfoCollection("X", 1970, typeof(Sybase.PowerBuilder.PBInt), "Y", 64, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Text", "删除(&D)", typeof(Sybase.PowerBuilder.PBString))]
		public class c__cb_2 : c__vu_cb_enter {
			[Sybase.PowerBuilder.PBEvent("clicked")]
			[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
			public override Sybase.PowerBuilder.PBLong clicked() {
				Sybase.PowerBuilder.PBLong ll_row = Sybase.PowerBuilder.PBLong.DefaultValue;
				Sybase.PowerBuilder.PBLong li_qd = Sybase.PowerBuilder.PBLong.DefaultValue;
				// The ancestor's click runs first.
				li_qd = base.clicked();
				// Place user code
				{
					if (((c__w_dwfun)this.Parent).il_page == 1) {
						// GetRow gives 0 when there is no current row, and then nothing changes;
						// moving to RowCount()+1 appends the row after the last one.
						ll_row = ((c__w_dwfun)this.Parent).dw_sortc.GetRow();
						if (ll_row <= 0) {
							return 0;
						}
						((c__w_dwfun)this.Parent).dw_sortc.RowsMove(ll_row, ll_row, new Sybase.PowerBuilder.PBDWBufferValue(Sybase.PowerBuilder.PBDWBuffer.Primary), ((c__w_dwfun)this.Parent).dw_sorts, ((c__w_dwfun)this.Parent).dw_sorts.RowCount() + 1, new Sybase.PowerBuilder.PBDWBufferValue(Sybase.PowerBuilder.PBDWBuffer.Primary));
					}
					else if (((c__w_dwfun)this.Parent).il_page == 2) {
						// Same guard for the filter conditions before DeleteRow.
						ll_row = ((c__w_dwfun)this.Parent).iv_filter.GetRow();
						if (ll_row <= 0) {
							return 0;
						}
						((c__w_dwfun)this.Parent).iv_filter.DeleteRow(ll_row);
					}
					else if (((c__w_dwfun)this.Parent).il_page == 3) {
						// Same guard for the find conditions.
						ll_row = ((c__w_dwfun)this.Parent).iv_find.GetRow();
						if (ll_row <= 0) {
							return 0;
						}
						((c__w_dwfun)this.Parent).iv_find.DeleteRow(ll_row);
					}
				}
				return 0;
			}
			
			private void _init() {
				this.X = 1970;
				this.Y = 64;
				this.TabOrder = 30;
				this.TextSize = -10;
				this.Text = "删除(&D)";
				this.ID = "cb_2";
				this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
				OnInitialUpdate();
			}
			
			public c__cb_2() {
				this._init();
			}
		}
	}
}
