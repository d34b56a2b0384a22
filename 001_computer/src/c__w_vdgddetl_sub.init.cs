/*
 * Attaches the window's open and closequery handlers; nothing else is set.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_vdgddetl_sub
{
	private void _init ()
	{
		OpenEvent += new PBM_EventHandler(open);
		CloseQueryEvent += new PBM_EventHandler(closequery);
	}
}
