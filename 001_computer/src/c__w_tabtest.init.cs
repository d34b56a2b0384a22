/*
 * Builds a resizable, centred window with min and max boxes and the m_gift_operator menu. It
 * starts hidden because Visible is false, and open and resize handlers are wired.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_tabtest
{
	private void _init ()
	{
		Visible = new PBBoolean(false);
		Width = new PBInt(3086);
		Height = new PBInt(2516);
		TitleBar = new PBBoolean(true);
		MenuName = new PBString("m_gift_operator");
		ControlMenu = new PBBoolean(true);
		MinBox = new PBBoolean(true);
		MaxBox = new PBBoolean(true);
		Resizable = new PBBoolean(true);
		BackColor = new PBLong(67108864);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
		ResizeEvent += new PBM_EventHandler_uii(resize);
	}
}
