/*
 * Shows a header DataWindow and a detail DataWindow, each inside a group box that has a pair of
 * radio buttons for swapping the DataObject it displays. On open, the window binds both
 * DataWindows to the application's front transaction and calls ue_refresh, which retrieves
 * dw_head. Each change of the head's focused row then retrieves dw_main with the subclsno value
 * read from that row. rb_1 and rb_2 switch the head between dw_vdisc and dw_vdisc_2 and refresh
 * it; rb_3 and rb_4 switch the detail between dw_vdisc_3 and dw_vdisc_4 and re-retrieve it for the
 * head's current row. resize lays everything out again from the workspace size.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;



[PBGroup("dw_subdisc", PBGroupType.Window, "c:\\311\\311.pbl", null)]
public partial class c__dw_subdisc : c__w_basewin_base2
{
	/// <summary>
	/// Re-typed accessor over the base field, so callers here reach rowfocuschanged and the other
	/// members of the nested c__dw_head. The cast throws if the base field holds a control of
	/// another non-null type.
	/// </summary>
	public new c__dw_head dw_head
	{
		get
		{
			return (c__dw_head) base.dw_head;
		}
		set
		{
			base.dw_head = value;
		}
	}
	/// <summary>
	/// Re-typed accessor over the base dw_main field, cast to the nested c__dw_main. Assigning
	/// through it stores into the base field.
	/// </summary>
	public new c__dw_main dw_main
	{
		get
		{
			return (c__dw_main) base.dw_main;
		}
		set
		{
			base.dw_main = value;
		}
	}
	/// <summary>
	/// Re-typed accessor over the base st_title field, cast to the nested c__st_title.
	/// </summary>
	public new c__st_title st_title
	{
		get
		{
			return (c__st_title) base.st_title;
		}
		set
		{
			base.st_title = value;
		}
	}

	[PBEvent("create")]
	public override void create ()
	{
		PBInt li_Cur = new PBInt();

		// base.create runs first so the inherited controls are already in Control when its upper
		// bound is read. The six new controls are then appended after them rather than overwriting
		// them.
		base.create();
		this.rb_1 = (c__rb_1)this.CreateInstance(this,"c__rb_1");
		this.rb_2 = (c__rb_2)this.CreateInstance(this,"c__rb_2");
		this.rb_3 = (c__rb_3)this.CreateInstance(this,"c__rb_3");
		this.rb_4 = (c__rb_4)this.CreateInstance(this,"c__rb_4");
		this.gb_1 = (c__gb_1)this.CreateInstance(this,"c__gb_1");
		this.gb_2 = (c__gb_2)this.CreateInstance(this,"c__gb_2");
		// li_Cur is the count of controls registered so far. For example, if the base registered
		// 3, rb_1 lands at index 4 and gb_2 at index 9, because each Extend call grows the array
		// to the index being written.
		li_Cur = (PBInt)PBSystemFunctions.UpperBound((PBAny)this.Control);
		this.Control[this.Control.Extend((int)(li_Cur + 1))] = (PBAny)this.rb_1;
		this.Control[this.Control.Extend((int)(li_Cur + 2))] = (PBAny)this.rb_2;
		this.Control[this.Control.Extend((int)(li_Cur + 3))] = (PBAny)this.rb_3;
		this.Control[this.Control.Extend((int)(li_Cur + 4))] = (PBAny)this.rb_4;
		this.Control[this.Control.Extend((int)(li_Cur + 5))] = (PBAny)this.gb_1;
		this.Control[this.Control.Extend((int)(li_Cur + 6))] = (PBAny)this.gb_2;
	}

	[PBEvent("destroy")]
	public override void destroy ()
	{

		// The base is torn down first. After that, the menu is destroyed only when IsValid reports
		// it exists, and each of the six controls created in create is destroyed.
		base.destroy();
		if ( (bool)PBSystemFunctions.IsValid((PBPowerObject)this.MenuID) )
		{
			((IPBSession)PBSession.CurrentSession).DestroyObject(this.MenuID);
		}
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_1);
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_2);
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_3);
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.rb_4);
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.gb_1);
		((IPBSession)PBSession.CurrentSession).DestroyObject(this.gb_2);
	}

	[PBEventToken(PBEventTokens.pbm_size)]
	[PBEvent("resize")]
	public override PBLong resize (PBULong sizetype, PBInt newwidth, PBInt newheight)
	{
		// Every gap in the layout is a multiple of this 8-unit margin. The hard-coded positions
		// from each control's _init are replaced here whenever the window is resized.
		PBInt li_Offset = new PBInt(8);

		this.st_title.X = li_Offset;
		this.st_title.Y = li_Offset;
		// The title spans the workspace minus a margin on each side. For example, a workspace
		// width of 2560 gives 2544.
		this.st_title.Width = this.WorkSpaceWidth() - li_Offset - li_Offset;
		this.gb_1.X = li_Offset;
		// An extra 8 units are added below the title. So with the title at Y 8 and 72 high, gb_1
		// starts at 8+72+8+8 = 96.
		this.gb_1.Y = this.st_title.Y + this.st_title.Height + li_Offset + 8;
		this.gb_1.Width = this.st_title.Width - li_Offset - li_Offset;
		// The head group box has a fixed height of 1000, so only the lower group box grows or
		// shrinks with the window height.
		this.gb_1.Height = 1000;
		this.rb_1.X = this.gb_1.X + li_Offset * 2;
		this.rb_1.Y = this.gb_1.Y + li_Offset * 5;
		// rb_2 sits one margin to the right of rb_1 on the same row.
		this.rb_2.X = this.rb_1.X + this.rb_1.Width + li_Offset;
		this.rb_2.Y = this.rb_1.Y;
		this.dw_head.X = this.gb_1.X + li_Offset;
		// The head grid starts below the radio row: gb_1.Y + 8 + 8 + rb_1.Height + 24. With rb_1
		// 72 high, that is gb_1.Y + 112.
		this.dw_head.Y = this.gb_1.Y + li_Offset + 8 + this.rb_1.Height + li_Offset * 3;
		this.dw_head.Width = this.gb_1.Width - li_Offset * 5;
		// With rb_1 72 high, this gives 1000 - 8 - 72 - 8 = 912. Its width is the group width
		// minus 40, for example 2528 - 40 = 2488.
		this.dw_head.Height = this.gb_1.Height - li_Offset - this.rb_1.Height - li_Offset;
		this.gb_2.X = li_Offset;
		// The second group starts one margin plus 8 below the bottom of the fixed-height first
		// group, that is gb_1.Y + 1016.
		this.gb_2.Y = this.gb_1.Y + this.gb_1.Height + li_Offset + 8;
		this.gb_2.Width = this.st_title.Width;
		// The lower group takes all remaining workspace height down to a bottom margin of 8.
		this.gb_2.Height = this.WorkSpaceHeight() - this.gb_2.Y - li_Offset;
		this.rb_3.X = this.gb_2.X + li_Offset * 2;
		this.rb_3.Y = this.gb_2.Y + li_Offset * 5;
		// rb_4 is offset by rb_1's width, not rb_3's, so it lines up with rb_2 in the group above.
		this.rb_4.X = this.rb_3.X + this.rb_1.Width + li_Offset;
		this.rb_4.Y = this.rb_3.Y;
		this.dw_main.X = this.gb_2.X + li_Offset;
		// This mirrors the dw_head layout inside gb_2: the grid starts 40 units plus the radio
		// height below the group's top.
		this.dw_main.Y = this.gb_2.Y + li_Offset + 8 + this.rb_3.Height + li_Offset * 3;
		this.dw_main.Width = this.gb_2.Width - li_Offset * 5;
		this.dw_main.Height = this.gb_2.Height - li_Offset - this.rb_3.Height - li_Offset;
		return new PBLong(0);
	}

	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open ()
	{
		c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx"));
		// The window caption is taken from the title text as it stands at open. The radio handlers
		// later change only st_title.Text.
		this.Title = this.st_title.Text;
		// A hand pointer marks the current row of the detail grid.
		this.dw_main.SetRowFocusIndicator(new PBRowFocusIndValue(PBRowFocusInd.Hand));
		c__uf_setcurrow.uf_setcurrow(this.dw_main);
		c__uf_setcurrow.uf_setcurrow(this.dw_head);
		// Both DataWindows need a transaction object before Retrieve can run, so these calls have
		// to come before ue_refresh.
		this.dw_head.SetTransObject(c__computer.GetCurrentApplication().front);
		this.dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
		this.ue_refresh();
		return new PBLong(0);
	}

	[PBEvent("ue_refresh")]
	public override void ue_refresh ()
	{

		// Only dw_head is retrieved here. dw_main is filled afterward from dw_head's
		// rowfocuschanged, once a head row gets focus.
		base.ue_refresh();
		this.dw_head.Retrieve();
	}
	public c__rb_1 rb_1 = null;
	public c__rb_2 rb_2 = null;
	public c__rb_3 rb_3 = null;
	public c__rb_4 rb_4 = null;
	public c__gb_1 gb_1 = null;
	public c__gb_2 gb_2 = null;

	
	public c__dw_subdisc ()
	{
		this._init();
	}

	/// <summary>
	/// These attribute values match the ones _init assigns below.
	/// </summary>
	[PBFieldInfoCollection(new object[] {"Y",280,typeof(PBInt),"Height",456,typeof(PBInt),"DataObject","dw_vdisc",typeof(PBString),"HScrollBar",true,typeof(PBBoolean),"VScrollBar",true,typeof(PBBoolean)})]

	public class c__dw_head : c__w_basewin_base2.c__dw_head
	{
		[PBEvent("rowfocuschanged")]
		[PBEventToken(PBEventTokens.pbm_dwnrowchange)]
		public override PBLong rowfocuschanged (PBLong currentrow)
		{
			PBString ls_subclsno = new PBString();
			PBLong l_Rc = new PBLong();

			// The base handler runs first, but its result in l_Rc is not used. This override
			// always returns 0.
			l_Rc = base.rowfocuschanged(currentrow);
			// The column that holds subclsno depends on the loaded DataObject:
			// subclsvenref_subclsno for dw_vdisc and vdiscdetl_subclsno for dw_vdisc_2. When
			// currentrow is 0 or another DataObject is loaded, dw_main is left as it is.
			if ( (bool)(currentrow > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc") )
			{
				// The value read from the focused row is passed as the single retrieval argument
				// of dw_main.
				ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(currentrow,new PBString("subclsvenref_subclsno"));
				((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
			}
			else
			{
				if ( (bool)(currentrow > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc_2") )
				{
					ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(currentrow,new PBString("vdiscdetl_subclsno"));
					((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
				}
			}
			return new PBLong(0);
		}
		private void _init ()
		{
			this.Y = 280;
			this.Height = 456;
			this.DataObject = "dw_vdisc";
			this.HScrollBar = true;
			this.VScrollBar = true;
			this.ID = "dw_head";
			// The override is wired to the row-change event here, so it also fires when Retrieve
			// places focus on a row.
			this.RowFocusChangedEvent += new PBM_EventHandler_l(this.rowfocuschanged);
			this.OnInitialUpdate();
		}

		
		public c__dw_head ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X",9,typeof(PBInt),"Y",860,typeof(PBInt),"Height",388,typeof(PBInt),"DataObject","dw_vdisc_3",typeof(PBString)})]

	public class c__dw_main : c__w_basewin_base2.c__dw_main
	{
		private void _init ()
		{
			this.X = 9;
			this.Y = 860;
			this.Height = 388;
			// dw_vdisc_3 is the default, matching rb_3 being checked at start.
			this.DataObject = "dw_vdisc_3";
			this.ID = "dw_main";
			this.OnInitialUpdate();
		}

		
		public c__dw_main ()
		{
			this._init();
		}
	}

	public class c__st_title : c__w_basewin_base2.c__st_title
	{
		private void _init ()
		{
			this.ID = "st_title";
			this.OnInitialUpdate();
		}

		
		public c__st_title ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X",14,typeof(PBInt),"Y",188,typeof(PBInt),"Width",672,typeof(PBInt),"Height",72,typeof(PBInt),"BringToTop",true,typeof(PBBoolean),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong),"Text","查询未生效倒扣率变更单",typeof(PBString),"Checked",true,typeof(PBBoolean)})]

	public class c__rb_1 : PBRadioButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			// Acting only when Checked skips clicks that leave the button unchecked.
			if ( (bool)this.Checked )
			{
				((c__dw_subdisc)this.Parent).dw_head.DataObject = "dw_vdisc";
				((c__dw_subdisc)this.Parent).dw_head.SetTransObject(c__computer.GetCurrentApplication().front);
				((c__dw_subdisc)this.Parent).ue_refresh();
				((c__dw_subdisc)this.Parent).st_title.Text = "未生效倒扣率变更单";
			}
			return new PBLong(0);
		}
		private void _init ()
		{
			this.X = 14;
			this.Y = 188;
			this.Width = 672;
			this.Height = 72;
			this.BringToTop = true;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = "查询未生效倒扣率变更单";
			// Starts checked, matching the dw_vdisc DataObject that dw_head gets in its _init.
			this.Checked = true;
			this.ID = "rb_1";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		
		public c__rb_1 ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X",759,typeof(PBInt),"Y",184,typeof(PBInt),"Width",672,typeof(PBInt),"Height",72,typeof(PBInt),"BringToTop",true,typeof(PBBoolean),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong),"Text","查询未弹回原扣的次分类",typeof(PBString)})]

	public class c__rb_2 : PBRadioButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			if ( (bool)this.Checked )
			{
				((c__dw_subdisc)this.Parent).dw_head.DataObject = "dw_vdisc_2";
				((c__dw_subdisc)this.Parent).dw_head.SetTransObject(c__computer.GetCurrentApplication().front);
				((c__dw_subdisc)this.Parent).ue_refresh();
				((c__dw_subdisc)this.Parent).st_title.Text = "未弹回原扣次分类";
			}
			return new PBLong(0);
		}
		private void _init ()
		{
			this.X = 759;
			this.Y = 184;
			this.Width = 672;
			this.Height = 72;
			this.BringToTop = true;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = "查询未弹回原扣的次分类";
			this.ID = "rb_2";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		
		public c__rb_2 ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X",18,typeof(PBInt),"Y",788,typeof(PBInt),"Width",343,typeof(PBInt),"Height",72,typeof(PBInt),"BringToTop",true,typeof(PBBoolean),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong),"Text","临时",typeof(PBString),"Checked",true,typeof(PBBoolean)})]

	public class c__rb_3 : PBRadioButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			PBString ls_subclsno = new PBString();

			// The detail DataObject is switched and rebound first, so the retrieve below loads the
			// newly chosen layout.
			if ( (bool)this.Checked )
			{
				((c__dw_subdisc)this.Parent).dw_main.DataObject = "dw_vdisc_3";
				((c__dw_subdisc)this.Parent).dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
				// This is the same column choice as in dw_head.rowfocuschanged, but it uses
				// GetRow() instead of an event argument. If the head has no rows, dw_main stays
				// empty after the switch.
				if ( (bool)(((c__dw_subdisc)this.Parent).dw_head.RowCount() > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc") )
				{
					ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(((c__dw_subdisc)this.Parent).dw_head.GetRow(),new PBString("subclsvenref_subclsno"));
					((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
				}
				else
				{
					if ( (bool)(((c__dw_subdisc)this.Parent).dw_head.RowCount() > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc_2") )
					{
						ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(((c__dw_subdisc)this.Parent).dw_head.GetRow(),new PBString("vdiscdetl_subclsno"));
						((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
					}
				}
			}
			return new PBLong(0);
		}
		private void _init ()
		{
			this.X = 18;
			this.Y = 788;
			this.Width = 343;
			this.Height = 72;
			this.BringToTop = true;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = "临时";
			// Starts checked, matching the dw_vdisc_3 DataObject set in dw_main's _init.
			this.Checked = true;
			this.ID = "rb_3";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		
		public c__rb_3 ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X",526,typeof(PBInt),"Y",788,typeof(PBInt),"Width",343,typeof(PBInt),"Height",72,typeof(PBInt),"BringToTop",true,typeof(PBBoolean),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong),"Text","永久",typeof(PBString)})]

	public class c__rb_4 : PBRadioButton
	{
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			PBString ls_subclsno = new PBString();

			if ( (bool)this.Checked )
			{
				((c__dw_subdisc)this.Parent).dw_main.DataObject = "dw_vdisc_4";
				((c__dw_subdisc)this.Parent).dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
				if ( (bool)(((c__dw_subdisc)this.Parent).dw_head.RowCount() > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc") )
				{
					ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(((c__dw_subdisc)this.Parent).dw_head.GetRow(),new PBString("subclsvenref_subclsno"));
					((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
				}
				else
				{
					// The second branch covers a head loaded with dw_vdisc_2. Any other DataObject
					// leaves dw_main unretrieved.
					if ( (bool)(((c__dw_subdisc)this.Parent).dw_head.RowCount() > 0 & ((c__dw_subdisc)this.Parent).dw_head.DataObject == "dw_vdisc_2") )
					{
						ls_subclsno = ((c__dw_subdisc)this.Parent).dw_head.GetItemString(((c__dw_subdisc)this.Parent).dw_head.GetRow(),new PBString("vdiscdetl_subclsno"));
						((c__dw_subdisc)this.Parent).dw_main.Retrieve((PBAny) ls_subclsno);
					}
				}
			}
			return new PBLong(0);
		}
		private void _init ()
		{
			this.X = 526;
			this.Y = 788;
			this.Width = 343;
			this.Height = 72;
			this.BringToTop = true;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.Text = "永久";
			this.ID = "rb_4";
			this.ClickedEvent += new PBM_EventHandler(this.clicked);
			this.OnInitialUpdate();
		}

		
		public c__rb_4 ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"Y",144,typeof(PBInt),"Width",2491,typeof(PBInt),"Height",616,typeof(PBInt),"TabOrder",10,typeof(PBInt),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong)})]

	public class c__gb_1 : PBGroupBox
	{
		private void _init ()
		{
			// This size is replaced by resize, which sets X, Y, width and a fixed height of 1000.
			this.Y = 144;
			this.Width = 2491;
			this.Height = 616;
			this.TabOrder = 10;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.ID = "gb_1";
			this.OnInitialUpdate();
		}

		
		public c__gb_1 ()
		{
			this._init();
		}
	}
	[PBFieldInfoCollection(new object[] {"Y",748,typeof(PBInt),"Width",2496,typeof(PBInt),"Height",520,typeof(PBInt),"TabOrder",20,typeof(PBInt),"TextSize",-9,typeof(PBInt),"Weight",400,typeof(PBInt),"FaceName","Tahoma",typeof(PBString),"TextColor",33554432,typeof(PBLong),"BackColor",67108864,typeof(PBLong)})]

	public class c__gb_2 : PBGroupBox
	{
		private void _init ()
		{
			// Position and size here are only initial values. resize sizes this group to fill the
			// remaining workspace height.
			this.Y = 748;
			this.Width = 2496;
			this.Height = 520;
			this.TabOrder = 20;
			this.TextSize = -9;
			this.Weight = 400;
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = "Tahoma";
			this.TextColor = 33554432;
			this.BackColor = 67108864;
			this.ID = "gb_2";
			this.OnInitialUpdate();
		}

		
		public c__gb_2 ()
		{
			this._init();
		}
	}
}
