/*
 * Positions, sizes and centers the preview window and wires open, resize and closequery. It then
 * configures its em_1 edit mask with a three-digit mask and a modified handler.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_dw_print_preview
{
	private void _init ()
	{
		X = new PBInt(320);
		Y = new PBInt(336);
		Width = new PBInt(3227);
		Height = new PBInt(2272);
		TitleBar = new PBBoolean(true);
		ControlMenu = new PBBoolean(true);
		BackColor = new PBLong(79741120);
		Center = new PBBoolean(true);
		OpenEvent += new PBM_EventHandler(open);
		ResizeEvent += new PBM_EventHandler_uii(resize);
		CloseQueryEvent += new PBM_EventHandler(closequery);
	}
	public partial class c__em_1
	{
		private void _init ()
		{
			X = new PBInt(2825);
			Y = new PBInt(760);
			Width = new PBInt(320);
			Height = new PBInt(84);
			TabOrder = new PBInt(140);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			// With the "###" mask, the field accepts up to three digits.
			Mask = new PBString("###");
			// The ID, like every other property here, is set before OnInitialUpdate runs at the
			// end of _init.
			ID = "em_1";
			ModifiedEvent += new PBM_EventHandler(modified);
			((PBWindowObject) this).OnInitialUpdate();
		}
	}
}
