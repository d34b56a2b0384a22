/*
 * Sets up a resizable, centred base window with min and max boxes and an icon, attaches the
 * m_gift_main menu by name, and wires its open handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_main_base
{
	private void _init ()
	{
		Width = new PBInt(2533);
		Height = new PBInt(1484);
		TitleBar = new PBBoolean(true);
		Title = new PBString("电脑部库存管理系统V0.1");
		MenuName = new PBString("m_gift_main");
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
