/*
 * A dialog that edits the toolbar of another window, plus two toolbar settings held on the
 * application object. The open event takes the target window from the application's message
 * PowerObjectParm and fetches the application. It then copies the current alignment, visibility,
 * text and tips state into its controls. After that, each child control's clicked handler writes
 * one setting straight back through the parent's iw_window or iapp_application fields, so those
 * handlers depend on open having run first. create builds the ten child controls and registers
 * them, destroy releases them, and Escape or the close button closes the dialog.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

[PBFieldInfoCollectionAttribute("X",850,typeof(Sybase.PowerBuilder.PBInt),"Y",468,typeof(Sybase.PowerBuilder.PBInt),"Width",933,typeof(Sybase.PowerBuilder.PBInt),"Height",724,typeof(Sybase.PowerBuilder.PBInt),"TitleBar",true,typeof(Sybase.PowerBuilder.PBBoolean),"Title","工具条",typeof(Sybase.PowerBuilder.PBString),"ControlMenu",true,typeof(Sybase.PowerBuilder.PBBoolean),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong))]
[PBGroupAttribute("w_toolbars",PBGroupType.Window,@"c:\311\311.pbl",null)]
public partial class c__w_toolbars : PBWindow
{
	/// <summary>
	/// Child control fields stay null until create assigns them; open and every clicked handler use
	/// them, so create must run first.
	/// </summary>
	public c__w_toolbars.c__rb_floating rb_floating=null;
	public c__w_toolbars.c__rb_bottom rb_bottom=null;
	public c__w_toolbars.c__rb_right rb_right=null;
	public c__w_toolbars.c__rb_top rb_top=null;
	public c__w_toolbars.c__rb_left rb_left=null;
	public c__w_toolbars.c__cb_2 cb_2=null;
	public c__w_toolbars.c__cb_visible cb_visible=null;
	public c__w_toolbars.c__cbx_showtips cbx_showtips=null;
	public c__w_toolbars.c__cbx_showtext cbx_showtext=null;
	public c__w_toolbars.c__gb_1 gb_1=null;
	/// <summary>
	/// Application object set in open. The two checkbox handlers read and write its ToolbarText and
	/// ToolbarTips through this field.
	/// </summary>
	[PBVariableAttribute(VariableTypeKind.Instance,"iapp_application",null,"w_toolbars",null,null,PBModifier.None,"")]
	public PBApplication iapp_application=null;
	/// <summary>
	/// Window whose toolbar this dialog changes, set in open. The five radio buttons and cb_visible
	/// reach it by casting Parent to c__w_toolbars, so each change takes effect on that window at
	/// once.
	/// </summary>
	[PBVariableAttribute(VariableTypeKind.Instance,"iw_window",null,"w_toolbars",null,null,PBModifier.None,"")]
	public PBWindow iw_window=null;
	
   /// <summary>
   /// All setup is handed to _init; the constructor does nothing else.
   /// </summary>
   public c__w_toolbars ()
   {
      this._init();
   }


	/// <summary>
	/// Runs when the dialog opens. It syncs the controls to the target's current toolbar state and
	/// returns 0.
	/// </summary>
	[PBEventTokenAttribute(PBEventTokens.pbm_open)]
	[PBEventAttribute("open")]
	public override Sybase.PowerBuilder.PBLong open(){
		// The target window must arrive as the PowerObjectParm of the current application's
		// message object. The value passes through PBCheckNull and is then cast to PBWindow; the
		// rest of open and every clicked handler use the result.
		this.iw_window=(PBWindow)(PBPowerObject)Sybase.PowerBuilder.PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
		// The application comes from the Web system functions rather than from
		// c__computer.GetCurrentApplication(), which is used on the line above.
		this.iapp_application=Sybase.PowerBuilder.Web.PBSystemFunctions.GetApplication();
		{
			// The alignment is read once and tested against five values in turn, so at most one
			// radio button is checked. For example, AlignAtLeft fails the AlignAtBottom test and
			// checks rb_left. An alignment matching none of the five leaves every radio button
			// unchecked.
			PBToolbarAlignmentValue alignment=iw_window.ToolbarAlignment;
			if(((bool)((alignment)==(new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtBottom))))){
				this.rb_bottom.Checked=new PBBoolean(true);
			}else
				if(((bool)((alignment)==(new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtLeft))))){
					this.rb_left.Checked=new PBBoolean(true);
				}else
					if(((bool)((alignment)==(new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtRight))))){
						this.rb_right.Checked=new PBBoolean(true);
					}else
						if(((bool)((alignment)==(new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtTop))))){
							this.rb_top.Checked=new PBBoolean(true);
						}else
							if(((bool)((alignment)==(new PBToolbarAlignmentValue(PBToolbarAlignment.Floating))))){
								this.rb_floating.Checked=new PBBoolean(true);
							}
		}
		// The button caption encodes the toolbar state: "隐藏" while the toolbar is visible and "显示"
		// while it is hidden. cb_visible.clicked compares its own Text with "隐藏" to decide which
		// way to toggle, so these literals must match that comparison exactly.
		if(((bool)(iw_window.ToolbarVisible))){
			this.cb_visible.Text=new PBString("隐藏");
		}else{
			this.cb_visible.Text=new PBString("显示");
		}
		// The checkboxes start out mirroring the application-wide settings. Their clicked handlers
		// copy the new state back.
		this.cbx_showtext.Checked=iapp_application.ToolbarText;
		this.cbx_showtips.Checked=iapp_application.ToolbarTips;
		return new PBLong(0);
	}


	/// <summary>
	/// Each child must exist before the Control array is built, because the array holds the
	/// references assigned here.
	/// </summary>
	[PBEventAttribute("create")]
	public override void create(){
	this.rb_floating=((c__w_toolbars.c__rb_floating)(base.CreateInstance(this, "c__rb_floating")));
	this.rb_bottom=((c__w_toolbars.c__rb_bottom)(base.CreateInstance(this, "c__rb_bottom")));
	this.rb_right=((c__w_toolbars.c__rb_right)(base.CreateInstance(this, "c__rb_right")));
	this.rb_top=((c__w_toolbars.c__rb_top)(base.CreateInstance(this, "c__rb_top")));
	this.rb_left=((c__w_toolbars.c__rb_left)(base.CreateInstance(this, "c__rb_left")));
	this.cb_2=((c__w_toolbars.c__cb_2)(base.CreateInstance(this, "c__cb_2")));
	this.cb_visible=((c__w_toolbars.c__cb_visible)(base.CreateInstance(this, "c__cb_visible")));
	this.cbx_showtips=((c__w_toolbars.c__cbx_showtips)(base.CreateInstance(this, "c__cbx_showtips")));
	this.cbx_showtext=((c__w_toolbars.c__cbx_showtext)(base.CreateInstance(this, "c__cbx_showtext")));
	this.gb_1=((c__w_toolbars.c__gb_1)(base.CreateInstance(this, "c__gb_1")));
	// The array bounds 1..10 and the initializer length 10 both match the ten children. Adding or
	// removing a control means changing both numbers and the element list together.
	base.Control.AssignFrom(new PBBoundedArray(typeof(Sybase.PowerBuilder.Web.PBDragObject),new PBArray.ArrayBounds(new int[2]{1,10}),new Sybase.PowerBuilder.Web.PBDragObject[10]{this.rb_floating,this.rb_bottom,this.rb_right,this.rb_top,this.rb_left,this.cb_2,this.cb_visible,this.cbx_showtips,this.cbx_showtext,this.gb_1}));
    }



	/// <summary>
	/// Releases through the current session each child that create built, one call per field. This
	/// list should be kept in step with create.
	/// </summary>
	[PBEventAttribute("destroy")]
	public override void destroy(){
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_floating);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_bottom);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_right);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_top);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_left);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.cb_2);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.cb_visible);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.cbx_showtips);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.cbx_showtext);
		((Sybase.PowerBuilder.IPBSession)PBSession.CurrentSession).DestroyObject(this.gb_1);
	}


	/// <summary>
	/// Key-down handler. It checks whether Escape is held via KeyDown and does not look at the key
	/// parameter. Any key-down event that arrives while Escape is down closes the dialog.
	/// </summary>
	[PBEventAttribute("key")]
	[PBEventTokenAttribute(PBEventTokens.pbm_keydown)]
	public override Sybase.PowerBuilder.PBLong key(Sybase.PowerBuilder.PBKeyCodeValue key,Sybase.PowerBuilder.PBULong keyflags){
		{
			if(((bool)(((Sybase.PowerBuilder.PBSystemFunctions.KeyDown(new PBKeyCodeValue(PBKeyCode.Escape))))))){
				Sybase.PowerBuilder.Web.PBSystemFunctions.Close(this);
			}
		}
		// Returns 0 whether or not the dialog was closed.
		return new PBLong(0);
	}
	
	
	/// <summary>
	/// Radio button for a floating toolbar. It is the lowest of the five, at Y 492 with height 72,
	/// so its bottom edge at 564 stays inside gb_1, whose frame ends at 44 + 544 = 588.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",160,typeof(Sybase.PowerBuilder.PBInt),"Y",492,typeof(Sybase.PowerBuilder.PBInt),"Width",265,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","浮动",typeof(Sybase.PowerBuilder.PBString))]
	public class c__rb_floating : PBRadioButton
	{
		/// <summary>
		/// Writes Floating straight to the target window's ToolbarAlignment. Nothing is applied
		/// later or confirmed.
		/// </summary>
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		[PBEventAttribute("clicked")]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iw_window.ToolbarAlignment=new PBToolbarAlignmentValue(PBToolbarAlignment.Floating);
			return new PBLong(0);
		}


		/// <summary>
		/// These values repeat the PBFieldInfoCollectionAttribute on the class. A layout change
		/// should update both places.
		/// </summary>
		private void _init(){
			base.X=new PBInt(160);
			base.Y=new PBInt(492);
			base.Width=new PBInt(265);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("浮动");
			base.ID="rb_floating";
			// The handler is attached before OnInitialUpdate, so it is in place by the time
			// initial update runs.
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__rb_floating ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Radio button for bottom alignment, at Y 400. The five buttons share X 160 and are spaced 92
	/// apart: 124, 216, 308, 400, 492.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",160,typeof(Sybase.PowerBuilder.PBInt),"Y",400,typeof(Sybase.PowerBuilder.PBInt),"Width",265,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","底端",typeof(Sybase.PowerBuilder.PBString))]
	public class c__rb_bottom : PBRadioButton
	{
		/// <summary>
		/// Sets AlignAtBottom on the target window. It matches the first branch that open tests.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iw_window.ToolbarAlignment=new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtBottom);
			return new PBLong(0);
		}


		/// <summary>
		/// Same layout as the other radio buttons except for Y and Text.
		/// </summary>
		private void _init(){
			base.X=new PBInt(160);
			base.Y=new PBInt(400);
			base.Width=new PBInt(265);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("底端");
			base.ID="rb_bottom";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__rb_bottom ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Radio button for right alignment at Y 308, the middle slot of the column.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",160,typeof(Sybase.PowerBuilder.PBInt),"Y",308,typeof(Sybase.PowerBuilder.PBInt),"Width",265,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","右边",typeof(Sybase.PowerBuilder.PBString))]
	public class c__rb_right : PBRadioButton
	{
		/// <summary>
		/// Sets AlignAtRight on the target window through the parent dialog's iw_window.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iw_window.ToolbarAlignment=new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtRight);
			return new PBLong(0);
		}


		private void _init(){
			base.X=new PBInt(160);
			base.Y=new PBInt(308);
			base.Width=new PBInt(265);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("右边");
			base.ID="rb_right";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__rb_right ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Radio button for top alignment at Y 216, second from the top of the column.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",160,typeof(Sybase.PowerBuilder.PBInt),"Y",216,typeof(Sybase.PowerBuilder.PBInt),"Width",265,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","顶端",typeof(Sybase.PowerBuilder.PBString))]
	public class c__rb_top : PBRadioButton
	{
		/// <summary>
		/// Sets AlignAtTop on the target window. Open checks this button only when the three
		/// earlier tests have failed.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iw_window.ToolbarAlignment=new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtTop);
			return new PBLong(0);
		}


		private void _init(){
			base.X=new PBInt(160);
			base.Y=new PBInt(216);
			base.Width=new PBInt(265);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("顶端");
			base.ID="rb_top";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__rb_top ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Radio button for left alignment at Y 124, the top slot, just below gb_1's top edge at Y 44.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",160,typeof(Sybase.PowerBuilder.PBInt),"Y",124,typeof(Sybase.PowerBuilder.PBInt),"Width",265,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","左边",typeof(Sybase.PowerBuilder.PBString))]
	public class c__rb_left : PBRadioButton
	{
		/// <summary>
		/// Sets AlignAtLeft on the target window through the parent dialog's iw_window.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iw_window.ToolbarAlignment=new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtLeft);
			return new PBLong(0);
		}


		private void _init(){
			base.X=new PBInt(160);
			base.Y=new PBInt(124);
			base.Width=new PBInt(265);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("左边");
			base.ID="rb_left";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__rb_left ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Command button that closes the dialog. Default is true, so it takes the window's
	/// default-button role. Its TabOrder of 30 places it after gb_1 at 10 and cb_visible at 20.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",617,typeof(Sybase.PowerBuilder.PBInt),"Y",244,typeof(Sybase.PowerBuilder.PBInt),"Width",247,typeof(Sybase.PowerBuilder.PBInt),"Height",100,typeof(Sybase.PowerBuilder.PBInt),"TabOrder",30,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"Text","关闭",typeof(Sybase.PowerBuilder.PBString),"Default",true,typeof(Sybase.PowerBuilder.PBBoolean))]
	public class c__cb_2 : PBCommandButton
	{
		/// <summary>
		/// Closes the parent dialog, which is the same effect as the Escape path in key.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			{
				Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_toolbars)this.Parent);
			}
			return new PBLong(0);
		}


		/// <summary>
		/// Sizes are set through this rather than base, unlike the radio buttons. Apart from that,
		/// the values match the class attribute.
		/// </summary>
		private void _init(){
			this.X=new PBInt(617);
			this.Y=new PBInt(244);
			this.Width=new PBInt(247);
			this.Height=new PBInt(100);
			this.TabOrder=new PBInt(30);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.Text=new PBString("关闭");
			base.Default=new PBBoolean(true);
			base.ID="cb_2";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__cb_2 ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Toggle button for toolbar visibility. It starts as "隐藏", and open then rewrites that to
	/// match the target's real state.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",617,typeof(Sybase.PowerBuilder.PBInt),"Y",76,typeof(Sybase.PowerBuilder.PBInt),"Width",247,typeof(Sybase.PowerBuilder.PBInt),"Height",100,typeof(Sybase.PowerBuilder.PBInt),"TabOrder",20,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"Text","隐藏",typeof(Sybase.PowerBuilder.PBString))]
	public class c__cb_visible : PBCommandButton
	{
		/// <summary>
		/// The caption is the only record of the current state. "隐藏" hides the toolbar and switches
		/// the caption to "显示"; any other caption shows the toolbar and switches back to "隐藏". Two
		/// clicks therefore return both the toolbar and the caption to where they started.
		/// </summary>
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		[PBEventAttribute("clicked")]
		public override Sybase.PowerBuilder.PBLong clicked(){
			// A caption that is neither literal falls into the else branch and shows the toolbar.
			if(((bool)((Text==new PBString("隐藏"))))){
				((c__w_toolbars)this.Parent).iw_window.ToolbarVisible=new PBBoolean(false);
				Text=new PBString("显示");
			}else{
				((c__w_toolbars)this.Parent).iw_window.ToolbarVisible=new PBBoolean(true);
				Text=new PBString("隐藏");
			}
			return new PBLong(0);
		}


		/// <summary>
		/// The starting caption is replaced in open, so what the user first sees comes from
		/// ToolbarVisible, not from this value.
		/// </summary>
		private void _init(){
			this.X=new PBInt(617);
			this.Y=new PBInt(76);
			this.Width=new PBInt(247);
			this.Height=new PBInt(100);
			this.TabOrder=new PBInt(20);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.Text=new PBString("隐藏");
			base.ID="cb_visible";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__cb_visible ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Checkbox bound to the application's ToolbarTips setting. It sits at Y 524, one 92 step below
	/// cbx_showtext.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",539,typeof(Sybase.PowerBuilder.PBInt),"Y",524,typeof(Sybase.PowerBuilder.PBInt),"Width",334,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","显示提示",typeof(Sybase.PowerBuilder.PBString))]
	public class c__cbx_showtips : PBCheckBox
	{
		/// <summary>
		/// Copies base.Checked, as it stands when the handler runs, into the application's
		/// ToolbarTips. The setting is application-wide, not tied to iw_window.
		/// </summary>
		[PBEventAttribute("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iapp_application.ToolbarTips=base.Checked;
			return new PBLong(0);
		}


		private void _init(){
			base.X=new PBInt(539);
			base.Y=new PBInt(524);
			base.Width=new PBInt(334);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("显示提示");
			base.ID="cbx_showtips";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__cbx_showtips ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Checkbox bound to the application's ToolbarText setting, at X 539 and Y 432.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",539,typeof(Sybase.PowerBuilder.PBInt),"Y",432,typeof(Sybase.PowerBuilder.PBInt),"Width",334,typeof(Sybase.PowerBuilder.PBInt),"Height",72,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","显示文本",typeof(Sybase.PowerBuilder.PBString))]
	public class c__cbx_showtext : PBCheckBox
	{
		/// <summary>
		/// Copies base.Checked into the application's ToolbarText, which is set on iapp_application
		/// rather than on the target window.
		/// </summary>
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		[PBEventAttribute("clicked")]
		public override Sybase.PowerBuilder.PBLong clicked(){
			((c__w_toolbars)this.Parent).iapp_application.ToolbarText=base.Checked;
			return new PBLong(0);
		}


		private void _init(){
			base.X=new PBInt(539);
			base.Y=new PBInt(432);
			base.Width=new PBInt(334);
			base.Height=new PBInt(72);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("显示文本");
			base.ID="cbx_showtext";
			base.ClickedEvent+=new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}


		public c__cbx_showtext ()
		{
			this._init();
		}
	}
	
	/// <summary>
	/// Group box framing the five radio buttons: it spans X 59 to 470 and Y 44 to 588, and the
	/// radio column at X 160 to 425 fits inside. It has no clicked handler.
	/// </summary>
	[PBFieldInfoCollectionAttribute("X",59,typeof(Sybase.PowerBuilder.PBInt),"Y",44,typeof(Sybase.PowerBuilder.PBInt),"Width",411,typeof(Sybase.PowerBuilder.PBInt),"Height",544,typeof(Sybase.PowerBuilder.PBInt),"TabOrder",10,typeof(Sybase.PowerBuilder.PBInt),"TextSize",-9,typeof(Sybase.PowerBuilder.PBInt),"Weight",400,typeof(Sybase.PowerBuilder.PBInt),"FaceName","宋体",typeof(Sybase.PowerBuilder.PBString),"TextColor",33554432,typeof(Sybase.PowerBuilder.PBLong),"BackColor",12632256,typeof(Sybase.PowerBuilder.PBLong),"Text","移动",typeof(Sybase.PowerBuilder.PBString))]
	public class c__gb_1 : PBGroupBox
	{
		/// <summary>
		/// No ClickedEvent is attached, unlike the other children. The box only labels the
		/// alignment choices.
		/// </summary>
		private void _init(){
			base.X=new PBInt(59);
			base.Y=new PBInt(44);
			base.Width=new PBInt(411);
			base.Height=new PBInt(544);
			base.TabOrder=new PBInt(10);
			base.TextSize=new PBInt(-9);
			base.Weight=new PBInt(400);
			base.FontCharSet=new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName=new PBString("宋体");
			base.TextColor=new PBLong(33554432);
			base.BackColor=new PBLong(12632256);
			base.Text=new PBString("移动");
			base.ID="gb_1";
			this.OnInitialUpdate();
		}


		public c__gb_1 ()
		{
			this._init();
		}
	}
	
}
