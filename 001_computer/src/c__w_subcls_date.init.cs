/*
 * Attaches the window's open handler; it sets no other properties.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_subcls_date
{
	private void _init ()
	{
		OpenEvent += new PBM_EventHandler(open);
	}
}
