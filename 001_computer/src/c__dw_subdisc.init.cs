/*
 * Wires the resize and open handlers and sets no properties.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__dw_subdisc
{
	private void _init ()
	{
		ResizeEvent += new PBM_EventHandler_uii(resize);
		OpenEvent += new PBM_EventHandler(open);
	}
}
