/*
 * Sizes and centres the login window, sets its title, colour and icon, and attaches its open
 * handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_logo1
{
	private void _init ()
	{
		Width = new PBInt(1403);
		Height = new PBInt(884);
		TitleBar = new PBBoolean(true);
		Title = new PBString("系统登陆");
		BackColor = new PBLong(30001609);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
	}
}
