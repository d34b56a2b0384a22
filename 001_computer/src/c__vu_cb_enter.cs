/*
 * Defines a command button with a fixed size and font whose clicked handler returns 0 without
 * acting.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

[PBGroup("vu_cb_enter", PBGroupType.Visual, "c:\\311\\filter.pbl", null)]
[PBFieldInfoCollection(new object[] { "Width", 320, typeof(PBInt), "Height", 92, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString) })]
public class c__vu_cb_enter : PBCommandButton {

	#region Events
	// ClickedEvent is bound to this virtual override, so in a subclass that overrides clicked, the
	// subclass's version is the one that runs.
	[PBEvent("clicked")]
	[PBEventToken(PBEventTokens.pbm_bnclicked)]
	public override PBLong clicked ()
	{
		return new PBLong(0);
	}

	#endregion

	#region Construction

	// These values repeat those in the PBFieldInfoCollection attribute; change both together.
	private void _init ()
	{
		Width = new PBInt(320);
		Height = new PBInt(92);
		TextSize = new PBInt(-9);
		Weight = new PBInt(400);
		FaceName = new PBString("宋体");
		ClickedEvent += new PBM_EventHandler(clicked);
	}

	public c__vu_cb_enter ()
	{
		this._init ();
	}

	#endregion
}
