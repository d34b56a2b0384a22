/*
 * Defines a PowerBuilder window that pulls member phone numbers by spending department and then
 * exports some or all of them to an Excel file. cb_1 reads the filter fields and retrieves
 * spending rows for the chosen store or stores through dw_temp into the hidden dw_1. It then looks
 * up phone numbers for dw_1's card numbers through dw_hm1, at most 500 card numbers per lookup,
 * and gathers the results in dw_hm, keeping 11-character numbers and optionally dropping adjacent
 * duplicates. cb_2 starts disabled and is enabled by cb_1 at the end of a run; it copies a random
 * or leading subset of dw_hm into dw_exp and saves it. create and destroy build and release the 35
 * child controls, and open binds the first transactions.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;
using PBSession = Sybase.PowerBuilder.Web.PBSession;

[ PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "Width", 3086, typeof(Sybase.PowerBuilder.PBInt), "Height", 2516, typeof(Sybase.PowerBuilder.PBInt), "TitleBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "MenuName", "m_gift_operator", typeof(Sybase.PowerBuilder.PBString), "ControlMenu", true, typeof(Sybase.PowerBuilder.PBBoolean), "MinBox", true, typeof(Sybase.PowerBuilder.PBBoolean), "MaxBox", true, typeof(Sybase.PowerBuilder.PBBoolean), "Resizable", true, typeof(Sybase.PowerBuilder.PBBoolean), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Icon", "AppIcon!", typeof(Sybase.PowerBuilder.PBString), "Center", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
[PBGroup("w_tabtest", PBGroupType.Window,"c:\\311\\vipanalyse.pbl",(string)null)]
public partial class c__w_tabtest : PBWindow {

	
	// Binds the Win32 GetWindowLongA export of user32.dll. The PowerBuilder-facing wrapper below
	// converts PBLong arguments to int and converts the result back.
	[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint="GetWindowLongA", CharSet=System.Runtime.InteropServices.CharSet.Unicode)]
	public static extern int __PBExternal_getwindowlong(int hwnd, int offset);
	
	// Exposes the external call as a PowerBuilder function that takes a handle and an offset. Load
	// failures become PowerBuilder runtime errors rather than raw .NET exceptions. A missing
	// user32.dll maps to FunctionLoadFailed, and a missing GetWindowLongA entry maps to
	// BadFunctionSpecified.
	[PBFunctionAttribute("getwindowlong",new string[] {"long","long"},PBModifier.PUBLIC,PBFunctionType.External,"user32.dll")]
	public virtual Sybase.PowerBuilder.PBLong getwindowlong(Sybase.PowerBuilder.PBLong hwnd, Sybase.PowerBuilder.PBLong offset) {
		unsafe { 
			try {
				int hwnd_c = (int)hwnd;
				int offset_c = (int)offset;
				// The result is passed straight through; any error value the Win32 call returns is
				// not checked here.
				int return_val = __PBExternal_getwindowlong(hwnd_c, offset_c);
				Sybase.PowerBuilder.PBLong returnValue = return_val;
				return returnValue;
			}
			catch(System.DllNotFoundException e){
				Sybase.PowerBuilder.PBRuntimeError.Throw( Sybase.PowerBuilder.RuntimeErrorCode.FunctionLoadFailed, "user32.dll");
			}
			catch(System.EntryPointNotFoundException e){
				Sybase.PowerBuilder.PBRuntimeError.Throw( Sybase.PowerBuilder.RuntimeErrorCode.BadFunctionSpecified, "GetWindowLongA");
			}
		}
		// Reached only after one of the catch blocks has run. If PBRuntimeError.Throw returns, the
		// caller receives a default PBLong.
		return default(Sybase.PowerBuilder.PBLong);
	}
	
	// Creates every child control in a fixed order, then fills the window's Control array with the
	// same 35 objects. Adding or removing a control means changing this list, the array bounds and
	// count, the destroy list and the field declarations together.
	[PBEvent("create")]
	public override void create() {
		// The menu object is created only when MenuName still holds the value set in the window's
		// attribute list. With any other MenuName, this event creates no menu and leaves MenuID as
		// it is.
		if(this.MenuName == "m_gift_operator"){
			this.MenuID = (c__m_gift_operator)this.CreateInstance(this, typeof(c__m_gift_operator));
		}
		this.st_10 = (c__w_tabtest.c__st_10)this.CreateInstance(this, "c__st_10");
		this.sle_3 = (c__w_tabtest.c__sle_3)this.CreateInstance(this, "c__sle_3");
		this.st_9 = (c__w_tabtest.c__st_9)this.CreateInstance(this, "c__st_9");
		this.cbx_4 = (c__w_tabtest.c__cbx_4)this.CreateInstance(this, "c__cbx_4");
		this.dw_exp = (c__w_tabtest.c__dw_exp)this.CreateInstance(this, "c__dw_exp");
		this.cb_3 = (c__w_tabtest.c__cb_3)this.CreateInstance(this, "c__cb_3");
		this.hpb_1 = (c__w_tabtest.c__hpb_1)this.CreateInstance(this, "c__hpb_1");
		this.cbx_3 = (c__w_tabtest.c__cbx_3)this.CreateInstance(this, "c__cbx_3");
		this.cbx_2 = (c__w_tabtest.c__cbx_2)this.CreateInstance(this, "c__cbx_2");
		this.cbx_1 = (c__w_tabtest.c__cbx_1)this.CreateInstance(this, "c__cbx_1");
		this.st_mess = (c__w_tabtest.c__st_mess)this.CreateInstance(this, "c__st_mess");
		this.cb_2 = (c__w_tabtest.c__cb_2)this.CreateInstance(this, "c__cb_2");
		this.st_8 = (c__w_tabtest.c__st_8)this.CreateInstance(this, "c__st_8");
		this.mle_1 = (c__w_tabtest.c__mle_1)this.CreateInstance(this, "c__mle_1");
		this.st_7 = (c__w_tabtest.c__st_7)this.CreateInstance(this, "c__st_7");
		this.dw_hm1 = (c__w_tabtest.c__dw_hm1)this.CreateInstance(this, "c__dw_hm1");
		this.dw_hm = (c__w_tabtest.c__dw_hm)this.CreateInstance(this, "c__dw_hm");
		this.ddlb_1 = (c__w_tabtest.c__ddlb_1)this.CreateInstance(this, "c__ddlb_1");
		this.st_6 = (c__w_tabtest.c__st_6)this.CreateInstance(this, "c__st_6");
		this.rb_3 = (c__w_tabtest.c__rb_3)this.CreateInstance(this, "c__rb_3");
		this.rb_2 = (c__w_tabtest.c__rb_2)this.CreateInstance(this, "c__rb_2");
		this.rb_1 = (c__w_tabtest.c__rb_1)this.CreateInstance(this, "c__rb_1");
		this.st_5 = (c__w_tabtest.c__st_5)this.CreateInstance(this, "c__st_5");
		this.sle_2 = (c__w_tabtest.c__sle_2)this.CreateInstance(this, "c__sle_2");
		this.st_4 = (c__w_tabtest.c__st_4)this.CreateInstance(this, "c__st_4");
		this.dp_2 = (c__w_tabtest.c__dp_2)this.CreateInstance(this, "c__dp_2");
		this.st_3 = (c__w_tabtest.c__st_3)this.CreateInstance(this, "c__st_3");
		this.dp_1 = (c__w_tabtest.c__dp_1)this.CreateInstance(this, "c__dp_1");
		this.st_2 = (c__w_tabtest.c__st_2)this.CreateInstance(this, "c__st_2");
		this.sle_1 = (c__w_tabtest.c__sle_1)this.CreateInstance(this, "c__sle_1");
		this.st_1 = (c__w_tabtest.c__st_1)this.CreateInstance(this, "c__st_1");
		this.cb_1 = (c__w_tabtest.c__cb_1)this.CreateInstance(this, "c__cb_1");
		this.dw_temp = (c__w_tabtest.c__dw_temp)this.CreateInstance(this, "c__dw_temp");
		this.dw_1 = (c__w_tabtest.c__dw_1)this.CreateInstance(this, "c__dw_1");
		this.gb_1 = (c__w_tabtest.c__gb_1)this.CreateInstance(this, "c__gb_1");
		// The bounds give 35 slots and the initializer lists the 35 controls created above, in the
		// same order. That order is the order the controls appear in Control.
		this.Control.AssignFrom( new Sybase.PowerBuilder.PBBoundedArray(typeof(Sybase.PowerBuilder.Web.PBDragObject) , new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2]{1, 35}) , new Sybase.PowerBuilder.Web.PBDragObject[] { this.st_10,this.sle_3,this.st_9,this.cbx_4,this.dw_exp,this.cb_3,this.hpb_1,this.cbx_3,this.cbx_2,this.cbx_1,this.st_mess,this.cb_2,this.st_8,this.mle_1,this.st_7,this.dw_hm1,this.dw_hm,this.ddlb_1,this.st_6,this.rb_3,this.rb_2,this.rb_1,this.st_5,this.sle_2,this.st_4,this.dp_2,this.st_3,this.dp_1,this.st_2,this.sle_1,this.st_1,this.cb_1,this.dw_temp,this.dw_1,this.gb_1} ));
	}
	
	// Releases the menu only when IsValid reports a live object, because create makes it only
	// conditionally. Each child control is passed to DestroyObject without a check, in the order
	// it was created.
	[PBEvent("destroy")]
	public override void destroy() {
		if(PBSystemFunctions.IsValid(this.MenuID)){
			PBSession.CurrentSession.DestroyObject(this.MenuID);
		}
		PBSession.CurrentSession.DestroyObject(this.st_10);
		PBSession.CurrentSession.DestroyObject(this.sle_3);
		PBSession.CurrentSession.DestroyObject(this.st_9);
		PBSession.CurrentSession.DestroyObject(this.cbx_4);
		PBSession.CurrentSession.DestroyObject(this.dw_exp);
		PBSession.CurrentSession.DestroyObject(this.cb_3);
		PBSession.CurrentSession.DestroyObject(this.hpb_1);
		PBSession.CurrentSession.DestroyObject(this.cbx_3);
		PBSession.CurrentSession.DestroyObject(this.cbx_2);
		PBSession.CurrentSession.DestroyObject(this.cbx_1);
		PBSession.CurrentSession.DestroyObject(this.st_mess);
		PBSession.CurrentSession.DestroyObject(this.cb_2);
		PBSession.CurrentSession.DestroyObject(this.st_8);
		PBSession.CurrentSession.DestroyObject(this.mle_1);
		PBSession.CurrentSession.DestroyObject(this.st_7);
		PBSession.CurrentSession.DestroyObject(this.dw_hm1);
		PBSession.CurrentSession.DestroyObject(this.dw_hm);
		PBSession.CurrentSession.DestroyObject(this.ddlb_1);
		PBSession.CurrentSession.DestroyObject(this.st_6);
		PBSession.CurrentSession.DestroyObject(this.rb_3);
		PBSession.CurrentSession.DestroyObject(this.rb_2);
		PBSession.CurrentSession.DestroyObject(this.rb_1);
		PBSession.CurrentSession.DestroyObject(this.st_5);
		PBSession.CurrentSession.DestroyObject(this.sle_2);
		PBSession.CurrentSession.DestroyObject(this.st_4);
		PBSession.CurrentSession.DestroyObject(this.dp_2);
		PBSession.CurrentSession.DestroyObject(this.st_3);
		PBSession.CurrentSession.DestroyObject(this.dp_1);
		PBSession.CurrentSession.DestroyObject(this.st_2);
		PBSession.CurrentSession.DestroyObject(this.sle_1);
		PBSession.CurrentSession.DestroyObject(this.st_1);
		PBSession.CurrentSession.DestroyObject(this.cb_1);
		PBSession.CurrentSession.DestroyObject(this.dw_temp);
		PBSession.CurrentSession.DestroyObject(this.dw_1);
		PBSession.CurrentSession.DestroyObject(this.gb_1);
	}
	
	// Each control field below is null until create assigns it, and destroy passes each one to
	// DestroyObject.
	public c__w_tabtest.c__st_10 st_10=null;

	public c__w_tabtest.c__sle_3 sle_3=null;

	public c__w_tabtest.c__st_9 st_9=null;

	public c__w_tabtest.c__cbx_4 cbx_4=null;

	// Filled only by cb_2, which resets it at the start of every export.
	public c__w_tabtest.c__dw_exp dw_exp=null;

	public c__w_tabtest.c__cb_3 cb_3=null;

	public c__w_tabtest.c__hpb_1 hpb_1=null;

	public c__w_tabtest.c__cbx_3 cbx_3=null;

	public c__w_tabtest.c__cbx_2 cbx_2=null;

	public c__w_tabtest.c__cbx_1 cbx_1=null;

	// Shared status line that the click scripts overwrite as they move between stages.
	public c__w_tabtest.c__st_mess st_mess=null;

	public c__w_tabtest.c__cb_2 cb_2=null;

	public c__w_tabtest.c__st_8 st_8=null;

	public c__w_tabtest.c__mle_1 mle_1=null;

	public c__w_tabtest.c__st_7 st_7=null;

	// Receives one retrieval per batch of card numbers; its rows are then copied into dw_hm.
	public c__w_tabtest.c__dw_hm1 dw_hm1=null;

	// Holds the cumulative result of a cb_1 run and is the only source cb_2 exports from.
	public c__w_tabtest.c__dw_hm dw_hm=null;

	public c__w_tabtest.c__ddlb_1 ddlb_1=null;

	public c__w_tabtest.c__st_6 st_6=null;

	public c__w_tabtest.c__rb_3 rb_3=null;

	public c__w_tabtest.c__rb_2 rb_2=null;

	public c__w_tabtest.c__rb_1 rb_1=null;

	public c__w_tabtest.c__st_5 st_5=null;

	public c__w_tabtest.c__sle_2 sle_2=null;

	public c__w_tabtest.c__st_4 st_4=null;

	public c__w_tabtest.c__dp_2 dp_2=null;

	public c__w_tabtest.c__st_3 st_3=null;

	public c__w_tabtest.c__dp_1 dp_1=null;

	public c__w_tabtest.c__st_2 st_2=null;

	public c__w_tabtest.c__sle_1 sle_1=null;

	public c__w_tabtest.c__st_1 st_1=null;

	public c__w_tabtest.c__cb_1 cb_1=null;

	// Rebound to a different transaction for each store before each retrieve.
	public c__w_tabtest.c__dw_temp dw_temp=null;

	// Rebuilt from empty on every cb_1 click and filtered twice, once per card-number prefix.
	public c__w_tabtest.c__dw_1 dw_1=null;

	public c__w_tabtest.c__gb_1 gb_1=null;

	// Runs _init when the window object is constructed. The child controls themselves are filled
	// in by create, not here.
	public c__w_tabtest() {
		_init();
	}

	// Calls mf_toolbar("tc") on the application's m_gift_main and binds dw_temp and dw_1 to the
	// application transaction back. cb_1 rebinds dw_temp before each of its retrievals anyway.
	// Also puts the default comma-separated list into mle_1.
	[ PBEventToken(PBEventTokens.pbm_open) ]
	[PBEvent("open")]
	public override PBLong open() {
		c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("tc"));
		this.dw_temp.SetTransObject(c__computer.GetCurrentApplication().back);
		this.dw_1.SetTransObject(c__computer.GetCurrentApplication().back);
		// The two literals are joined without an added separator because the first already ends in
		// a comma. cb_1 splits the result into 22 three-character entries for lstr_line.
		this.mle_1.Text = new PBString("130,131,132,133,134,135,136,137,138,139,150,151,152,153,154,")+new PBString("155,156,157,158,159,188,189");
		return new PBLong(0);
	}
	
	// Keeps the st_8 banner spanning the client area with an 8-unit margin on each side. For a
	// WorkSpaceWidth of 3000, the banner gets X 8 and Width 2984.
	[PBEvent("resize")]
	[PBEventToken(PBEventTokens.pbm_size)]
	public override PBLong resize(Sybase.PowerBuilder.PBULong sizetype, Sybase.PowerBuilder.PBInt newwidth, Sybase.PowerBuilder.PBInt newheight) {
		this.st_8.X=new PBInt(8);
		this.st_8.Width=(PBInt)(this.WorkSpaceWidth()-new PBInt(8)-new PBInt(8));
		return new PBLong(0);
	}

	
	// Label that starts with no text and shows a running counter. cb_1 writes the row number being
	// compared in its duplicate pass, and cb_2 writes how many numbers it has exported so far.
	[PBFieldInfoCollection( new object[] {"X", 1211, typeof(Sybase.PowerBuilder.PBInt), "Y", 2136, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_10 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(1211);
			this.Y = new PBInt(2136);
			this.Width = new PBInt(402);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.FocusRectangle = false;
			this.ID="st_10";
			// OnInitialUpdate is the last step, after ID and every property have been set; the
			// other control classes follow the same order.
			this.OnInitialUpdate();
		}
		
		public c__st_10() {
			_init();
		}
	}

	// Entry for how many numbers cb_2 exports. cb_2 converts the text with Long and compares it
	// with the row count of dw_hm.
	[PBFieldInfoCollection( new object[] {"X", 658, typeof(Sybase.PowerBuilder.PBInt), "Y", 1824, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 92, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong)} )]
	public class c__sle_3 : PBSingleLineEdit {
		
		private void _init() {
			this.X = new PBInt(658);
			this.Y = new PBInt(1824);
			this.Width = new PBInt(402);
			this.Height = new PBInt(92);
			this.TabOrder = new PBInt(40);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="sle_3";
			this.OnInitialUpdate();
		}
		
		public c__sle_3() {
			_init();
		}
	}

	// Caption shown beside sle_3, numbered as item 9 of the form.
	[PBFieldInfoCollection( new object[] {"X", 73, typeof(Sybase.PowerBuilder.PBInt), "Y", 1840, typeof(Sybase.PowerBuilder.PBInt), "Width", 576, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 16711680, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "9、抽取号码条数:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_9 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(73);
			this.Y = new PBInt(1840);
			this.Width = new PBInt(576);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 16711680;
			this.BackColor = 67108864;
			this.Text = new PBString("9、抽取号码条数:");
			this.FocusRectangle = false;
			this.ID="st_9";
			this.OnInitialUpdate();
		}
		
		public c__st_9() {
			_init();
		}
	}

	// Chooses cb_2's mode. When checked, which is the default, cb_2 picks rows of dw_hm at random
	// and removes each picked row. When unchecked, it copies the first rows in their current
	// order.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 1732, typeof(Sybase.PowerBuilder.PBInt), "Width", 626, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 16711680, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "8、随机抽取号码", typeof(Sybase.PowerBuilder.PBString), "Checked", true, typeof(Sybase.PowerBuilder.PBBoolean), "LeftText", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cbx_4 : PBCheckBox {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(1732);
			this.Width = new PBInt(626);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 16711680;
			this.BackColor = 67108864;
			this.Text = new PBString("8、随机抽取号码");
			this.Checked = new PBBoolean(true);
			this.LeftText = new PBBoolean(true);
			this.ID="cbx_4";
			this.OnInitialUpdate();
		}
		
		public c__cbx_4() {
			_init();
		}
	}

	// Export buffer on the dw_viphm DataObject, the same one dw_hm uses. This lets the hometel
	// value be copied across row by row and then written out with SaveAs.
	[PBFieldInfoCollection( new object[] {"X", 1952, typeof(Sybase.PowerBuilder.PBInt), "Y", 1228, typeof(Sybase.PowerBuilder.PBInt), "Width", 686, typeof(Sybase.PowerBuilder.PBInt), "Height", 400, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "dw_viphm", typeof(Sybase.PowerBuilder.PBString), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dw_exp : PBDataWindow {
		
		private void _init() {
			this.X = new PBInt(1952);
			this.Y = new PBInt(1228);
			this.Width = new PBInt(686);
			this.Height = new PBInt(400);
			this.TabOrder = new PBInt(40);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_viphm");
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="dw_exp";
			this.OnInitialUpdate();
		}
		
		public c__dw_exp() {
			_init();
		}
	}

	// Import button that starts hidden. Its click loads rows into dw_hm with ImportFile, passing
	// an empty file name and no further arguments.
	[PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "X", 933, typeof(Sybase.PowerBuilder.PBInt), "Y", 1728, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 112, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 60, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "Text", "导入...", typeof(Sybase.PowerBuilder.PBString), "FlatStyle", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cb_3 : PBCommandButton {
		
		// The imported rows land in dw_hm alongside whatever cb_1 left there. Any numbers that
		// cb_2 exports afterwards can therefore come from either source.
		[ PBEventToken(PBEventTokens.pbm_bnclicked) ]
		[PBEvent("clicked")]
		public override PBLong clicked() {
			((c__w_tabtest)this.Parent).dw_hm.ImportFile(new PBString(""),new PBAny[0]);
			return new PBLong(0);
		}
		
		private void _init() {
			this.Visible = new PBBoolean(false);
			this.X = new PBInt(933);
			this.Y = new PBInt(1728);
			this.Width = new PBInt(402);
			this.Height = new PBInt(112);
			this.TabOrder = new PBInt(60);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.Text = new PBString("导入...");
			this.FlatStyle = new PBBoolean(true);
			this.ID="cb_3";
			this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}
		
		public c__cb_3() {
			_init();
		}
	}

	// Progress bar that starts hidden. The MaxPosition and Position set here are overwritten by
	// cb_1 and cb_2 before either makes it visible.
	[PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "X", 1225, typeof(Sybase.PowerBuilder.PBInt), "Y", 2216, typeof(Sybase.PowerBuilder.PBInt), "Width", 1545, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "MaxPosition", 100, typeof(Sybase.PowerBuilder.PBInt), "Position", 50, typeof(Sybase.PowerBuilder.PBInt), "SetStep", 1, typeof(Sybase.PowerBuilder.PBInt), "SmoothScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__hpb_1 : PBHProgressBar {
		
		private void _init() {
			this.Visible = new PBBoolean(false);
			this.X = new PBInt(1225);
			this.Y = new PBInt(2216);
			this.Width = new PBInt(1545);
			this.Height = new PBInt(64);
			// Both positions are cast to PBUInt because the progress bar's position properties are
			// unsigned; cb_1 and cb_2 cast their long counters the same way.
			this.MaxPosition = (PBUInt)new PBInt(100);
			this.Position = (PBUInt)new PBInt(50);
			this.SetStep = new PBInt(1);
			this.SmoothScroll = new PBBoolean(true);
			this.ID="hpb_1";
			this.OnInitialUpdate();
		}
		
		public c__hpb_1() {
			_init();
		}
	}

	// When checked, which is the default, cb_1 runs its duplicate-removal pass over dw_hm after
	// sorting it.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 1632, typeof(Sybase.PowerBuilder.PBInt), "Width", 626, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "7、清除重复号码", typeof(Sybase.PowerBuilder.PBString), "Checked", true, typeof(Sybase.PowerBuilder.PBBoolean), "LeftText", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cbx_3 : PBCheckBox {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(1632);
			this.Width = new PBInt(626);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("7、清除重复号码");
			this.Checked = new PBBoolean(true);
			this.LeftText = new PBBoolean(true);
			this.ID="cbx_3";
			this.OnInitialUpdate();
		}
		
		public c__cbx_3() {
			_init();
		}
	}

	// Checkbox that fills or clears sle_1 with department codes.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 364, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "所有部门", typeof(Sybase.PowerBuilder.PBString)} )]
	public class c__cbx_2 : PBCheckBox {
		
		// When the box is checked, ",001" through ",099" are appended to whatever sle_1 already
		// holds. An empty field therefore becomes ",001,002,...,099", and cb_1's comma split then
		// yields an empty first code followed by the 99 codes. When the box is unchecked, sle_1 is
		// cleared completely, including any codes typed by hand.
		[ PBEventToken(PBEventTokens.pbm_bnclicked) ]
		[PBEvent("clicked")]
		public override PBLong clicked() {
			PBInt i = PBInt.DefaultValue;
			
			if(this.Checked){
				// String(i, "000") pads to three digits, so 7 becomes "007". The loop runs 99
				// times, from 1 to 99 inclusive.
				for(i=new PBInt(1);i.LE( new PBInt(99) );i+=1){
					((c__w_tabtest)this.Parent).sle_1.Text += new PBString(",")+PBSystemFunctions.String(i, new PBString("000"));
				}
			}else{
				((c__w_tabtest)this.Parent).sle_1.Text = new PBString("");
			}
			return new PBLong(0);
		}
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(364);
			this.Width = new PBInt(402);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("所有部门");
			this.ID="cbx_2";
			this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}
		
		public c__cbx_2() {
			_init();
		}
	}

	// Checked by default. In cb_1 it decides whether the card-number pass for the store not chosen
	// in ddlb_1 also runs. It has no effect when ddlb_1 holds "全部", because both passes run then.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 1216, typeof(Sybase.PowerBuilder.PBInt), "Width", 645, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "6、取异地店号码:", typeof(Sybase.PowerBuilder.PBString), "Checked", true, typeof(Sybase.PowerBuilder.PBBoolean), "LeftText", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cbx_1 : PBCheckBox {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(1216);
			this.Width = new PBInt(645);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("6、取异地店号码:");
			this.Checked = new PBBoolean(true);
			this.LeftText = new PBBoolean(true);
			this.ID="cbx_1";
			this.OnInitialUpdate();
		}
		
		public c__cbx_1() {
			_init();
		}
	}

	// Status line. cb_1 and cb_2 write stage messages here and clear it when they finish. Its
	// initial text is "0".
	[PBFieldInfoCollection( new object[] {"X", 5, typeof(Sybase.PowerBuilder.PBInt), "Y", 2220, typeof(Sybase.PowerBuilder.PBInt), "Width", 1184, typeof(Sybase.PowerBuilder.PBInt), "Height", 84, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "0", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_mess : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(5);
			this.Y = new PBInt(2220);
			this.Width = new PBInt(1184);
			this.Height = new PBInt(84);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("0");
			this.FocusRectangle = false;
			this.ID="st_mess";
			this.OnInitialUpdate();
		}
		
		public c__st_mess() {
			_init();
		}
	}

	// Export button, disabled at start. Only cb_1 enables it, once a run has finished.
	[PBFieldInfoCollection( new object[] {"X", 489, typeof(Sybase.PowerBuilder.PBInt), "Y", 1984, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 112, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 50, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "Enabled", false, typeof(Sybase.PowerBuilder.PBBoolean), "Text", "导出...", typeof(Sybase.PowerBuilder.PBString), "FlatStyle", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cb_2 : PBCommandButton {
		
		// Copies ll_get phone numbers from dw_hm into dw_exp and offers to save them as an Excel
		// file. The button disables itself first, because the Yield calls below let further clicks
		// through during the loops. It re-enables only on the too-few-rows path. After an export
		// it stays disabled until cb_1 runs again.
		[ PBEventToken(PBEventTokens.pbm_bnclicked) ]
		[PBEvent("clicked")]
		public override PBLong clicked() {
			PBLong ll_get = PBLong.DefaultValue;
			PBLong ll_cur = PBLong.DefaultValue;
			PBLong ll_yy = PBLong.DefaultValue;
			PBLong rownum = PBLong.DefaultValue;
			PBString ls_val = PBString.DefaultValue;
			PBInt li_row = PBInt.DefaultValue;
			PBString pathname = PBString.DefaultValue;
			PBString filename = PBString.DefaultValue;
			PBInt li_rtn = PBInt.DefaultValue;
			
			this.Enabled = new PBBoolean(false);
			// Long converts the sle_3 text. When the value is 0 or less, neither loop below runs,
			// and the save dialog still opens over an empty dw_exp.
			ll_get = PBSystemFunctions.Long(((c__w_tabtest)this.Parent).sle_3.Text);
			rownum = ((c__w_tabtest)this.Parent).dw_hm.RowCount();
			// A request for more numbers than dw_hm holds is refused. With 80 rows and 100
			// requested, the message appears, the button is re-enabled and nothing else changes.
			if(rownum.LT( ll_get )){
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("抽取的号码数小于要导出的号码数！"));
				this.Enabled = new PBBoolean(true);
				return new PBLong(0);
			}
			((c__w_tabtest)this.Parent).dw_exp.SetTransObject(c__computer.GetCurrentApplication().sqlca);
			((c__w_tabtest)this.Parent).dw_exp.Reset();
			((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在提取号码...");
			((c__w_tabtest)this.Parent).hpb_1.Visible = new PBBoolean(true);
			// Random mode removes each picked row from dw_hm, so no row is taken twice. Because
			// dw_hm shrinks, a later export draws from what is left, and rownum is checked against
			// that smaller count.
			if(((c__w_tabtest)this.Parent).cbx_4.Checked){
				// Randomize(0) seeds the generator from the system clock, so repeated exports give
				// different selections.
				PBSystemFunctions.Randomize(new PBLong(0));
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在提取号码...");
				for(ll_cur=new PBInt(1);ll_cur.LE( ll_get );ll_cur+=1){
					// Yield lets the window repaint and handle events between rows; this is why
					// the button was disabled at the start.
					Sybase.PowerBuilder.Web.PBSystemFunctions.Yield();
					((c__w_tabtest)this.Parent).hpb_1.MaxPosition=(PBUInt)ll_get;
					((c__w_tabtest)this.Parent).hpb_1.Position=(PBUInt)ll_cur;
					// InsertRow(0) appends an empty row at the end of dw_exp and returns its
					// number, which SetItem then fills.
					ll_yy = ((c__w_tabtest)this.Parent).dw_exp.InsertRow(new PBInt(0));
					// rownum - ll_cur + 1 is the number of rows still in dw_hm before this pick,
					// and Rand(n) gives a whole number from 1 to n. With rownum 10 and ll_get 3,
					// the picks use Rand(10), Rand(9) and Rand(8).
					li_row = (PBInt)PBSystemFunctions.Rand(rownum-ll_cur+new PBInt(1));
					ls_val = ((c__w_tabtest)this.Parent).dw_hm.GetItemString(li_row, new PBString("hometel"));
					((c__w_tabtest)this.Parent).dw_hm.DeleteRow(li_row);
					((c__w_tabtest)this.Parent).dw_exp.SetItem(ll_yy, new PBString("hometel"),ls_val);
					((c__w_tabtest)this.Parent).st_10.Text = PBSystemFunctions.String(ll_cur);
				}
			}else{
				// Sequential mode copies hometel from rows 1 to ll_get of dw_hm in their current
				// sort order. It leaves dw_hm unchanged, so the same numbers come out on every
				// sequential export.
				for(ll_cur=new PBInt(1);ll_cur.LE( ll_get );ll_cur+=1){
					Sybase.PowerBuilder.Web.PBSystemFunctions.Yield();
					((c__w_tabtest)this.Parent).hpb_1.MaxPosition=(PBUInt)ll_get;
					((c__w_tabtest)this.Parent).hpb_1.Position=(PBUInt)ll_cur;
					ll_yy = ((c__w_tabtest)this.Parent).dw_exp.InsertRow(new PBInt(0));
					((c__w_tabtest)this.Parent).dw_exp.SetItem(ll_yy, new PBString("hometel"),((c__w_tabtest)this.Parent).dw_hm.GetItemString(ll_cur, new PBString("hometel")));
					((c__w_tabtest)this.Parent).st_10.Text = PBSystemFunctions.String(ll_cur);
				}
			}
			// Opens a save dialog titled "保存文件" with XLS as the default extension, an .xls filter
			// and the starting folder given in the call. pathname receives the full chosen path,
			// which SaveAs uses.
			li_rtn = Sybase.PowerBuilder.Web.PBSystemFunctions.GetFileSaveName(new PBString("保存文件"),ref pathname,ref filename,new PBString("XLS"),new PBString("All Files (*.xls),*.xls"),new PBString("d:\\"),new PBLong(32770));

			// Saving happens only when the dialog returns 1; cancel or failure skips SaveAs. The
			// false argument tells SaveAs to write Excel format without column headings. dw_exp
			// keeps its rows until the next export resets it.
			if(li_rtn==new PBInt(1)){
				((c__w_tabtest)this.Parent).dw_exp.SaveAs(pathname,new PBSaveAsTypeValue(PBSaveAsType.Excel),new PBBoolean(false));
			}
			((c__w_tabtest)this.Parent).st_mess.Text = new PBString("");
			((c__w_tabtest)this.Parent).hpb_1.Visible = new PBBoolean(false);

			return new PBLong(0);
		}
		
		private void _init() {
			this.X = new PBInt(489);
			this.Y = new PBInt(1984);
			this.Width = new PBInt(402);
			this.Height = new PBInt(112);
			this.TabOrder = new PBInt(50);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.Enabled = new PBBoolean(false);
			this.Text = new PBString("导出...");
			this.FlatStyle = new PBBoolean(true);
			this.ID="cb_2";
			this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}
		
		public c__cb_2() {
			_init();
		}
	}

	// Title banner. resize stretches it across the window, and it uses the GB2312 character set to
	// match its 宋体 face name.
	[PBFieldInfoCollection( new object[] {"Y", 20, typeof(Sybase.PowerBuilder.PBInt), "Width", 3026, typeof(Sybase.PowerBuilder.PBInt), "Height", 152, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -18, typeof(Sybase.PowerBuilder.PBInt), "Weight", 700, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "宋体", typeof(Sybase.PowerBuilder.PBString), "TextColor", 16777215, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 8421376, typeof(Sybase.PowerBuilder.PBLong), "Text", "按消费部门提取号码", typeof(Sybase.PowerBuilder.PBString), "Border", true, typeof(Sybase.PowerBuilder.PBBoolean), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_8 : PBStaticText {
		
		private void _init() {
			this.Y = new PBInt(20);
			this.Width = new PBInt(3026);
			this.Height = new PBInt(152);
			this.TextSize = new PBInt(-18);
			this.Weight = new PBInt(700);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FaceName = new PBString("宋体");
			this.TextColor = 16777215;
			this.BackColor = 8421376;
			this.Text = new PBString("按消费部门提取号码");
			this.Alignment = new PBAlignmentValue(PBAlignment.Center);
			this.Border = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.FocusRectangle = false;
			this.ID="st_8";
			this.OnInitialUpdate();
		}
		
		public c__st_8() {
			_init();
		}
	}

	// Holds the comma-separated list that cb_1 splits into lstr_line and passes as the third
	// retrieval argument of dw_hm1. open fills it with a default list, and users can edit it.
	[PBFieldInfoCollection( new object[] {"X", 64, typeof(Sybase.PowerBuilder.PBInt), "Y", 1392, typeof(Sybase.PowerBuilder.PBInt), "Width", 987, typeof(Sybase.PowerBuilder.PBInt), "Height", 220, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong)} )]
	public class c__mle_1 : PBMultiLineEdit {
		
		private void _init() {
			this.X = new PBInt(64);
			this.Y = new PBInt(1392);
			this.Width = new PBInt(987);
			this.Height = new PBInt(220);
			this.TabOrder = new PBInt(40);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="mle_1";
			this.OnInitialUpdate();
		}
		
		public c__mle_1() {
			_init();
		}
	}

	// Caption placed above mle_1.
	[PBFieldInfoCollection( new object[] {"X", 64, typeof(Sybase.PowerBuilder.PBInt), "Y", 1320, typeof(Sybase.PowerBuilder.PBInt), "Width", 471, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "手机有效号段:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_7 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(64);
			this.Y = new PBInt(1320);
			this.Width = new PBInt(471);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("手机有效号段:");
			this.FocusRectangle = false;
			this.ID="st_7";
			this.OnInitialUpdate();
		}
		
		public c__st_7() {
			_init();
		}
	}

	// Hidden work DataWindow on dw_viphm. cb_1 retrieves each batch of card numbers into it and
	// copies the resulting rows into dw_hm.
	[PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "X", 1253, typeof(Sybase.PowerBuilder.PBInt), "Y", 700, typeof(Sybase.PowerBuilder.PBInt), "Width", 686, typeof(Sybase.PowerBuilder.PBInt), "Height", 400, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "dw_viphm", typeof(Sybase.PowerBuilder.PBString), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dw_hm1 : PBDataWindow {
		
		private void _init() {
			this.Visible = new PBBoolean(false);
			this.X = new PBInt(1253);
			this.Y = new PBInt(700);
			this.Width = new PBInt(686);
			this.Height = new PBInt(400);
			this.TabOrder = new PBInt(30);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_viphm");
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="dw_hm1";
			this.OnInitialUpdate();
		}
		
		public c__dw_hm1() {
			_init();
		}
	}

	// Visible result list built on the hometel column. cb_1 fills, filters, sorts and deduplicates
	// it. cb_2 reads it, and in random mode also deletes rows from it. cb_3 imports into it.
	[PBFieldInfoCollection( new object[] {"X", 1435, typeof(Sybase.PowerBuilder.PBInt), "Y", 232, typeof(Sybase.PowerBuilder.PBInt), "Width", 1586, typeof(Sybase.PowerBuilder.PBInt), "Height", 1896, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "dw_viphm", typeof(Sybase.PowerBuilder.PBString), "HScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dw_hm : PBDataWindow {
		
		private void _init() {
			this.X = new PBInt(1435);
			this.Y = new PBInt(232);
			this.Width = new PBInt(1586);
			this.Height = new PBInt(1896);
			this.TabOrder = new PBInt(30);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_viphm");
			this.HScrollBar = new PBBoolean(true);
			this.VScrollBar = new PBBoolean(true);
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="dw_hm";
			this.OnInitialUpdate();
		}
		
		public c__dw_hm() {
			_init();
		}
	}

	// Store choice with three items. cb_1 compares its text with the exact literals "鲜花店", "龙港店"
	// and "全部", so renaming an item here needs the same change in every comparison in cb_1.
	[PBFieldInfoCollection( new object[] {"X", 407, typeof(Sybase.PowerBuilder.PBInt), "Y", 1088, typeof(Sybase.PowerBuilder.PBInt), "Width", 640, typeof(Sybase.PowerBuilder.PBInt), "Height", 400, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong)} )]
	public class c__ddlb_1 : PBDropDownListBox {
		
		private void _init() {
			this.X = new PBInt(407);
			this.Y = new PBInt(1088);
			this.Width = new PBInt(640);
			this.Height = new PBInt(400);
			this.TabOrder = new PBInt(30);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			// The bounds 1..3 fix the order in which the three choices appear in the list.
			this.Item.AssignFrom( new Sybase.PowerBuilder.PBBoundedStringArray(new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[2]{1, 3}) , new Sybase.PowerBuilder.PBString[3] { new PBString("鲜花店"),new PBString("龙港店"),new PBString("全部")} ));
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="ddlb_1";
			this.OnInitialUpdate();
		}
		
		public c__ddlb_1() {
			_init();
		}
	}

	// Caption placed beside ddlb_1, numbered as item 5.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 1096, typeof(Sybase.PowerBuilder.PBInt), "Width", 283, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "5、商场:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_6 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(1096);
			this.Width = new PBInt(283);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("5、商场:");
			this.FocusRectangle = false;
			this.ID="st_6";
			this.OnInitialUpdate();
		}
		
		public c__st_6() {
			_init();
		}
	}

	// Default sex choice, checked at start. cb_1 maps rb_1, rb_2 and rb_3 to "M", "W" and "%"
	// respectively.
	[PBFieldInfoCollection( new object[] {"X", 827, typeof(Sybase.PowerBuilder.PBInt), "Y", 964, typeof(Sybase.PowerBuilder.PBInt), "Width", 251, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "不限", typeof(Sybase.PowerBuilder.PBString), "Checked", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__rb_3 : PBRadioButton {
		
		private void _init() {
			this.X = new PBInt(827);
			this.Y = new PBInt(964);
			this.Width = new PBInt(251);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.BackColor = 67108864;
			this.Text = new PBString("不限");
			this.Checked = new PBBoolean(true);
			this.ID="rb_3";
			this.OnInitialUpdate();
		}
		
		public c__rb_3() {
			_init();
		}
	}

	// Selecting this button makes cb_1 pass "W" as the sex argument.
	[PBFieldInfoCollection( new object[] {"X", 649, typeof(Sybase.PowerBuilder.PBInt), "Y", 964, typeof(Sybase.PowerBuilder.PBInt), "Width", 183, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "女", typeof(Sybase.PowerBuilder.PBString)} )]
	public class c__rb_2 : PBRadioButton {
		
		private void _init() {
			this.X = new PBInt(649);
			this.Y = new PBInt(964);
			this.Width = new PBInt(183);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.BackColor = 67108864;
			this.Text = new PBString("女");
			this.ID="rb_2";
			this.OnInitialUpdate();
		}
		
		public c__rb_2() {
			_init();
		}
	}

	// Selecting this button makes cb_1 pass "M" as the sex argument.
	[PBFieldInfoCollection( new object[] {"X", 489, typeof(Sybase.PowerBuilder.PBInt), "Y", 964, typeof(Sybase.PowerBuilder.PBInt), "Width", 165, typeof(Sybase.PowerBuilder.PBInt), "Height", 80, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "男", typeof(Sybase.PowerBuilder.PBString)} )]
	public class c__rb_1 : PBRadioButton {
		
		private void _init() {
			this.X = new PBInt(489);
			this.Y = new PBInt(964);
			this.Width = new PBInt(165);
			this.Height = new PBInt(80);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.BackColor = 67108864;
			this.Text = new PBString("男");
			this.ID="rb_1";
			this.OnInitialUpdate();
		}
		
		public c__rb_1() {
			_init();
		}
	}

	// Caption for the three sex radio buttons, numbered as item 4.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 972, typeof(Sybase.PowerBuilder.PBInt), "Width", 430, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "4、会员性别:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_5 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(972);
			this.Width = new PBInt(430);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("4、会员性别:");
			this.FocusRectangle = false;
			this.ID="st_5";
			this.OnInitialUpdate();
		}
		
		public c__st_5() {
			_init();
		}
	}

	// Minimum spending amount. cb_1 accepts it only if IsNumber does, and passes Double of the
	// text as the fourth retrieval argument of dw_temp.
	[PBFieldInfoCollection( new object[] {"X", 649, typeof(Sybase.PowerBuilder.PBInt), "Y", 836, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 92, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong)} )]
	public class c__sle_2 : PBSingleLineEdit {
		
		private void _init() {
			this.X = new PBInt(649);
			this.Y = new PBInt(836);
			this.Width = new PBInt(402);
			this.Height = new PBInt(92);
			this.TabOrder = new PBInt(30);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="sle_2";
			this.OnInitialUpdate();
		}
		
		public c__sle_2() {
			_init();
		}
	}

	// Caption placed beside sle_2, numbered as item 3.
	[PBFieldInfoCollection( new object[] {"X", 64, typeof(Sybase.PowerBuilder.PBInt), "Y", 852, typeof(Sybase.PowerBuilder.PBInt), "Width", 576, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "3、最低消费金额:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_4 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(64);
			this.Y = new PBInt(852);
			this.Width = new PBInt(576);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("3、最低消费金额:");
			this.FocusRectangle = false;
			this.ID="st_4";
			this.OnInitialUpdate();
		}
		
		public c__st_4() {
			_init();
		}
	}

	// End of the date range. cb_1 reads it with GetValue and turns it into a yyyymmdd number.
	// MinDate and MaxDate bound what can be picked, and Value sets a fixed initial date and time.
	[PBFieldInfoCollection( new object[] {"X", 645, typeof(Sybase.PowerBuilder.PBInt), "Y", 684, typeof(Sybase.PowerBuilder.PBInt), "Width", 407, typeof(Sybase.PowerBuilder.PBInt), "Height", 100, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), "Border", true, typeof(Sybase.PowerBuilder.PBBoolean), "MaxDate", null, null, "MinDate", null, null, "Value", null, null, "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "CalendarFontWeight", 400, typeof(Sybase.PowerBuilder.PBInt), "TodaySection", true, typeof(Sybase.PowerBuilder.PBBoolean), "TodayCircle", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dp_2 : PBDatePicker {
		
		private void _init() {
			this.X = new PBInt(645);
			this.Y = new PBInt(684);
			this.Width = new PBInt(407);
			this.Height = new PBInt(100);
			this.TabOrder = new PBInt(40);
			this.Border = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.MaxDate = PBSystemFunctions.Date(new PBString("2999-12-31"));
			this.MinDate = PBSystemFunctions.Date(new PBString("1800-01-01"));
			this.Value = PBSystemFunctions.DateTime(PBSystemFunctions.Date(new PBString("2009-12-16")), PBSystemFunctions.Time(new PBString("15:24:30.000000")));
			this.TextSize = new PBInt(-10);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.CalendarFontWeight = new PBInt(400);
			this.TodaySection = new PBBoolean(true);
			this.TodayCircle = new PBBoolean(true);
			this.ID="dp_2";
			this.OnInitialUpdate();
		}
		
		public c__dp_2() {
			_init();
		}
	}

	// Separator text placed between dp_1 and dp_2.
	[PBFieldInfoCollection( new object[] {"X", 512, typeof(Sybase.PowerBuilder.PBInt), "Y", 704, typeof(Sybase.PowerBuilder.PBInt), "Width", 91, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "至", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_3 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(512);
			this.Y = new PBInt(704);
			this.Width = new PBInt(91);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = new PBString("至");
			this.FocusRectangle = false;
			this.ID="st_3";
			this.OnInitialUpdate();
		}
		
		public c__st_3() {
			_init();
		}
	}

	// Start of the date range, read by cb_1 the same way as dp_2. It is set up with the same
	// bounds and initial value.
	[PBFieldInfoCollection( new object[] {"X", 69, typeof(Sybase.PowerBuilder.PBInt), "Y", 688, typeof(Sybase.PowerBuilder.PBInt), "Width", 407, typeof(Sybase.PowerBuilder.PBInt), "Height", 100, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "Border", true, typeof(Sybase.PowerBuilder.PBBoolean), "MaxDate", null, null, "MinDate", null, null, "Value", null, null, "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "CalendarFontWeight", 400, typeof(Sybase.PowerBuilder.PBInt), "TodaySection", true, typeof(Sybase.PowerBuilder.PBBoolean), "TodayCircle", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dp_1 : PBDatePicker {
		
		private void _init() {
			this.X = new PBInt(69);
			this.Y = new PBInt(688);
			this.Width = new PBInt(407);
			this.Height = new PBInt(100);
			this.TabOrder = new PBInt(30);
			this.Border = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.MaxDate = PBSystemFunctions.Date(new PBString("2999-12-31"));
			this.MinDate = PBSystemFunctions.Date(new PBString("1800-01-01"));
			this.Value = PBSystemFunctions.DateTime(PBSystemFunctions.Date(new PBString("2009-12-16")), PBSystemFunctions.Time(new PBString("15:24:30.000000")));
			this.TextSize = new PBInt(-10);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.CalendarFontWeight = new PBInt(400);
			this.TodaySection = new PBBoolean(true);
			this.TodayCircle = new PBBoolean(true);
			this.ID="dp_1";
			this.OnInitialUpdate();
		}
		
		public c__dp_1() {
			_init();
		}
	}

	// Caption placed above the two date pickers, numbered as item 2.
	[PBFieldInfoCollection( new object[] {"X", 73, typeof(Sybase.PowerBuilder.PBInt), "Y", 596, typeof(Sybase.PowerBuilder.PBInt), "Width", 576, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "2、请选择时间段:", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_2 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(73);
			this.Y = new PBInt(596);
			this.Width = new PBInt(576);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("2、请选择时间段:");
			this.FocusRectangle = false;
			this.ID="st_2";
			this.OnInitialUpdate();
		}
		
		public c__st_2() {
			_init();
		}
	}

	// Department codes, separated by commas. cb_1 refuses to run when this field is empty and
	// splits it into arry, the first retrieval argument of dw_temp. cbx_2 can fill or clear it.
	[PBFieldInfoCollection( new object[] {"X", 73, typeof(Sybase.PowerBuilder.PBInt), "Y", 456, typeof(Sybase.PowerBuilder.PBInt), "Width", 992, typeof(Sybase.PowerBuilder.PBInt), "Height", 104, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong)} )]
	public class c__sle_1 : PBSingleLineEdit {
		
		private void _init() {
			this.X = new PBInt(73);
			this.Y = new PBInt(456);
			this.Width = new PBInt(992);
			this.Height = new PBInt(104);
			this.TabOrder = new PBInt(20);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="sle_1";
			this.OnInitialUpdate();
		}
		
		public c__sle_1() {
			_init();
		}
	}

	// Caption above sle_1 that asks for comma-separated codes, numbered as item 1.
	[PBFieldInfoCollection( new object[] {"X", 64, typeof(Sybase.PowerBuilder.PBInt), "Y", 284, typeof(Sybase.PowerBuilder.PBInt), "Width", 1051, typeof(Sybase.PowerBuilder.PBInt), "Height", 64, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 255, typeof(Sybase.PowerBuilder.PBInt), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "1、消费部门编号(请用逗号分隔):", typeof(Sybase.PowerBuilder.PBString), "FocusRectangle", false, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__st_1 : PBStaticText {
		
		private void _init() {
			this.X = new PBInt(64);
			this.Y = new PBInt(284);
			this.Width = new PBInt(1051);
			this.Height = new PBInt(64);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 255;
			this.BackColor = 67108864;
			this.Text = new PBString("1、消费部门编号(请用逗号分隔):");
			this.FocusRectangle = false;
			this.ID="st_1";
			this.OnInitialUpdate();
		}
		
		public c__st_1() {
			_init();
		}
	}

	// Start button; its clicked event performs the whole extraction.
	[PBFieldInfoCollection( new object[] {"X", 59, typeof(Sybase.PowerBuilder.PBInt), "Y", 1984, typeof(Sybase.PowerBuilder.PBInt), "Width", 402, typeof(Sybase.PowerBuilder.PBInt), "Height", 112, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "Text", "开始抽数", typeof(Sybase.PowerBuilder.PBString), "FlatStyle", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__cb_1 : PBCommandButton {
		
		// Runs the extraction in stages. It splits mle_1 and sle_1 on commas, checks the inputs,
		// and retrieves spending rows for the chosen store or stores into dw_1. It then looks up
		// phone numbers for dw_1's card numbers through dw_hm1 into dw_hm, keeps 11-character
		// numbers, sorts, and optionally removes adjacent duplicates. Finally it enables cb_2.
		// dw_1 and dw_hm are reset before they are rebuilt, so each click starts from empty lists.
		[PBEvent("clicked")]
		[ PBEventToken(PBEventTokens.pbm_bnclicked) ]
		public override PBLong clicked() {
			// Unbounded string arrays grow through Extend as the loops write past their current
			// end.
			PBUnboundedStringArray lstr_line = new Sybase.PowerBuilder.PBUnboundedStringArray(PBString.DefaultValue);
			PBString ls_hm = PBString.DefaultValue;
			PBBoolean lb_line = new PBBoolean(true);
			// ll_row is the element index in both split loops and the row counter in the batch
			// loops further down, so each use sets it afresh.
			PBLong ll_row = new PBInt(1);
			
			PBLong ll_start = PBLong.DefaultValue;
			PBLong ll_end = PBLong.DefaultValue;
			PBUnboundedStringArray arry = new Sybase.PowerBuilder.PBUnboundedStringArray(PBString.DefaultValue);
			PBDateTime valDateTime = PBDateTime.DefaultValue;
			// arry0 is never written and serves as an empty value to reset dynamicArray.
			PBUnboundedStringArray arry0 = new Sybase.PowerBuilder.PBUnboundedStringArray(PBString.DefaultValue);
			PBString ls_sex = PBString.DefaultValue;
			PBUnboundedStringArray dynamicArray = new Sybase.PowerBuilder.PBUnboundedStringArray(PBString.DefaultValue);
			PBInt pagenum = PBInt.DefaultValue;
			PBInt pagemod = PBInt.DefaultValue;
			PBString ls_val = PBString.DefaultValue;
			PBString ls_find = PBString.DefaultValue;
			PBInt li_rtn = PBInt.DefaultValue;
			PBLong ll_count = PBLong.DefaultValue;
			((c__w_tabtest)this.Parent).st_mess.Text = new PBString("");
			// ls_hm is a working copy that the split loop consumes; mle_1 itself is not changed.
			ls_hm = ((c__w_tabtest)this.Parent).mle_1.Text;
			// Splits ls_hm at each comma. The text before the first comma becomes the next
			// element, and the text after it is kept for the next pass. For "130,131": Pos is 4,
			// Mid(1, 3) gives "130", and Mid(5, 7-4) leaves "131". The piece after the last comma
			// is stored as the final element even when it is empty, so "130,131," gives "130",
			// "131" and "".
			for(;;){
				if(PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)).GT( new PBInt(0) )){
					lstr_line[lstr_line.Extend( ll_row)] = PBSystemFunctions.Mid(ls_hm, new PBLong(1), PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)) - new PBInt(1));
					ls_hm = PBSystemFunctions.Mid(ls_hm, PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)) + new PBInt(1), PBSystemFunctions.Len(ls_hm) - PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)));
				}else{
					lstr_line[lstr_line.Extend( ll_row)] = ls_hm;
					lb_line = new PBBoolean(false);
				}
				// ll_row advances after each stored element, so the next pass writes one slot
				// further.
				ll_row += new PBInt(1);
				if(!lb_line){
					break;
				}
			}
			// The checks run after the mle_1 split, so an early return discards only that work.
			// Each message tells the user which input to supply.
			if(((c__w_tabtest)this.Parent).sle_1.Text==new PBString("")){
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("请输入部门编号！如:020,021"));
				return new PBLong(0);
			}
			// Text that IsNumber rejects stops the run. Past this check, Double of the same text
			// is the minimum amount.
			if(!PBSystemFunctions.IsNumber(((c__w_tabtest)this.Parent).sle_2.Text)){
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("请输入最低消费金额！"));
				return new PBLong(0);
			}
			// An empty store choice stops the run. A non-empty text other than the three items
			// passes this check but matches no branch below, which leaves dw_1 empty.
			if(((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("")){
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("请选择商场！如:020,021"));
				return new PBLong(0);
			}
			// Same comma split as above, now applied to the department codes to produce arry. For
			// example, "020,021" gives "020" and "021".
			ls_hm = ((c__w_tabtest)this.Parent).sle_1.Text;
			ll_row = new PBInt(1);
			lb_line = new PBBoolean(true);
			for(;;){
				if(PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)).GT( new PBInt(0) )){
					arry[arry.Extend( ll_row)] = PBSystemFunctions.Mid(ls_hm, new PBLong(1), PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)) - new PBInt(1));
					ls_hm = PBSystemFunctions.Mid(ls_hm, PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)) + new PBInt(1), PBSystemFunctions.Len(ls_hm) - PBSystemFunctions.Pos(ls_hm, new PBString(","), new PBLong(1)));
				}else{
					arry[arry.Extend( ll_row)] = ls_hm;
					lb_line = new PBBoolean(false);
				}
				ll_row += new PBInt(1);
				if(!lb_line){
					break;
				}
			}
			((c__w_tabtest)this.Parent).dp_1.GetValue(ref valDateTime);
			// Formatting as yyyymmdd and converting with Long gives a number that grows with the
			// date. For example, year Y, month 3, day 5 gives Y*10000 + 305. ll_start and ll_end
			// are the second and third retrieval arguments.
			ll_start = PBSystemFunctions.Long(PBSystemFunctions.String(valDateTime, new PBString("yyyymmdd")));
			((c__w_tabtest)this.Parent).dp_2.GetValue(ref valDateTime);
			ll_end = PBSystemFunctions.Long(PBSystemFunctions.String(valDateTime, new PBString("yyyymmdd")));
			((c__w_tabtest)this.Parent).dw_1.Reset();
			// For each store, dw_temp is bound to that store's transaction: lgback for 龙港店 and
			// back for 鲜花店. It retrieves with department codes, date range and minimum amount,
			// then copies every row into dw_1 before row 1. "全部" does both in turn, so dw_1 ends
			// up holding rows from the two transactions.
			ls_val = ((c__w_tabtest)this.Parent).ddlb_1.Text;
			if(ls_val==new PBString("龙港店")){
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在分析龙港店消费数据...");
				((c__w_tabtest)this.Parent).dw_temp.SetTransObject(c__computer.GetCurrentApplication().lgback);
				((c__w_tabtest)this.Parent).dw_temp.Retrieve(arry, ll_start, ll_end, PBSystemFunctions.Double(((c__w_tabtest)this.Parent).sle_2.Text));
				((c__w_tabtest)this.Parent).dw_temp.RowsCopy(1,((c__w_tabtest)this.Parent).dw_temp.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_1,1, new PBDWBufferValue(PBDWBuffer.Primary));
			}else if(ls_val==new PBString("鲜花店")){
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在分析鲜花店消费数据...");
				((c__w_tabtest)this.Parent).dw_temp.SetTransObject(c__computer.GetCurrentApplication().back);
				((c__w_tabtest)this.Parent).dw_temp.Retrieve(arry, ll_start, ll_end, PBSystemFunctions.Double(((c__w_tabtest)this.Parent).sle_2.Text));
				((c__w_tabtest)this.Parent).dw_temp.RowsCopy(1,((c__w_tabtest)this.Parent).dw_temp.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_1,1, new PBDWBufferValue(PBDWBuffer.Primary));
			}else if(ls_val==new PBString("全部")){
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在分析龙港店消费数据...");
				((c__w_tabtest)this.Parent).dw_temp.SetTransObject(c__computer.GetCurrentApplication().lgback);
				((c__w_tabtest)this.Parent).dw_temp.Retrieve(arry, ll_start, ll_end, PBSystemFunctions.Double(((c__w_tabtest)this.Parent).sle_2.Text));
				((c__w_tabtest)this.Parent).dw_temp.RowsCopy(1,((c__w_tabtest)this.Parent).dw_temp.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_1,1, new PBDWBufferValue(PBDWBuffer.Primary));
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在分析鲜花店消费数据...");
				((c__w_tabtest)this.Parent).dw_temp.SetTransObject(c__computer.GetCurrentApplication().back);
				((c__w_tabtest)this.Parent).dw_temp.Retrieve(arry, ll_start, ll_end, PBSystemFunctions.Double(((c__w_tabtest)this.Parent).sle_2.Text));
				((c__w_tabtest)this.Parent).dw_temp.RowsCopy(1,((c__w_tabtest)this.Parent).dw_temp.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_1,1, new PBDWBufferValue(PBDWBuffer.Primary));
			}
			// The three radio buttons share one parent, so one of them is normally checked. The
			// chosen value becomes the second retrieval argument of dw_hm1. If none is checked,
			// ls_sex keeps its default value.
			if(((c__w_tabtest)this.Parent).rb_1.Checked){
				ls_sex = new PBString("M");
			}
			if(((c__w_tabtest)this.Parent).rb_2.Checked){
				ls_sex = new PBString("W");
			}
			if(((c__w_tabtest)this.Parent).rb_3.Checked){
				ls_sex = new PBString("%");
			}
			((c__w_tabtest)this.Parent).dw_hm.Reset();
			// & binds tighter than |, so this condition reads (龙港店 and cbx_1 checked) or 全部 or
			// 鲜花店. The pass for card numbers starting 02338311 therefore always runs for 鲜花店 and
			// 全部, and runs for 龙港店 only when cbx_1 is checked. These operators do not
			// short-circuit, so every comparison is evaluated.
			if(((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("龙港店")&((c__w_tabtest)this.Parent).cbx_1.Checked|((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("全部")|((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("鲜花店")){
				((c__w_tabtest)this.Parent).dw_1.SetFilter(new PBString("vipconshist_vipcardno like '02338311%'"));
				((c__w_tabtest)this.Parent).dw_1.Filter();
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在提取鲜花店档案数据...");
				// Card numbers are sent to dw_hm1 at most 500 per retrieval. With 1234 filtered
				// rows, pagenum is 2 and pagemod is 234. The full pages read rows 1-500 and
				// 501-1000, and the remainder reads rows 1001-1234. With 500 rows or fewer, the
				// else branch sends them all at once.
				if( (((c__w_tabtest)this.Parent).dw_1.RowCount()).GT( new PBInt(500) )){
					pagenum = PBSystemFunctions.Int( (((c__w_tabtest)this.Parent).dw_1.RowCount())/((PBDouble)( new PBInt(500) )));
					pagemod = (PBInt)PBSystemFunctions.Mod( (((c__w_tabtest)this.Parent).dw_1.RowCount()), ((PBDouble)( new PBInt(500) )));
					for(ll_count = new PBInt(1);ll_count.LE( pagenum );ll_count+=1){
						// Assigning the empty arry0 clears dynamicArray, so a batch never carries
						// card numbers over from the previous one.
						dynamicArray.AssignFrom( arry0);
						for(ll_row=new PBInt(1);ll_row.LE( new PBInt(500) );ll_row+=1){
							// (ll_count-1)*500 is the offset of the page. On page 2 the first read
							// is row 1 + 500 = 501.
							dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row+(ll_count-new PBInt(1))*new PBInt(500), new PBString("vipconshist_vipcardno"));
						}
						((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().back);
						((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
						((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));
					}
					// This block runs only when the count is not a multiple of 500. With 1000
					// rows, pagemod is 0 and the two full pages cover everything.
					if(pagemod.GT( new PBInt(0) )){
						dynamicArray.AssignFrom( arry0);
						for(ll_row=new PBInt(1);ll_row.LE( pagemod );ll_row+=1){
							// After the for loop, ll_count is one past pagenum. That makes
							// (ll_count-1)*500 the offset of the first row after the full pages.
							dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row+(ll_count-new PBInt(1))*new PBInt(500), new PBString("vipconshist_vipcardno"));
						}
						((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().back);
						((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
						((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));
					}
				}else{
					// With 500 rows or fewer, one batch holds every filtered card number. With
					// zero rows, the array stays empty and is still passed to Retrieve.
					dynamicArray.AssignFrom( arry0);
					for(ll_row=new PBInt(1);ll_row.LE(((c__w_tabtest)this.Parent).dw_1.RowCount());ll_row+=1){
						dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row, new PBString("vipconshist_vipcardno"));
					}
					((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().back);
					((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
					((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));					
				}
			}
			// Mirror of the block above for card numbers starting 02338312, looked up through
			// lgback. It always runs for 龙港店 and 全部, and runs for 鲜花店 only when cbx_1 is checked.
			// SetFilter replaces the earlier prefix expression before Filter is applied again.
			if(((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("鲜花店")&((c__w_tabtest)this.Parent).cbx_1.Checked|((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("全部")|((c__w_tabtest)this.Parent).ddlb_1.Text==new PBString("龙港店")){
				((c__w_tabtest)this.Parent).dw_1.SetFilter(new PBString("vipconshist_vipcardno like '02338312%'"));
				((c__w_tabtest)this.Parent).dw_1.Filter();
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在提取龙港店档案数据...");
				// Same 500-per-batch paging as the first block. Only the filter prefix and the
				// transaction bound to dw_hm1 differ.
				if( (((c__w_tabtest)this.Parent).dw_1.RowCount()).GT( new PBInt(500) )){
					pagenum = PBSystemFunctions.Int( (((c__w_tabtest)this.Parent).dw_1.RowCount())/((PBDouble)( new PBInt(500) )));
					pagemod = (PBInt)PBSystemFunctions.Mod( (((c__w_tabtest)this.Parent).dw_1.RowCount()), ((PBDouble)( new PBInt(500) )));
					for(ll_count = new PBInt(1);ll_count.LE( pagenum );ll_count+=1){
						dynamicArray.AssignFrom( arry0);
						for(ll_row=new PBInt(1);ll_row.LE( new PBInt(500) );ll_row+=1){
							dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row+(ll_count-new PBInt(1))*new PBInt(500), new PBString("vipconshist_vipcardno"));
						}
						((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().lgback);
						((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
						((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));
					}
					if(pagemod.GT( new PBInt(0) )){
						dynamicArray.AssignFrom( arry0);
						for(ll_row=new PBInt(1);ll_row.LE( pagemod );ll_row+=1){
							dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row+(ll_count-new PBInt(1))*new PBInt(500), new PBString("vipconshist_vipcardno"));
						}
						((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().lgback);
						((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
						((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));
					}
				}else{
					// With 500 rows or fewer, the whole filtered list goes in one retrieval
					// through lgback.
					dynamicArray.AssignFrom( arry0);
					for(ll_row=new PBInt(1);ll_row.LE(((c__w_tabtest)this.Parent).dw_1.RowCount());ll_row+=1){
						dynamicArray[dynamicArray.Extend( ll_row)] = ((c__w_tabtest)this.Parent).dw_1.GetItemString(ll_row, new PBString("vipconshist_vipcardno"));
					}
					((c__w_tabtest)this.Parent).dw_hm1.SetTransObject(c__computer.GetCurrentApplication().lgback);
					((c__w_tabtest)this.Parent).dw_hm1.Retrieve(dynamicArray, ls_sex, lstr_line);
					((c__w_tabtest)this.Parent).dw_hm1.RowsCopy(1,((c__w_tabtest)this.Parent).dw_hm1.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary),((c__w_tabtest)this.Parent).dw_hm,1, new PBDWBufferValue(PBDWBuffer.Primary));					
				}
			}
			// Keeps only rows whose hometel is exactly 11 characters long. Sort then applies the
			// sort criteria dw_hm already has. The duplicate pass below compares neighbours only,
			// so it relies on equal numbers being adjacent after this sort.
			ls_val = new PBString("len(hometel)=11 ");
			((c__w_tabtest)this.Parent).dw_hm.SetFilter(ls_val);
			((c__w_tabtest)this.Parent).dw_hm.Filter();
			((c__w_tabtest)this.Parent).dw_hm.Sort();

			// Removes duplicates by comparing each row with the next one. After a deletion,
			// ll_count steps back one so the same row is compared with its new neighbour, and the
			// limit is re-read each pass as RowCount shrinks. Example: A, A, A, B loses row 2
			// twice and becomes A, B. Then A is compared with B, ll_count reaches 2, and 2 < 2
			// ends the loop.
			if(((c__w_tabtest)this.Parent).cbx_3.Checked){
				((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在清除重复号码...");
				((c__w_tabtest)this.Parent).hpb_1.Visible = new PBBoolean(true);
				((c__w_tabtest)this.Parent).hpb_1.MinPosition=(PBUInt)new PBInt(0);
				((c__w_tabtest)this.Parent).hpb_1.Position=(PBUInt)new PBInt(0);
				((c__w_tabtest)this.Parent).hpb_1.SetStep = new PBInt(1);
				for(ll_count = new PBInt(1);ll_count.LT(((c__w_tabtest)this.Parent).dw_hm.RowCount());ll_count+=1){
					// Yield keeps the window responsive during the pass. MaxPosition is refreshed
					// each time because deletions lower the row count.
					Sybase.PowerBuilder.Web.PBSystemFunctions.Yield();
					((c__w_tabtest)this.Parent).hpb_1.MaxPosition=(PBUInt)((c__w_tabtest)this.Parent).dw_hm.RowCount();
					((c__w_tabtest)this.Parent).hpb_1.Position=(PBUInt)ll_count;
					// li_rtn is reset here but not read again inside this loop.
					li_rtn = new PBInt(0);
					ls_val = new PBString("");
					ls_val = ((c__w_tabtest)this.Parent).dw_hm.GetItemString(ll_count, new PBString("hometel"));
					((c__w_tabtest)this.Parent).st_mess.Text = new PBString("正在清除重复号码...")+ls_val;
					// ll_row is always a valid row here, because the loop condition keeps ll_count
					// below RowCount.
					ll_row = ll_count+new PBInt(1);
					((c__w_tabtest)this.Parent).st_10.Text = PBSystemFunctions.String(ll_count);
					ls_find = new PBString("");
					ls_find = ((c__w_tabtest)this.Parent).dw_hm.GetItemString(ll_row, new PBString("hometel"));
					if(ls_find==ls_val){
						((c__w_tabtest)this.Parent).dw_hm.DeleteRow(ll_row);
						ll_count -= new PBInt(1);
					}
				}
				((c__w_tabtest)this.Parent).hpb_1.Visible = new PBBoolean(false);
			}

			((c__w_tabtest)this.Parent).st_mess.Text = new PBString("");
			((c__w_tabtest)this.Parent).cb_2.Enabled = new PBBoolean(true);
			return new PBLong(0);
		}
		
		private void _init() {
			this.X = new PBInt(59);
			this.Y = new PBInt(1984);
			this.Width = new PBInt(402);
			this.Height = new PBInt(112);
			this.TabOrder = new PBInt(30);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.Text = new PBString("开始抽数");
			this.FlatStyle = new PBBoolean(true);
			this.ID="cb_1";
			// Routes the control's click to the clicked override above. cb_2, cb_3 and cbx_2 wire
			// their clicked events the same way in their own _init.
			this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}
		
		public c__cb_1() {
			_init();
		}
	}

	// Hidden per-store buffer on dw_viphm_dept1. cb_1 rebinds it to lgback or back before each
	// retrieve and copies its rows into dw_1.
	[PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "X", 1925, typeof(Sybase.PowerBuilder.PBInt), "Y", 564, typeof(Sybase.PowerBuilder.PBInt), "Width", 686, typeof(Sybase.PowerBuilder.PBInt), "Height", 400, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "dw_viphm_dept1", typeof(Sybase.PowerBuilder.PBString), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dw_temp : PBDataWindow {
		
		private void _init() {
			this.Visible = new PBBoolean(false);
			this.X = new PBInt(1925);
			this.Y = new PBInt(564);
			this.Width = new PBInt(686);
			this.Height = new PBInt(400);
			this.TabOrder = new PBInt(20);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_viphm_dept1");
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="dw_temp";
			this.OnInitialUpdate();
		}
		
		public c__dw_temp() {
			_init();
		}
	}

	// Hidden accumulator on the same dw_viphm_dept1 object as dw_temp, so rows copied across keep
	// the same columns. cb_1 filters it by card-number prefix and reads vipconshist_vipcardno from
	// the rows that remain.
	[PBFieldInfoCollection( new object[] {"Visible", false, typeof(Sybase.PowerBuilder.PBBoolean), "X", 1189, typeof(Sybase.PowerBuilder.PBInt), "Y", 252, typeof(Sybase.PowerBuilder.PBInt), "Width", 1591, typeof(Sybase.PowerBuilder.PBInt), "Height", 1244, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 10, typeof(Sybase.PowerBuilder.PBInt), "Title", "none", typeof(Sybase.PowerBuilder.PBString), "DataObject", "dw_viphm_dept1", typeof(Sybase.PowerBuilder.PBString), "HScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), "LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)} )]
	public class c__dw_1 : PBDataWindow {
		
		private void _init() {
			this.Visible = new PBBoolean(false);
			this.X = new PBInt(1189);
			this.Y = new PBInt(252);
			this.Width = new PBInt(1591);
			this.Height = new PBInt(1244);
			this.TabOrder = new PBInt(10);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_viphm_dept1");
			this.HScrollBar = new PBBoolean(true);
			this.VScrollBar = new PBBoolean(true);
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID="dw_1";
			this.OnInitialUpdate();
		}
		
		public c__dw_1() {
			_init();
		}
	}

	// Frame titled "筛选条件" that surrounds the numbered filter inputs on the left of the window. It
	// has no script of its own.
	[PBFieldInfoCollection( new object[] {"X", 27, typeof(Sybase.PowerBuilder.PBInt), "Y", 216, typeof(Sybase.PowerBuilder.PBInt), "Width", 1371, typeof(Sybase.PowerBuilder.PBInt), "Height", 1912, typeof(Sybase.PowerBuilder.PBInt), "TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), "TextSize", -10, typeof(Sybase.PowerBuilder.PBInt), "Weight", 400, typeof(Sybase.PowerBuilder.PBInt), "FaceName", "Arial", typeof(Sybase.PowerBuilder.PBString), "TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), "BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong), "Text", "筛选条件", typeof(Sybase.PowerBuilder.PBString)} )]
	public class c__gb_1 : PBGroupBox {
		
		private void _init() {
			this.X = new PBInt(27);
			this.Y = new PBInt(216);
			this.Width = new PBInt(1371);
			this.Height = new PBInt(1912);
			this.TabOrder = new PBInt(20);
			this.TextSize = new PBInt(-10);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Arial");
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = new PBString("筛选条件");
			this.ID="gb_1";
			this.OnInitialUpdate();
		}
		
		public c__gb_1() {
			_init();
		}
	}
	

}
