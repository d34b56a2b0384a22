/*
 * Gives the application object the name "computer".
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__computer
{
	private void _init ()
	{
		AppName = new PBString("computer");
	}
}
