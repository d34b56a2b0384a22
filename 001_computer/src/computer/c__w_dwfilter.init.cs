/*
 * Sizes and centres the general filter window, sets its title, colour and icon, and attaches its
 * open handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer
{
	public partial class c__w_dwfilter
	{
		private void _init ()
		{
			Width = new PBInt(2994);
			Height = new PBInt(1436);
			TitleBar = new PBBoolean(true);
			Title = new PBString("通用过滤");
			BackColor = new PBLong(67108864);
			Icon = new PBString("AppIcon!");
			Center = new PBBoolean(true);
			OpenEvent += new PBM_EventHandler(open);
		}
	}
}
