/*
 * Places and sizes the query window, gives it a titled bar with control menu and a background
 * colour, and attaches open to OpenEvent.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace works
{
	public partial class c__uw_query
	{
		private void _init ()
		{
			X = new PBInt(5);
			Y = new PBInt(4);
			Width = new PBInt(2720);
			Height = new PBInt(864);
			TitleBar = new PBBoolean(true);
			Title = new PBString("条件查询");
			BackColor = new PBLong(79741120);
			ControlMenu = new PBBoolean(true);
			OpenEvent += new PBM_EventHandler(open);
		}
	}
}
