using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

[PBGroup("vu_cb_enter", PBGroupType.Visual, "c:\\311\\filter.pbl", null)]
[PBFieldInfoCollection(new object[] { "Width", 320, typeof(PBInt), "Height", 92, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString) })]
public class c__vu_cb_enter : PBCommandButton {

	#region Events
	[PBEvent("clicked")]
	[PBEventToken(PBEventTokens.pbm_bnclicked)]
	public override PBLong clicked ()
	{
		return new PBLong(0);
	}


	// Enter on the focused button clicks it
	[PBEvent("ue_enter")]
	[PBEventToken(PBEventTokens.pbm_keydown)]
	public virtual PBLong ue_enter (PBKeyCodeValue key, PBULong keyflags)
	{
		if ((bool)(key == new PBKeyCodeValue(PBKeyCode.Enter))) {
			this.clicked();
		} 
		return new PBLong(0);
	}
	#endregion

	#region Construction

	private void _init ()
	{
		Width = new PBInt(320);
		Height = new PBInt(92);
		TextSize = new PBInt(-9);
		Weight = new PBInt(400);
		FaceName = new PBString("宋体");
		ClickedEvent += new PBM_EventHandler(clicked);
		KeyEvent += new PBM_EventHandler_key(ue_enter);
	}

	public c__vu_cb_enter ()
	{
		this._init ();
	}

	#endregion
}
