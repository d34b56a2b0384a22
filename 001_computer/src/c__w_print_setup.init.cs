/*
 * Places the printer setup window at the origin, sizes it, sets its title and colour, and wires
 * its open handler. The nested em_copy edit is a spin box for a count that starts at 1, steps by
 * 1, has a lower bound of 1 and a three-digit mask, and runs a losefocus handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_print_setup
{
	private void _init ()
	{
		X = new PBInt(0);
		Y = new PBInt(0);
		Width = new PBInt(1737);
		Height = new PBInt(1052);
		TitleBar = new PBBoolean(true);
		Title = new PBString("打印机设置");
		BackColor = new PBLong(79741120);
		ControlMenu = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
	}
	public partial class c__em_copy
	{
		private void _init ()
		{
			X = new PBInt(407);
			Y = new PBInt(700);
			Width = new PBInt(475);
			Height = new PBInt(76);
			TabOrder = new PBInt(40);
			BringToTop = new PBBoolean(true);
			Mask = new PBString("###");
			Spin = new PBBoolean(true);
			Increment = new PBInt(1);
			MinMax = new PBString("1~");
			Text = new PBString("1");
			BackColor = new PBLong(67108864);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FaceName = new PBString("宋体");
			ID = "em_copy";
			LoseFocusEvent += new PBM_EventHandler(losefocus);
			((PBWindowObject) this).OnInitialUpdate();
		}
	}
}
