using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;
using PBDataStore = Sybase.PowerBuilder.Web.PBDataStore;

namespace computer {
///<summary>
///<para>PowerBuilder Window w_dwfilter.</para>
///<para>PBWindow class generated for PowerBuilder window w_dwfilter.</para>
///</summary>
[PBGroup("w_dwfilter", PBGroupType.Window, @"c:\311\filter.pbl")]
[PBFieldInfoCollection(new object[] {"Width", 2994, typeof(PBInt), "Height", 1436, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "通用过滤", typeof(PBString), "BackColor", 67108864, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean)})]
public partial class c__w_dwfilter : PBWindow 
{

	///<summary>
	///<para>Handle the ue_getfilstr event.</para>	
	///</summary>
	[PBEvent("ue_getfilstr")]
	public virtual void ue_getfilstr() 
	{

mle_1.Text = dw_2.of_getfilstr();
	}	

	///<summary>
	///<para> [PBFunctionAttribute("wf_khpb", new string[] { }, PBModifier.Private, PBFunctionType.Function)]</para>
	///<para>Invoke the wf_khpb function.</para>	
	///</summary>
	[PBFunction("wf_khpb", new string[] { }, PBModifier.Private, PBFunctionType.Function)]
	public virtual PBInt wf_khpb() 
	{
		PBInt intReturn = PBInt.DefaultValue;
		PBInt iCounter = PBInt.DefaultValue;
		PBInt iLen = PBInt.DefaultValue;
		PBString sQl = PBString.DefaultValue;
		PBString sOne = PBString.DefaultValue;
		sQl = mle_1.Text;
		iLen = (PBInt)(PBSystemFunctions.Len(sQl));
		if ((bool)((PBLong)iLen <= (PBLong)new PBInt(0))) 
		{
			return new PBInt(0);
		}
		for (iCounter = new PBInt(1); (bool)(iCounter <= iLen); iCounter += (PBInt)(short)1) 
		{
			sOne = PBSystemFunctions.Mid(sQl, (PBLong)iCounter, (PBLong)new PBInt(1));
			if ((bool)(sOne == new PBString("("))) 
			{
				intReturn++;
			}
			else if ((bool)(sOne == new PBString(")"))) 
			{
				intReturn--;
			}
		}
		return intReturn;
	}	

	///<summary>
	///<para> [PBFunctionAttribute("wf_select", new string[] { }, PBModifier.Private, PBFunctionType.Function)]</para>
	///<para>Invoke the wf_select function.</para>	
	///</summary>
	[PBFunction("wf_select", new string[] { }, PBModifier.Private, PBFunctionType.Function)]
	public virtual void wf_select() 
	{
		PBInt l_pos2 = PBInt.DefaultValue;
		PBInt l_pos1 = PBInt.DefaultValue;
		PBInt l_pos = PBInt.DefaultValue;
		PBInt l_len = PBInt.DefaultValue;
		PBInt l_ikh = new PBInt(1);
		PBString s_str = PBString.DefaultValue;
		PBString s_char = PBString.DefaultValue;
		if ((bool)(wf_khpb() != new PBInt(0))) 
		{
			return ;
		}
		l_pos2 = (PBInt)(mle_1.SelectedStart() + mle_1.SelectedLength() - (PBLong)new PBInt(1));
		s_str = mle_1.Text;
		l_len = (PBInt)(PBSystemFunctions.Len(s_str));
		l_pos = l_pos2;
		while ((bool)!(s_char == new PBString(")") | (PBLong)l_pos >= (PBLong)l_len))
		{
			l_pos++;
			s_char = PBSystemFunctions.Mid(s_str, (PBLong)l_pos, (PBLong)new PBInt(1));
		}
		l_pos1 = (PBInt)((PBLong)l_pos - (PBLong)new PBInt(1));
		while ((bool)!(l_ikh == new PBInt(0) | l_pos1 == new PBInt(0))) 
		{
			s_char = PBSystemFunctions.Mid(s_str, (PBLong)l_pos1, (PBLong)new PBInt(1));
			l_pos1--;
			if ((bool)(s_char == new PBString(")"))) 
			{
				l_ikh++;
			}
			if ((bool)(s_char == new PBString("("))) 
			{
				l_ikh--;
			}
		}
		mle_1.SelectText((PBULong)((PBLong)l_pos1 + (PBLong)new PBInt(1)), (PBULong)((PBLong)l_pos - (PBLong)l_pos1));
	}	

	///<summary>
	///<para> [PBFunctionAttribute("wf_getdwpropreties", new string[] { "datawindow", "ref datastore" }, PBModifier.Private, PBFunctionType.Function)]</para>
	///<para>Invoke the wf_getdwpropreties function.</para>	
	///<para><paramref name="adw_dw"><para><attribute name="datatype">datawindow</attribute></para></paramref></para>
	///<para><paramref name="ads_colpro"><para><attribute name="datatype">ref datastore</attribute></para></paramref></para>
	///</summary>
	[PBFunction("wf_getdwpropreties", new string[] { "datawindow", "ref datastore" }, PBModifier.Private, PBFunctionType.Function)]
	public virtual void wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore<T1>(PBDataWindow adw_dw, ref T1 ads_colpro) where T1 : PBDataStore 
	{
		PBLong l_pos = PBLong.DefaultValue;
		PBLong l_pos2 = PBLong.DefaultValue;
		PBLong l_nrow = PBLong.DefaultValue;
		PBString lsCol = PBString.DefaultValue;
		PBString ls_string = PBString.DefaultValue;
		PBString ls_coltype = PBString.DefaultValue;
		PBString lsVisible = PBString.DefaultValue;
		PBString s_objnames = PBString.DefaultValue;
		ads_colpro.DataObject = new PBString("d_colpr");
		s_objnames = PBSystemFunctions.Trim(adw_dw.Describe(new PBString("datawindow.Objects")));
		if ((bool)(PBSystemFunctions.Right(s_objnames, (PBLong)new PBInt(1)) != new PBString("\t"))) 
		{
			s_objnames += new PBString("\t");
		}
		while ((bool)(PBSystemFunctions.Pos(s_objnames, new PBString("\t")) > (PBLong)new PBInt(0)))
		{
			l_pos = PBSystemFunctions.Pos(s_objnames, new PBString("\t"));
			l_pos2 = l_pos - (PBLong)new PBInt(1);
			lsCol = PBSystemFunctions.Left(s_objnames, l_pos2);
			if ((bool)((adw_dw.Describe(lsCol + new PBString(".type")) == new PBString("column") | adw_dw.Describe(lsCol + new PBString(".type")) == new PBString("compute")) & adw_dw.Describe(lsCol + new PBString(".band")) == new PBString("detail") & lsCol != new PBString("asd"))) 
			{
				ls_string = PBSystemFunctions.Trim(adw_dw.Describe(lsCol + new PBString("_t.text")));
				if ((bool)(PBSystemFunctions.IsNull((PBAny)ls_string) | ls_string == new PBString("!"))) 
				{
					ls_string = PBSystemFunctions.Trim(adw_dw.Describe(lsCol + new PBString(".tag")));
				}
				ls_coltype = adw_dw.Describe(lsCol + new PBString(".coltype"));
				lsVisible = adw_dw.Describe(lsCol + new PBString(".visible"));
				if ((bool)(ls_string != new PBString("?") & lsVisible == new PBString("1")))
				{
					l_nrow = ads_colpro.InsertRow((PBLong)new PBInt(0));
					ads_colpro.Object["colname", (PBUInt)1, new PBUnboundedLongArray(l_nrow)] = (PBAny)lsCol;
					ads_colpro.Object["colcname", (PBUInt)1, new PBUnboundedLongArray(l_nrow)] = (PBAny)ls_string;
					ads_colpro.Object["coltype", (PBUInt)1, new PBUnboundedLongArray(l_nrow)] = (PBAny)ls_coltype;
				}
			}
			s_objnames = PBSystemFunctions.Right(s_objnames, PBSystemFunctions.Len(s_objnames) - l_pos);
		}
		ads_colpro.SetSort(new PBString("colcname A"));
		ads_colpro.Sort();
	}	

	///<summary>
	///<para>Handle the create event.</para>	
	///</summary>
	[PBEvent("create")]
	public override void create() {
		cb_3 = (c__cb_3)this.CreateInstance(this, "c__cb_3");
		cb_2 = (c__cb_2)this.CreateInstance(this, "c__cb_2");
		cb_1 = (c__cb_1)this.CreateInstance(this, "c__cb_1");
		dw_2 = (c__dw_2)this.CreateInstance(this, "c__dw_2");
		mle_1 = (c__mle_1)this.CreateInstance(this, "c__mle_1");
		dw_1 = (c__dw_1)this.CreateInstance(this, "c__dw_1");
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[] {1, 6}), new PBDragObject[] {cb_3, cb_2, cb_1, dw_2, mle_1, dw_1}));
}

	///<summary>
	///<para>Handle the destroy event.</para>	
	///</summary>
	[PBEvent("destroy")]
	public override void destroy() {
		PBSession.CurrentSession.DestroyObject(cb_3);
		PBSession.CurrentSession.DestroyObject(cb_2);
		PBSession.CurrentSession.DestroyObject(cb_1);
		PBSession.CurrentSession.DestroyObject(dw_2);
		PBSession.CurrentSession.DestroyObject(mle_1);
		PBSession.CurrentSession.DestroyObject(dw_1);
}

	///<summary>
	///<para>Handle the open event.</para>	
	///</summary>
	[PBEvent("open"), PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open() {
		PBDataStore l_dds = null;
		PBLong l_i = PBLong.DefaultValue;
		PBLong l_nrows = PBLong.DefaultValue;
		idw_dw = (PBDataWindow)(PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm));
		l_dds = (PBDataStore)(CreateInstance(typeof(PBDataStore)));
		wf_getdwpropreties_Sybase_PowerBuilder_Web_PBDataStore<PBDataStore>(idw_dw, ref l_dds);
		l_nrows = l_dds.RowCount();
		if ((bool)(l_nrows <= (PBLong)new PBInt(0))) 
		{
			PBSession.CurrentSession.DestroyObject(l_dds);
			return new PBLong(0);
		}
		for (l_i = (PBLong)new PBInt(1); (bool)(l_i <= l_nrows); l_i += (PBLong)1) 
		{
			dw_1.InsertRow((PBLong)new PBInt(0));
			dw_1.Object["colname", (PBUInt)1, new PBUnboundedLongArray(l_i)] = l_dds.Object["colname", (PBUInt)1, new PBUnboundedLongArray(l_i), PBBoolean.True];
			dw_1.Object["colcname", (PBUInt)1, new PBUnboundedLongArray(l_i)] = l_dds.Object["colcname", (PBUInt)1, new PBUnboundedLongArray(l_i), PBBoolean.True];
		}
		PBSession.CurrentSession.DestroyObject(l_dds);
		return new PBLong(0);	
}


	///<summary>
	///<para>PBVariable Declarations for generated class c__w_dwfilter.</para>
	///</summary>
	#region "Declarations"
	public c__cb_3 cb_3 = null;
	public c__cb_2 cb_2 = null;
	public c__cb_1 cb_1 = null;
	public c__dw_2 dw_2 = null;
	public c__mle_1 mle_1 = null;
	public c__dw_1 dw_1 = null;
	[PBVariableAttribute(VariableTypeKind.Instance, "idw_dw", null, "w_dwfilter", null, null, PBModifier.Private,"")] 
	public PBDataWindow idw_dw = null;

	#endregion

	///<summary>
	///<para>Initializes a new instance of the c__w_dwfilter class.</para>
	///</summary>
	public c__w_dwfilter() {
		_init();
}

	///<summary>
	///<para>PBControl implementation for generated c__cb_3.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 2551, typeof(PBInt), "Y", 1248, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "Text", "退出(&E)", typeof(PBString)})]
	public class c__cb_3 : c__vu_cb_enter
	{
		private void _init(){
this.X = new PBInt(2551);
this.Y = new PBInt(1248);
this.TabOrder = new PBInt(40);
this.Text = new PBString("退出(&E)");
 ID = "cb_3";
this.ClickedEvent += new PBM_EventHandler(this.clicked);
OnInitialUpdate();}	

	///<summary>
	///<para>Handle the clicked event.</para>	
	///</summary>
	[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
	public override PBLong clicked() {
		PBLong ll_ret = PBLong.DefaultValue;
		ll_ret = base.clicked();
		Sybase.PowerBuilder.Web.PBSystemFunctions.Close((PBWindow)Parent);
		return new PBLong(0);	
}


		///<summary>
		///<para>Initializes a new instance of the c__cb_3 class.</para>
		///</summary>
		public c__cb_3() {_init();}
	}


	///<summary>
	///<para>PBControl implementation for generated c__cb_2.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 2135, typeof(PBInt), "Y", 1248, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "Text", "删除(&D)", typeof(PBString)})]
	public class c__cb_2 : c__vu_cb_enter
	{
		private void _init(){
this.X = new PBInt(2135);
this.Y = new PBInt(1248);
this.TabOrder = new PBInt(30);
this.Text = new PBString("删除(&D)");
 ID = "cb_2";
this.ClickedEvent += new PBM_EventHandler(this.clicked);
OnInitialUpdate();}	

	///<summary>
	///<para>Handle the clicked event.</para>	
	///</summary>
	[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
	public override PBLong clicked() {
		PBLong ll_row = PBLong.DefaultValue;
		PBLong ll_ret = PBLong.DefaultValue;
		ll_ret = base.clicked();
		ll_row = ((c__w_dwfilter)this.Parent).dw_2.GetRow();
		if ((bool)(ll_row <= (PBLong)new PBInt(0))) 
		{
			return new PBLong(0);
		}
		((c__w_dwfilter)this.Parent).dw_2.DeleteRow(ll_row);
		return new PBLong(0);	
}


		///<summary>
		///<para>Initializes a new instance of the c__cb_2 class.</para>
		///</summary>
		public c__cb_2() {_init();}
	}


	///<summary>
	///<para>PBControl implementation for generated c__cb_1.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 1719, typeof(PBInt), "Y", 1248, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "Text", "确定(&O)", typeof(PBString)})]
	public class c__cb_1 : c__vu_cb_enter
	{
		private void _init(){
this.X = new PBInt(1719);
this.Y = new PBInt(1248);
this.TabOrder = new PBInt(30);
this.Text = new PBString("确定(&O)");
 ID = "cb_1";
this.ClickedEvent += new PBM_EventHandler(this.clicked);
OnInitialUpdate();}	

	///<summary>
	///<para>Handle the clicked event.</para>	
	///</summary>
	[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
	public override PBLong clicked() {
		PBLong ll_ret = PBLong.DefaultValue;
		ll_ret = base.clicked();
		if ((bool)(((c__w_dwfilter)this.Parent).wf_khpb() == new PBInt(0))) 
		{
			if ((bool)((PBLong)((c__w_dwfilter)this.Parent).idw_dw.SetFilter(((c__w_dwfilter)this.Parent).mle_1.Text) > (PBLong)new PBInt(0))) 
			{
				((c__w_dwfilter)this.Parent).idw_dw.Filter();
			}
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((PBWindow)Parent);
		}
		else 
		{
			Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("括号不正确，请注意检查过滤语句"));
		}
		return new PBLong(0);	
}


		///<summary>
		///<para>Initializes a new instance of the c__cb_1 class.</para>
		///</summary>
		public c__cb_1() {_init();}
	}


	///<summary>
	///<para>PBControl implementation for generated c__dw_2.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 23, typeof(PBInt), "Y", 632, typeof(PBInt), "Width", 2921, typeof(PBInt), "Height", 592, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "VScrollBar", true, typeof(PBBoolean)})]
	public class c__dw_2 : c__vu_filtercol
	{
		private void _init(){
this.X = new PBInt(23);
this.Y = new PBInt(632);
this.Width = new PBInt(2921);
this.Height = new PBInt(592);
this.TabOrder = new PBInt(20);
this.VScrollBar = new PBBoolean(true);
 ID = "dw_2";
OnInitialUpdate();}		

		///<summary>
		///<para>Initializes a new instance of the c__dw_2 class.</para>
		///</summary>
		public c__dw_2() {_init();}
	}


	///<summary>
	///<para>PBControl implementation for generated c__mle_1.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 859, typeof(PBInt), "Y", 4, typeof(PBInt), "Width", 2089, typeof(PBInt), "Height", 612, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong)})]
	public class c__mle_1 : PBMultiLineEdit
	{
		private void _init(){
this.X = new PBInt(859);
this.Y = new PBInt(4);
this.Width = new PBInt(2089);
this.Height = new PBInt(612);
this.TabOrder = new PBInt(10);
this.TextSize = new PBInt(-9);
this.Weight = new PBInt(400);
this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
this.FaceName = new PBString("宋体");
this.TextColor = new PBLong(33554432);
this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
 ID = "mle_1";
this.GetFocusEvent += new PBM_EventHandler(this.getfocus);
OnInitialUpdate();}	

	///<summary>
	///<para> [PBEventAttribute("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]</para>
	///<para>Handle the clicked event.</para>	
	///</summary>
	[PBNoImplement, PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_bnclicked)]
	public virtual PBLong clicked() {
		return PBLong.NullValue;
}

	///<summary>
	///<para>Handle the ue_mouseup event.</para>	
	///<para><paramref name="flags"></paramref></para>
	///<para><paramref name="xpos"></paramref></para>
	///<para><paramref name="ypos"></paramref></para>
	///</summary>
	[PBEvent("ue_mouseup"), PBEventToken(PBEventTokens.pbm_lbuttonup)]
	public virtual PBLong ue_mouseup(PBULong flags, PBInt xpos, PBInt ypos) 
	{
		((c__w_dwfilter)this.Parent).wf_select();
		return new PBLong(0);	
	}

	///<summary>
	///<para>Handle the getfocus event.</para>	
	///</summary>
	[PBEvent("getfocus"), PBEventToken(PBEventTokens.pbm_setfocus)]
	public override PBLong getfocus() {
		Text = ((c__w_dwfilter)this.Parent).dw_2.of_getfilstr();
		return new PBLong(0);	
}


		///<summary>
		///<para>Initializes a new instance of the c__mle_1 class.</para>
		///</summary>
		public c__mle_1() {_init();}
	}


	///<summary>
	///<para>PBControl implementation for generated c__dw_1.</para>
	///</summary>
	[PBFieldInfoCollection(new object[] {"X", 14, typeof(PBInt), "Y", 4, typeof(PBInt), "Width", 832, typeof(PBInt), "Height", 604, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "Title", "none", typeof(PBString), "DataObject", "d_dwsort", typeof(PBString), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean)})]
	public class c__dw_1 : PBDataWindow
	{
		private void _init(){
this.X = new PBInt(14);
this.Y = new PBInt(4);
this.Width = new PBInt(832);
this.Height = new PBInt(604);
this.TabOrder = new PBInt(10);
this.Title = new PBString("none");
this.DataObject = new PBString("d_dwsort");
this.VScrollBar = new PBBoolean(true);
this.LiveScroll = new PBBoolean(true);
this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
 ID = "dw_1";
this.ClickedEvent += new PBM_EventHandler_dwn_iildw(this.clicked);
OnInitialUpdate();}	

	///<summary>
	///<para>Handle the clicked event.</para>	
	///<para><paramref name="xpos">Indicates the units to the left of the left edge of the DataWindow's working area where the pointer was when the mouse button was released.</paramref></para>
	///<para><paramref name="ypos">Indicates the units above the top edge of the DataWindow's working area where the pointer was when the mouse button was released.</paramref></para>
	///<para><paramref name="row">Specifies the row number in which the pointer was when the mouse button was released. Row is 0 if the pointer was not over a row when the mouse button was released.</paramref></para>
	///<para><paramref name="dwo">Contains information about the DataWindow object on which the event occurred.</paramref></para>
	///</summary>
	[PBEvent("clicked"), PBEventToken(PBEventTokens.pbm_dwnlbuttonclk)]
	public override PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo) 
	{
		PBString ls_tag = PBString.DefaultValue;
		if ((bool)(row <= (PBLong)new PBInt(0))) 
		{
			return new PBLong(0);
		}
		ls_tag = (PBString)(this.Object["colname", (PBUInt)1, new PBUnboundedLongArray(row), PBBoolean.True]);
		((c__w_dwfilter)this.Parent).dw_2.of_init(((c__w_dwfilter)this.Parent).idw_dw, ls_tag);
		return new PBLong(0);	
	}


		///<summary>
		///<para>Initializes a new instance of the c__dw_1 class.</para>
		///</summary>
		public c__dw_1() {_init();}
	}


}
}
