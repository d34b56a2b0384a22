/*
 * Gives the error window a fixed position, size, caption and error icon, and wires its open,
 * doubleclicked and timer handlers.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace Sybase.PowerBuilder
{
	public partial class c__w_error_trap
	{
		private void _init ()
		{
			// Tag and Title hold the same string, so a caption change needs both.
			Tag = new PBString("错误信息");
			X = new PBInt(416);
			Y = new PBInt(260);
			Width = new PBInt(2222);
			Height = new PBInt(1088);
			TitleBar = new PBBoolean(true);
			Title = new PBString("错误信息");
			ControlMenu = new PBBoolean(true);
			BackColor = new PBLong(78160032);
			Icon = new PBString("Error!");
			OpenEvent += new PBM_EventHandler(open);
			DoubleClickedEvent += new PBM_EventHandler_uii(doubleclicked);
			TimerEvent += new PBM_EventHandler(timer);
		}
	}
}
