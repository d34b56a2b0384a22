/*
 * A base window with a title banner above a header DataWindow and a main DataWindow, plus a set of
 * virtual user events. create builds the menu and controls, open sets up the title and row focus,
 * resize stacks the controls, closequery asks about unsaved changes, and destroy frees what create
 * made.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;
using works;

[PBGroupAttribute("w_basewin_base2", PBGroupType.Window, "c:\\311\\311.pbl", null)]
[PBFieldInfoCollectionAttribute(new object[]{"Width",2546,typeof(PBInt),"Height",1488,typeof(PBInt),"TitleBar",true,typeof(PBBoolean),"Title","Untitled",typeof(PBString),"MenuName","m_gift_operator",typeof(PBString),"ControlMenu",true,typeof(PBBoolean),"MinBox",true,typeof(PBBoolean),"MaxBox",true,typeof(PBBoolean),"Resizable",true,typeof(PBBoolean),"BackColor",67108864,typeof(PBLong),"Icon","AppIcon!",typeof(PBString),"Center",true,typeof(PBBoolean)})]
public partial class c__w_basewin_base2 : PBWindow {
	// These fields are null until create assigns them; resize and open dereference them.
	public c__dw_head dw_head = null;
	public c__dw_main dw_main = null;
	public c__st_title st_title = null;
	public c__w_basewin_base2(): base()
	{
		_init();
	}
	[PBNoImplementAttribute()]
	[PBEventAttribute("ue_refresh")]
	public virtual void ue_refresh()
	{
	}
	[PBEventAttribute("ue_addrow")]
	public virtual void ue_addrow()
	{
	}
	[PBEventAttribute("ue_check")]
	public virtual void ue_check()
	{
		// The base check only warns when dw_main is empty; it does nothing when there are rows.
		if ((bool)((long)dw_main.RowCount()==0)) {
			PBSystemFunctions.MessageBox(new PBString(""),new PBString("没有要审核的数据"));
		}
	}
	[PBEventAttribute("ue_deleterow")]
	public virtual void ue_deleterow()
	{
	}
	[PBEventAttribute("ue_filter")]
	public virtual void ue_filter()
	{
		// Passes dw_main to the filter window and keeps the window reference in the application
		// object.
		PBSystemFunctions.OpenWithParm<c__w_filter>(ref c__computer.GetCurrentApplication().w_filter,(PBPowerObject)dw_main);
	}
	[PBEventAttribute("ue_modify")]
	public virtual void ue_modify()
	{
	}
	[PBEventAttribute("ue_saveas")]
	public virtual void ue_saveas()
	{
	}
	[PBEventAttribute("ue_modok")]
	public virtual void ue_modok()
	{
		// closequery calls this event on Yes; here it saves nothing.
		if ((bool)((long)dw_main.RowCount()==0)) {
			PBSystemFunctions.MessageBox(new PBString(""),new PBString("没有要保存的数据"));
		}
	}
	[PBEventAttribute("ue_query")]
	public virtual void ue_query()
	{
		PBSystemFunctions.OpenWithParm<c__uw_query>(ref c__computer.GetCurrentApplication().uw_query,(PBPowerObject)dw_main);
	}
	[PBEventAttribute("ue_cancel")]
	public virtual void ue_cancel()
	{
	}
	[PBEventAttribute("ue_reject")]
	public virtual void ue_reject()
	{
	}
	[PBEventAttribute("ue_print")]
	public virtual void ue_print()
	{
	}
	[PBEventTokenAttribute(PBEventTokens.pbm_size)]
	[PBEventAttribute("resize")]
	public override PBLong resize(PBULong sizetype,PBInt newwidth,PBInt newheight)
	{
		// Every margin and gap is 8. Example: with st_title.Height 124, dw_head.Y = 8+124+8+8 =
		// 148, and dw_main.Y = 8+124+8+600+8+8 = 756.
		PBInt li_x = new PBInt(8);
		st_title.X = li_x;
		st_title.Y = li_x;
		st_title.Width = (PBInt)((long)WorkSpaceWidth()-(long)li_x-(long)li_x);
		dw_head.X = li_x;
		dw_head.Y = (PBInt)((long)st_title.Y+(long)st_title.Height+(long)li_x+(long)new PBInt(8));
		dw_head.Width = st_title.Width;
		dw_head.Height = new PBInt(600);
		dw_main.X = li_x;
		dw_main.Y = (PBInt)((long)st_title.Y+(long)st_title.Height+(long)li_x+(long)dw_head.Height+(long)li_x+(long)new PBInt(8));
		dw_main.Width = st_title.Width;
		// dw_main fills the remaining height, less an 8-unit bottom margin. For example, a
		// workspace height of 1400 gives 1400-756-8 = 636.
		dw_main.Height = (PBInt)((long)WorkSpaceHeight()-(long)dw_main.Y-(long)li_x);
		return new PBLong(0);
	}
	[PBEventAttribute("create")]
	public override void create()
	{
		// The menu object is built only when MenuName is m_gift_operator.
		if ((bool)(MenuName==new PBString("m_gift_operator"))) {
			MenuID = (c__m_gift_operator)CreateInstance(this,typeof(c__m_gift_operator));
		}
		dw_head = (c__dw_head)CreateInstance(this,"c__dw_head");
		dw_main = (c__dw_main)CreateInstance(this,"c__dw_main");
		st_title = (c__st_title)CreateInstance(this,"c__st_title");
		// Registers the three controls as the window's Control array, indexed 1 to 3.
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject),new PBArray.ArrayBounds(new int[] { 1,3 }),new PBDragObject[] { dw_head,dw_main,st_title }));
	}
	[PBEventAttribute("destroy")]
	public override void destroy()
	{
		// Checked with IsValid because create may not have built a menu.
		if ((bool)Sybase.PowerBuilder.PBSystemFunctions.IsValid(MenuID)) {
			PBSession.CurrentSession.DestroyObject(MenuID);
		}
		PBSession.CurrentSession.DestroyObject(dw_head);
		PBSession.CurrentSession.DestroyObject(dw_main);
		PBSession.CurrentSession.DestroyObject(st_title);
	}
	[PBEventTokenAttribute(PBEventTokens.pbm_open)]
	[PBEventAttribute("open")]
	public override PBLong open()
	{
		c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx"));
		Title = st_title.Text;
		dw_main.SetRowFocusIndicator(new PBRowFocusIndValue(PBRowFocusInd.Hand));
		c__uf_setcurrow.uf_setcurrow(dw_main);
		c__uf_setcurrow.uf_setcurrow(dw_head);
		return new PBLong(0);
	}
	[PBEventAttribute("closequery")]
	[PBEventTokenAttribute(PBEventTokens.pbm_closequery)]
	public override PBLong closequery()
	{
		PBInt li = PBInt.DefaultValue;
		// AcceptText moves any edit still in progress into dw_main, so ModifiedCount counts it.
		dw_main.AcceptText();
		if ((bool)((long)dw_main.DeletedCount()+(long)dw_main.ModifiedCount()>0)) {
			// With YesNoCancel and default button 1, the result is 1, 2 or 3 for Yes, No or
			// Cancel.
			li = PBSystemFunctions.MessageBox(new PBString("提示信息"),new PBString("退出时是否保存？"),new PBIconValue(PBIcon.Question),new PBButtonValue(PBButton.YesNoCancel),new PBInt(1));
			// Returning 1 keeps the window open. Yes runs ue_modok and stays open, No returns 0
			// and closes without saving, and Cancel stays open.
			if ((bool)(li==new PBInt(1))) {
				ue_modok();
				return new PBLong(1);
			}
			if ((bool)(li==new PBInt(2))) {
				return new PBLong(0);
			}
			if ((bool)(li==new PBInt(3))) {
				return new PBLong(1);
			}
		}
		return new PBLong(0);
	}
}
