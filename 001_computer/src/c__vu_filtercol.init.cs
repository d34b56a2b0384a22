/*
 * Configures a borderless, live-scrolling control bound to the d_dwfilter data object and wires
 * its clicked, editchanged and itemchanged handlers.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__vu_filtercol
{
	private void _init ()
	{
		Width = new PBInt(2350);
		Height = new PBInt(148);
		DataObject = new PBString("d_dwfilter");
		Border = new PBBoolean(false);
		LiveScroll = new PBBoolean(true);
		ClickedEvent += new PBM_EventHandler_dwn_iildw(clicked);
		EditChangedEvent += new PBM_EventHandler_dwn_ldws(editchanged);
		ItemChangedEvent += new PBM_EventHandler_dwn_ldws(itemchanged);
	}
}
