/*
 * Sets only the height and wires the open and resize handlers; other geometry is left as it was.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__dw_goods_vipscore
{
	private void _init ()
	{
		Height = new PBInt(1556);
		OpenEvent += new PBM_EventHandler(open);
		ResizeEvent += new PBM_EventHandler_uii(resize);
	}
}
