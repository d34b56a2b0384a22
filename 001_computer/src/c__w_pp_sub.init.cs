/*
 * Attaches only the open handler; no other properties are set.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_pp_sub
{
	private void _init ()
	{
		OpenEvent += new PBM_EventHandler(open);
	}
}
