/*
 * Sets the window's size, caption, control boxes and centering, attaches the m_gift_operator menu
 * by name, and wires the resize, open and closequery handlers.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_basewin_base2
{
	private void _init ()
	{
		Width = new PBInt(2546);
		Height = new PBInt(1488);
		TitleBar = new PBBoolean(true);
		Title = new PBString("Untitled");
		// Every setting here matches c__w_basewin_base, so a change meant for both must be made in
		// each.
		MenuName = new PBString("m_gift_operator");
		ControlMenu = new PBBoolean(true);
		MinBox = new PBBoolean(true);
		MaxBox = new PBBoolean(true);
		Resizable = new PBBoolean(true);
		BackColor = new PBLong(67108864);
		Icon = new PBString("AppIcon!");
		Center = new PBBoolean(true);
		ResizeEvent += new PBM_EventHandler_uii(resize);
		OpenEvent += new PBM_EventHandler(open);
		CloseQueryEvent += new PBM_EventHandler(closequery);
	}
}
