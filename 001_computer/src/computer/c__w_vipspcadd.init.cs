/*
 * Sets this window's size, title bar, control menu, minimize box, background colour and icon, and
 * centres it, then attaches open to OpenEvent so it runs when the window opens.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer
{
	public partial class c__w_vipspcadd
	{
		private void _init ()
		{
			Width = new PBInt(3031);
			Height = new PBInt(1844);
			TitleBar = new PBBoolean(true);
			Title = new PBString("Untitled");
			ControlMenu = new PBBoolean(true);
			MinBox = new PBBoolean(true);
			BackColor = new PBLong(67108864);
			Icon = new PBString("AppIcon!");
			Center = new PBBoolean(true);
			OpenEvent += new PBM_EventHandler(open);
		}
	}
}
