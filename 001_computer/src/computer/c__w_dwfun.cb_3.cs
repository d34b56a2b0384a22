// PowerBuilder generated sources file
using System.Resources;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer {
	public partial class c__w_dwfun {
		/// <summary>
		/// The exit button closes the parent window without applying anything from the sort, filter
		/// or find page.
		/// </summary>
		[Sybase.PowerBuilder.PBFieldInfoCollection("X", 2386, typeof(Sybase.PowerBuilder.PBInt), "Y", 64, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Text", "退出(&E)", typeof(Sybase.PowerBuilder.PBString))]
		public class c__cb_3 : c__vu_cb_enter {
			[Sybase.PowerBuilder.PBEvent("clicked")]
			[Sybase.PowerBuilder.PBEventToken(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
			public override Sybase.PowerBuilder.PBLong clicked() {
				Sybase.PowerBuilder.PBLong li_qd = Sybase.PowerBuilder.PBLong.DefaultValue;
				// The ancestor's click runs before the close.
				li_qd = base.clicked();
				Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwfun)this.Parent);
				return 0;
			}
			
			/// <summary>
			/// Sets position, font size and caption, wires clicked, then runs OnInitialUpdate once
			/// the properties are in place.
			/// </summary>
			private void _init() {
				this.X = 2386;
				this.Y = 64;
				this.TabOrder = 40;
				this.TextSize = -10;
				this.Text = "退出(&E)";
				this.ID = "cb_3";
				this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
				OnInitialUpdate();
			}
			
			/// <summary>
			/// Construction only runs _init.
			/// </summary>
			public c__cb_3() {
				this._init();
			}
		}
	}
}
