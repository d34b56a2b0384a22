/*
 * Sets the size, placeholder title, frame boxes, colour and icon of a resizable centred window,
 * and attaches its open handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_test
{
	private void _init ()
	{
		Width = new PBInt(2533);
		Height = new PBInt(1732);
		TitleBar = new PBBoolean(true);
		Title = new PBString("Untitled");
		ControlMenu = new PBBoolean(true);
		MinBox = new PBBoolean(true);
		MaxBox = new PBBoolean(true);
		Resizable = new PBBoolean(true);
		BackColor = new PBLong(67108864);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
	}
}
