/*
 * Sets the sort window's size, title, frame options, colour and icon, centres it, and attaches its
 * open handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_dwsort
{
	private void _init ()
	{
		Width = new PBInt(2258);
		Height = new PBInt(1684);
		TitleBar = new PBBoolean(true);
		Title = new PBString("排序");
		ControlMenu = new PBBoolean(true);
		BackColor = new PBLong(67108864);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
	}
}
