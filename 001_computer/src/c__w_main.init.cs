/*
 * Positions and sizes the main preview window, gives it a title, colour, control menu and minimize
 * box, and wires handlers for open and close.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_main
{
	private void _init ()
	{
		X = new PBInt(1056);
		Y = new PBInt(484);
		Width = new PBInt(2501);
		Height = new PBInt(1160);
		TitleBar = new PBBoolean(true);
		Title = new PBString(@"通用打印预览程序 ----------- 流方辛苦之作。");
		BackColor = new PBLong(79741120);
		ControlMenu = new PBBoolean(true);
		MinBox = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
		CloseEvent += new PBM_EventHandler(close);
	}
}
