/*
 * A window that shows a data window filled from a text file when the window opens. Two buttons
 * pass that data window to the global gf_filsort function, one with "sort" and one with "filter".
 * Pressing F3 inside the data window opens w_dwfun with the data window as its parameter. The
 * create event builds the three controls and registers them with the window, and the destroy event
 * releases them.
 */
using System;
using System.Runtime.CompilerServices;
using System.ComponentModel;

using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;
using computer;

//TypeName: w_demo_filter
[PBFieldInfoCollectionAttribute(new object[] { "Width", 2525, typeof(PBInt), "Height", 1408, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "Untitled", typeof(PBString), "ControlMenu", true, typeof(PBBoolean), "MinBox", true, typeof(PBBoolean), "MaxBox", true, typeof(PBBoolean), "Resizable", true, typeof(PBBoolean), "BackColor", 67108864, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean) })]
[PBGroupAttribute("w_demo_filter", PBGroupType.Window, @"c:\311\filter.pbl", null)]
public partial class c__w_demo_filter : PBWindow { 

   //Nested Type Declarations...
   [PBFieldInfoCollectionAttribute(new object[] { "X", 558, typeof(PBInt), "Y", 1132, typeof(PBInt), "Width", 402, typeof(PBInt), "Height", 84, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "排序", typeof(PBString) })]
	public class c__cb_2 : PBCommandButton{

		[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked(){
			// Casts Parent to this window type to reach its dw_1 field, so this button only works
			// when hosted on c__w_demo_filter. The "sort" string selects the mode inside
			// gf_filsort.
			c__gf_filsort.gf_filsort(((c__w_demo_filter)Parent).dw_1, new PBString("sort"));
			return new PBLong(0);
		}


		//{{Begin  Controls Creation

		private void _init()
		{
			X = new PBInt(558);
			Y = new PBInt(1132);
			Width = new PBInt(402);
			Height = new PBInt(84);
			TabOrder = new PBInt(30);

			// A negative TextSize is read by PowerBuilder as a size in points, here 9 points,
			// rather than pixels.
			base.TextSize = new PBInt(-9);
			base.Weight = new PBInt(400);
			base.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName = new PBString("宋体");
			Text = new PBString("排序");
			base.ID = "cb_2";
			// Hooks clicked to the button's click event so that a click runs the gf_filsort call
			// above.
			base.ClickedEvent+=new PBM_EventHandler (clicked);
			// Runs after every property is assigned, so the control starts with its final layout,
			// font and ID.
			OnInitialUpdate();
		}

		public c__cb_2(){
			_init();
		}
		//}}End  Controls Creation

	} // End of inner type: c__cb_2


   //Nested Type Declarations...
   [PBFieldInfoCollectionAttribute(new object[] { "X", 128, typeof(PBInt), "Y", 1132, typeof(PBInt), "Width", 402, typeof(PBInt), "Height", 84, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "过滤", typeof(PBString) })]
	public class c__cb_1 : PBCommandButton{

		[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked(){
			// Same call as the sort button, but "filter" selects gf_filsort's filter mode on the
			// shared dw_1.
			c__gf_filsort.gf_filsort(((c__w_demo_filter)Parent).dw_1, new PBString("filter"));
			return new PBLong(0);
		}


		//{{Begin  Controls Creation

		private void _init()
		{
			X = new PBInt(128);
			Y = new PBInt(1132);
			Width = new PBInt(402);
			Height = new PBInt(84);
			TabOrder = new PBInt(20);

			base.TextSize = new PBInt(-9);
			base.Weight = new PBInt(400);
			base.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			base.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			base.FaceName = new PBString("宋体");
			Text = new PBString("过滤");
			base.ID = "cb_1";
			base.ClickedEvent+=new PBM_EventHandler (clicked);
			OnInitialUpdate();
		}

		public c__cb_1(){
			_init();
		}
		//}}End  Controls Creation

	} // End of inner type: c__cb_1


   //Nested Type Declarations...
   [PBFieldInfoCollectionAttribute(new object[] { "Width", 2382, typeof(PBInt), "Height", 1056, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "Title", "none", typeof(PBString), "DataObject", "d_demodw", typeof(PBString), "HScrollBar", true, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean) })]
	public class c__dw_1 : PBDataWindow{

		[PBEvent("ue_keydown"), PBEventToken(PBEventTokens.pbm_dwnkey)]
		public virtual PBLong ue_keydown(PBKeyCodeValue key, PBULong keyflags){
			// Only F3 has an action. Every other key falls through, and the event returns 0 either
			// way.
			if((bool)(key == new PBKeyCodeValue(PBKeyCode.KeyF3))){
				// Passes this data window as the open parameter. The ref argument lets the
				// application's w_dwfun variable hold the window that opens.
				PBSystemFunctions.OpenWithParm<c__w_dwfun>(ref c__computer.GetCurrentApplication().w_dwfun, this);
			}
			return  new PBLong(0);
		}


		//{{Begin  Controls Creation

		private void _init()
		{
			Width = new PBInt(2382);
			Height = new PBInt(1056);
			TabOrder = new PBInt(10);
			Title = new PBString("none");
			// d_demodw defines the columns that the ImportFile call in the window's open event
			// fills.
			base.DataObject = new PBString("d_demodw");
			base.HScrollBar = new PBBoolean(true);
			base.VScrollBar = new PBBoolean(true);
			base.LiveScroll = new PBBoolean(true);
			base.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			base.ID = "dw_1";
			// Routes key presses in the data window to ue_keydown.
			KeyEvent += new PBM_EventHandler_key(ue_keydown);
			OnInitialUpdate();
		}

		public c__dw_1(){
			_init();
		}
		//}}End  Controls Creation

	} // End of inner type: c__dw_1


   //Instance Variables...

   //{{Begin Controls
   public c__w_demo_filter.c__cb_2 cb_2 = null;
   public c__w_demo_filter.c__cb_1 cb_1 = null;
   public c__w_demo_filter.c__dw_1 dw_1 = null;
   //}}End  Controls

   public c__w_demo_filter(){
	_init();
   }

   #region  Window Events ...

   [PBEvent("create")]
   public override void create(){

      //{{Begin Controls Creation
		cb_2 = (c__w_demo_filter.c__cb_2)CreateInstance(this, "c__cb_2");
		cb_1 = (c__w_demo_filter.c__cb_1)CreateInstance(this, "c__cb_1");
		dw_1 = (c__w_demo_filter.c__dw_1)CreateInstance(this, "c__dw_1");
		// Registers the controls in a one-based array with bounds 1 to 3, in the order cb_2, cb_1,
		// dw_1. Adding a control means raising the upper bound and extending the list.
		Control.AssignFrom( new PBBoundedArray(typeof(PBDragObject),new PBArray.ArrayBounds( new int[]{1,3} ),new PBDragObject[]{cb_2,cb_1,dw_1}));
   }

   // Releases the three controls built in create through the current session.
   [PBEvent("destroy")]
   public override void destroy(){
    	((IPBSession)PBSession.CurrentSession).DestroyObject(cb_2);
    	((IPBSession)PBSession.CurrentSession).DestroyObject(cb_1);
    	((IPBSession)PBSession.CurrentSession).DestroyObject(dw_1);
   }

	[PBEvent("open"), PBEventToken(PBEventTokens.pbm_open)]
   public override PBLong open(){
  	  // demo.txt has no directory, so it is found relative to the current directory at run time.
  	  // The value ImportFile returns is not checked, and the event returns 0 whatever happens.
  	  dw_1.ImportFile(new PBString("demo.txt"));
      return new PBLong(0);
   }

   #endregion
  
} // End of c__w_demo_filter
