/*
 * Positions and sizes the toolbar window with title, control menu and colour, and attaches
 * handlers for open and key events.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_toolbars
{
	private void _init ()
	{
		X = new PBInt(850);
		Y = new PBInt(468);
		Width = new PBInt(933);
		Height = new PBInt(724);
		TitleBar = new PBBoolean(true);
		Title = new PBString("工具条");
		ControlMenu = new PBBoolean(true);
		BackColor = new PBLong(12632256);
		OpenEvent += new PBM_EventHandler(open);
		KeyEvent += new PBM_EventHandler_key(key);
	}
}
