/*
 * Attaches the window's open and resize handlers; nothing else is set.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_single_vipcardno
{
	private void _init ()
	{
		OpenEvent += new PBM_EventHandler(open);
		ResizeEvent += new PBM_EventHandler_uii(resize);
	}
}
