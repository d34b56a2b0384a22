/*
 * The header DataWindow control nested in c__w_basewin_base2. Its constructor runs _init, which
 * sets the position, size, tab order, title, live scrolling, a lowered border and the ID dw_head.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_basewin_base2 {
	[PBFieldInfoCollectionAttribute(new object[]{"X",9,typeof(PBInt),"Y",148,typeof(PBInt),"Width",2473,typeof(PBInt),"Height",344,typeof(PBInt),"TabOrder",10,typeof(PBInt),"Title","none",typeof(PBString),"LiveScroll",true,typeof(PBBoolean)})]
	public class c__dw_head : PBDataWindow {
		private void _init()
		{
			X = new PBInt(9);
			Y = new PBInt(148);
			Width = new PBInt(2473);
			Height = new PBInt(344);
			TabOrder = new PBInt(10);
			Title = new PBString("none");
			LiveScroll = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			// The window's resize event later overrides X, Y, Width and Height, so these values
			// only hold until then.
			ID = "dw_head";
			OnInitialUpdate();
		}
		public c__dw_head(): base()
		{
			_init();
		}
	}
}
