/*
 * Places and sizes the filter window, sets its title, colour and control menu, and attaches
 * handlers for open and activate.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_filter
{
	private void _init ()
	{
		X = new PBInt(517);
		Y = new PBInt(700);
		Width = new PBInt(2565);
		Height = new PBInt(864);
		TitleBar = new PBBoolean(true);
		Title = new PBString("条件过滤");
		BackColor = new PBLong(79741120);
		ControlMenu = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
		ActivateEvent += new PBM_EventHandler(activate);
	}
}
