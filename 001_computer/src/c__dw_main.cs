/*
 * The main DataWindow control of c__w_basewin_base2. It is set up like dw_head but sits lower and
 * is larger, and it enables both scroll bars and split horizontal scrolling. The constructor
 * applies all of this through _init.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_basewin_base2 {
	[PBFieldInfoCollectionAttribute(new object[]{"X",14,typeof(PBInt),"Y",504,typeof(PBInt),"Width",2478,typeof(PBInt),"Height",780,typeof(PBInt),"TabOrder",10,typeof(PBInt),"Title","none",typeof(PBString),"HScrollBar",true,typeof(PBBoolean),"VScrollBar",true,typeof(PBBoolean),"HSplitScroll",true,typeof(PBBoolean),"LiveScroll",true,typeof(PBBoolean)})]
	public class c__dw_main : PBDataWindow {
		private void _init()
		{
			X = new PBInt(14);
			// These are starting values: resize puts this control 8 units below dw_head and gives
			// it the rest of the workspace height.
			Y = new PBInt(504);
			Width = new PBInt(2478);
			Height = new PBInt(780);
			TabOrder = new PBInt(10);
			Title = new PBString("none");
			HScrollBar = new PBBoolean(true);
			VScrollBar = new PBBoolean(true);
			HSplitScroll = new PBBoolean(true);
			LiveScroll = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "dw_main";
			OnInitialUpdate();
		}
		public c__dw_main(): base()
		{
			_init();
		}
	}
}
