/*
 * Lets the user build a multi-column sort for a DataWindow handed in through the message
 * parameter, then applies it to that DataWindow. On open, wf_getdwpropreties fills a DataStore
 * with the visible, labelled columns and computed fields of that DataWindow's detail band, and the
 * names and labels are copied into dw_1 as the list to pick from. Clicking a row moves it between
 * dw_1 and dw_2, and dw_2 keeps the chosen keys in click order. cb_1 turns dw_2's rows into a sort
 * string, applies it to idw_dw and closes the window; cb_3 moves every key back, and cb_2 closes
 * without sorting.
 */
using System;
using System.ComponentModel;

using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBDataStore = Sybase.PowerBuilder.Web.PBDataStore;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;

[PBFieldInfoCollectionAttribute(new object[]{"Width",2258,typeof(PBInt),"Height",1684,typeof(PBInt),"TitleBar",true,typeof(PBBoolean),"Title","排序",typeof(PBString),"ControlMenu",true,typeof(PBBoolean),"BackColor",67108864,typeof(PBLong),"Icon","AppIcon!",typeof(PBString),"Center",true,typeof(PBBoolean)})]
[PBGroup("w_dwsort",PBGroupType.Window,@"c:\311\filter.pbl")]
public partial class c__w_dwsort : PBWindow
{
	public c__cb_3 cb_3 = null;
	public c__dw_2 dw_2 = null;
	public c__cb_2 cb_2 = null;
	public c__cb_1 cb_1 = null;
	public c__dw_1 dw_1 = null;
	// Target DataWindow taken from the message parameter in open; cb_1 sorts it and regroups it.
	[PBVariableAttribute(VariableTypeKind = VariableTypeKind.Variables, Name = "idw_dw", Type = "w_dwsort")]
	public PBDataWindow idw_dw = null;

	[PBFunctionAttribute("wf_getdwpropreties", new string[]{"datawindow", "ref datastore"}, PBModifier.PUBLIC, PBFunctionType.Function)]
	public virtual void wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore<T1>(PBDataWindow adw_dw, ref T1 ads_colpro) where T1 : PBDataStore
	{
		PBLong insertrow = PBLong.DefaultValue;
		PBLong pos1 = PBLong.DefaultValue;
		PBLong pos = PBLong.DefaultValue;
		PBString colm_text = PBString.DefaultValue;
		PBString colm_name = PBString.DefaultValue;
		PBString colm_type = PBString.DefaultValue;
		PBString colm_vis = PBString.DefaultValue;
		PBString Objs = PBString.DefaultValue;
		// The DataStore must take on the d_colpr layout before InsertRow and the colname, colcname
		// and coltype writes below.
		ads_colpro.DataObject = new PBString("d_colpr");
		// Describe returns the names of all controls as one tab-separated string.
		Objs = PBSystemFunctions.Trim(adw_dw.Describe(new PBString("datawindow.Objects")));
		// A trailing tab lets the loop cut the last name the same way as the others; without it
		// the last name would never be read.
		if (PBSystemFunctions.Right(Objs, new PBInt(1)) != new PBString("\t"))
		{

			Objs = Objs + new PBString("\t");
		}
		while(PBSystemFunctions.Pos(Objs, new PBString("\t")) > new PBInt(0))
		{

			pos1 = PBSystemFunctions.Pos(Objs, new PBString("\t"));
			pos = pos1 - new PBInt(1);
			colm_name = PBSystemFunctions.Left(Objs, pos);
			// Only columns and computed fields in the detail band are kept. The control named
			// "asd" is always skipped.
			if (((adw_dw.Describe(colm_name + new PBString(".type")) == new PBString("column") | adw_dw.Describe(colm_name + new PBString(".type")) == new PBString("compute")) & adw_dw.Describe(colm_name + new PBString(".band")) == new PBString("detail") & colm_name != new PBString("asd")))
			{

				colm_text = PBSystemFunctions.Trim(adw_dw.Describe(colm_name + new PBString("_t.text")));
				// Describe gives "?" or "!" when no header text can be read, so the control's tag
				// is tried next.
				if ((colm_text == new PBString("?") | colm_text == new PBString("!")))
				{

					colm_text = PBSystemFunctions.Trim(adw_dw.Describe(colm_name + new PBString(".tag")));
				}

				colm_type = adw_dw.Describe(colm_name + new PBString(".coltype"));
				colm_vis = adw_dw.Describe(colm_name + new PBString(".visible"));
				// A control is listed only if it has some label and its visible attribute reads
				// exactly "1".
				if ((colm_text != new PBString("?") & colm_vis == new PBString("1")))
				{

					// InsertRow(0) appends, so each accepted control becomes the last row.
					insertrow = ads_colpro.InsertRow(new PBInt(0));
					((PBExtObject)ads_colpro.Object)[new PBString("colname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)insertrow)] = ((PBAny)colm_name);
					((PBExtObject)ads_colpro.Object)[new PBString("colcname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)insertrow)] = ((PBAny)colm_text);
					((PBExtObject)ads_colpro.Object)[new PBString("coltype"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)insertrow)] = ((PBAny)colm_type);
				}

			}

			Objs = PBSystemFunctions.Right(Objs,PBSystemFunctions.Len(Objs) - pos1);
		}

		// Sorting by the shown label, ascending, gives the pick list in label order, not in layout
		// order.
		ads_colpro.SetSort(new PBString("colcname A"));
		ads_colpro.Sort();
	}

	[PBEvent("create")]
	public override void create()
	{
		cb_3 = (c__cb_3)CreateInstance(this, "c__cb_3");
		dw_2 = (c__dw_2)CreateInstance(this, "c__dw_2");
		cb_2 = (c__cb_2)CreateInstance(this, "c__cb_2");
		cb_1 = (c__cb_1)CreateInstance(this, "c__cb_1");
		dw_1 = (c__dw_1)CreateInstance(this, "c__dw_1");
		// Registers all five controls as the window's controls, in bounds 1 to 5.
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[]{1, 5}), new PBDragObject[]{cb_3, dw_2, cb_2, cb_1, dw_1}));
	}

	[PBEvent("destroy")]
	public override void destroy()
	{
		PBSession.CurrentSession.DestroyObject(cb_3);
		PBSession.CurrentSession.DestroyObject(dw_2);
		PBSession.CurrentSession.DestroyObject(cb_2);
		PBSession.CurrentSession.DestroyObject(cb_1);
		PBSession.CurrentSession.DestroyObject(dw_1);
	}

	[PBEvent("open")]
	[PBEventTokenAttribute(PBEventTokens.pbm_open)]
	public override PBLong open()
	{
		PBLong rowcount = PBLong.DefaultValue;
		PBLong rownum = PBLong.DefaultValue;
		PBDataStore ds_colpro = null;
		ds_colpro = (PBDataStore)CreateInstance(typeof(PBDataStore));
		// A caller must pass the DataWindow to sort as the PowerObject parameter when it opens
		// this window.
		idw_dw = (PBDataWindow)(PBPowerObject)PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
		wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore<PBDataStore>(idw_dw, ref ds_colpro);
		rowcount = ((Sybase.PowerBuilder.PBDataStore)ds_colpro).RowCount();
		// If the DataWindow has nothing to list, the DataStore is still destroyed before
		// returning, and dw_1 stays empty.
		if (rowcount <= new PBInt(0))
		{
			PBSession.CurrentSession.DestroyObject(ds_colpro);
			return new PBLong(0);
		}

		rownum = new PBInt(1);
		while(rownum <= rowcount)
		{

			// The copy writes to row rownum after each append, so dw_1 must be empty when open
			// runs. Only the name and label are copied; coltype stays in the DataStore.
			dw_1.InsertRow(new PBInt(0));
			((PBExtObject)dw_1.Object)[new PBString("colname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum)] = ((PBExtObject)((Sybase.PowerBuilder.PBDataStore)ds_colpro).Object)[new PBString("colname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum),true];
			((PBExtObject)dw_1.Object)[new PBString("colcname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum)] = ((PBExtObject)((Sybase.PowerBuilder.PBDataStore)ds_colpro).Object)[new PBString("colcname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum),true];
			rownum = rownum + new PBInt(1);
		}
		PBSession.CurrentSession.DestroyObject(ds_colpro);
		return new PBLong(0);
	}

	public c__w_dwsort()
	{
		_init();
	}

	// List of the chosen sort keys, in the order they were picked.
	[PBFieldInfoCollectionAttribute(new object[]{"X",850,typeof(PBInt),"Y",20,typeof(PBInt),"Width",1376,typeof(PBInt),"Height",1444,typeof(PBInt),"TabOrder",20,typeof(PBInt),"Title","none",typeof(PBString),"DataObject","d_dwsort",typeof(PBString),"LiveScroll",true,typeof(PBBoolean)})]
	public class c__dw_2 : PBDataWindow
	{
		[PBEvent("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_dwnlbuttonclk)]
		public override PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			// A row goes back only when its label column is clicked, so clicks on its other
			// columns leave it where it is. The row is appended to the end of dw_1, so the pick
			// list no longer keeps its label order.
			if ((row > new PBInt(0) & (PBString)((PBExtObject)dwo)[new PBString("name"), true] == new PBString("colcname")))
			{

				((c__w_dwsort)Parent).dw_2.RowsMove(row,row,new PBDWBufferValue(PBDWBuffer.Primary),((c__w_dwsort)Parent).dw_1,((c__w_dwsort)Parent).dw_1.RowCount() + new PBInt(1),new PBDWBufferValue(PBDWBuffer.Primary));
			}

			return new PBLong(0);
		}

		void _init()
		{
			X = new PBInt(850);
			Y = new PBInt(20);
			Width = new PBInt(1376);
			Height = new PBInt(1444);
			TabOrder = new PBInt(20);
			Title = new PBString("none");
			DataObject = new PBString("d_dwsort");
			LiveScroll = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "dw_2";
			// Wires the clicked override to the control's event; without it, clicks would not move
			// rows.
			ClickedEvent += new PBM_EventHandler_dwn_iildw(this.clicked);
			OnInitialUpdate();
		}

		public c__dw_2()
		{
			_init();
		}
	}

	// Returns every chosen key to the pick list.
	[PBFieldInfoCollectionAttribute(new object[]{"X",1426,typeof(PBInt),"Y",1496,typeof(PBInt),"TabOrder",30,typeof(PBInt),"Text","清空(&C)",typeof(PBString)})]
	public class c__cb_3 : c__vu_cb_enter
	{
		[PBEvent("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBLong rtn = PBLong.DefaultValue;
			rtn = base.clicked();
			((c__w_dwsort)Parent).dw_2.RowsMove(new PBInt(1),((c__w_dwsort)Parent).dw_2.RowCount(),new PBDWBufferValue(PBDWBuffer.Primary),((c__w_dwsort)Parent).dw_1,((c__w_dwsort)Parent).dw_1.RowCount() + new PBInt(1),new PBDWBufferValue(PBDWBuffer.Primary));
			return new PBLong(0);
		}

		void _init()
		{
			X = new PBInt(1426);
			Y = new PBInt(1496);
			TabOrder = new PBInt(30);
			Text = new PBString("清空(&C)");
			ID = "cb_3";
			ClickedEvent += new PBM_EventHandler(this.clicked);
			OnInitialUpdate();
		}

		public c__cb_3()
		{
			_init();
		}
	}

	// Builds the sort from dw_2 and applies it to the target DataWindow.
	[PBFieldInfoCollectionAttribute(new object[]{"X",1015,typeof(PBInt),"Y",1496,typeof(PBInt),"TabOrder",20,typeof(PBInt),"Text","确定(&O)",typeof(PBString)})]
	public class c__cb_1 : c__vu_cb_enter
	{
		[PBEvent("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBLong rownum1 = PBLong.DefaultValue;
			PBString sortstr = PBString.DefaultValue;
			PBLong rtn = PBLong.DefaultValue;
			rtn = base.clicked();
			// With no keys chosen, the window closes and idw_dw keeps its present sort.
			if (((c__w_dwsort)Parent).dw_2.RowCount() <= new PBInt(0))
			{

				Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwsort)Parent);
				return new PBLong(0);
			}

			rownum1 = new PBInt(1);
			while(rownum1 <= ((c__w_dwsort)Parent).dw_2.RowCount())
			{

				// A sort value of 1 gives ascending order; any other value gives descending. Each
				// key is followed by a comma.
				if (((PBExtObject)((c__w_dwsort)Parent).dw_2.Object)[new PBString("sort"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum1),true] == new PBInt(1))
				{

					sortstr = (PBString)(sortstr + ((PBExtObject)((c__w_dwsort)Parent).dw_2.Object)[new PBString("colname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum1),true] + new PBString(" A,"));
				}
				else
				{

					sortstr = (PBString)(sortstr + ((PBExtObject)((c__w_dwsort)Parent).dw_2.Object)[new PBString("colname"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum1),true] + new PBString(" D,"));
				}

				rownum1 = rownum1 + new PBInt(1);
			}

			// Drops the last comma. For rows (name, 1) and (dept, 0), "name A,dept D," becomes
			// "name A,dept D".
			sortstr = PBSystemFunctions.Left(sortstr,PBSystemFunctions.Len(sortstr) - new PBInt(1));
			((c__w_dwsort)Parent).idw_dw.SetSort(sortstr);
			((c__w_dwsort)Parent).idw_dw.Sort();
			((c__w_dwsort)Parent).idw_dw.GroupCalc();
			// GroupCalc runs after Sort so that group breaks are recomputed for the new row order.
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwsort)Parent);
			return new PBLong(0);
		}

		void _init()
		{
			X = new PBInt(1015);
			Y = new PBInt(1496);
			TabOrder = new PBInt(20);
			Text = new PBString("确定(&O)");
			ID = "cb_1";
			ClickedEvent += new PBM_EventHandler(this.clicked);
			OnInitialUpdate();
		}

		public c__cb_1()
		{
			_init();
		}
	}

	// Closes the window and leaves the target DataWindow unchanged.
	[PBFieldInfoCollectionAttribute(new object[]{"X",1838,typeof(PBInt),"Y",1496,typeof(PBInt),"TabOrder",20,typeof(PBInt),"Text","退出(&E)",typeof(PBString)})]
	public class c__cb_2 : c__vu_cb_enter
	{
		[PBEvent("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBLong rtn = PBLong.DefaultValue;
			rtn = base.clicked();
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_dwsort)Parent);
			return new PBLong(0);
		}

		void _init()
		{
			X = new PBInt(1838);
			Y = new PBInt(1496);
			TabOrder = new PBInt(20);
			Text = new PBString("退出(&E)");
			ID = "cb_2";
			ClickedEvent += new PBM_EventHandler(this.clicked);
			OnInitialUpdate();
		}

		public c__cb_2()
		{
			_init();
		}
	}

	// Pick list of the columns that can be sorted, filled in open.
	[PBFieldInfoCollectionAttribute(new object[]{"X",23,typeof(PBInt),"Y",20,typeof(PBInt),"Width",805,typeof(PBInt),"Height",1448,typeof(PBInt),"TabOrder",10,typeof(PBInt),"Title","none",typeof(PBString),"DataObject","d_dwsort",typeof(PBString),"VScrollBar",true,typeof(PBBoolean),"LiveScroll",true,typeof(PBBoolean)})]
	public class c__dw_1 : PBDataWindow
	{
		[PBEvent("clicked")]
		[PBEventTokenAttribute(PBEventTokens.pbm_dwnlbuttonclk)]
		public override PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			PBLong rownum1 = PBLong.DefaultValue;
			// A click outside a data row has row 0 and is ignored.
			if (row > new PBInt(0))
			{

				((c__w_dwsort)Parent).dw_1.RowsMove(row,row,new PBDWBufferValue(PBDWBuffer.Primary),((c__w_dwsort)Parent).dw_2,((c__w_dwsort)Parent).dw_2.RowCount() + new PBInt(1),new PBDWBufferValue(PBDWBuffer.Primary));
				// The moved row is now the last row of dw_2, so RowCount gives its index. Its sort
				// value is set to 1, so a newly chosen key starts out ascending.
				rownum1 = ((c__w_dwsort)Parent).dw_2.RowCount();
				((PBExtObject)((c__w_dwsort)Parent).dw_2.Object)[new PBString("sort"),new PBUInt((ushort)1),new PBUnboundedLongArray((PBAny)rownum1)] = ((PBAny)new PBInt(1));
			}

			return new PBLong(0);
		}

		void _init()
		{
			X = new PBInt(23);
			Y = new PBInt(20);
			Width = new PBInt(805);
			Height = new PBInt(1448);
			TabOrder = new PBInt(10);
			Title = new PBString("none");
			DataObject = new PBString("d_dwsort");
			VScrollBar = new PBBoolean(true);
			LiveScroll = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "dw_1";
			ClickedEvent += new PBM_EventHandler_dwn_iildw(this.clicked);
			OnInitialUpdate();
		}

		public c__dw_1()
		{
			_init();
		}
	}

}
