/*
 * Defines a PowerBuilder base window with one full-width title bar (st_title) above one DataWindow
 * (dw_main), plus a set of toolbar-style events that act on dw_main. The create event builds the
 * menu and both controls, open copies the title text into the window caption and sets up row
 * focus, and resize keeps both controls fitted to the workspace. closequery asks whether to save
 * when dw_main holds deleted or modified rows. Most events are empty or only guard against an
 * empty DataWindow, and they are virtual so a derived window can supply the real behaviour.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroup("w_basewin_base", PBGroupType.Window, @"c:\311\311.pbl", null)][PBFieldInfoCollection(new Object[] {
    "Width", 2546, typeof(PBInt),
    "Height", 1488, typeof(PBInt),
    "TitleBar", true, typeof(PBBoolean),
    "Title", "Untitled", typeof(PBString),
    "MenuName", "m_gift_operator", typeof(PBString),
    "ControlMenu", true, typeof(PBBoolean),
    "MinBox", true, typeof(PBBoolean),
    "MaxBox", true, typeof(PBBoolean),
    "Resizable", true, typeof(PBBoolean),
    "BackColor", 67108864, typeof(PBLong),
    "Icon", "AppIcon!", typeof(PBString),
    "Center", true, typeof(PBBoolean)})]
public partial class c__w_basewin_base : PBWindow
{
    [PBNoImplement]
    [PBEvent("ue_refresh")]
    public virtual void ue_refresh()
    {
    }

    [PBEvent("ue_addrow")]
    public virtual void ue_addrow()
    {
    }

    [PBEvent("ue_check")]
    public virtual void ue_check()
    {
        // Only the empty case is handled here: with zero rows a message box is shown; with any
        // rows nothing happens at this level.
        if ((bool) (this.dw_main.RowCount() == new PBInt(0)))
        {
            PBSystemFunctions.MessageBox(new PBString(""), new PBString("没有要审核的数据"));
        }
    }

    [PBEvent("ue_deleterow")]
    public virtual void ue_deleterow()
    {
    }

    [PBEvent("ue_filter")]
    public virtual void ue_filter()
    {
        // Filtering and sorting share one global helper; the second argument selects the mode,
        // "filter" here and "sort" in ue_sort.
        c__gf_filsort.gf_filsort(this.dw_main, new PBString("filter"));
    }

    [PBEvent("ue_modify")]
    public virtual void ue_modify()
    {
    }

    [PBEvent("ue_saveas")]
    public virtual void ue_saveas()
    {
        this.dw_main.SaveAs();
    }

    [PBEvent("ue_modok")]
    public virtual void ue_modok()
    {
        // Called from closequery when the user chooses Yes, so this message can also appear while
        // the window is closing.
        if ((bool) (this.dw_main.RowCount() == new PBInt(0)))
        {
            PBSystemFunctions.MessageBox(new PBString(""), new PBString("没有要保存的数据"));
        }
    }

    [PBEvent("ue_query")]
    public virtual void ue_query()
    {
        // Opens the query window held on the application object and passes dw_main as its
        // parameter, so that window receives this DataWindow.
        PBSystemFunctions.OpenWithParm(ref c__computer.GetCurrentApplication().uw_query, this.dw_main);
    }

    [PBEvent("ue_receive")]
    public virtual void ue_receive()
    {
    }

    [PBEvent("ue_cancel")]
    public virtual void ue_cancel()
    {
    }

    [PBEvent("ue_sure")]
    public virtual void ue_sure()
    {
    }

    [PBEvent("ue_print")]
    public virtual void ue_print()
    {
        c__gf_dw_printpreview.gf_dw_printpreview(this.dw_main);
    }

    [PBEvent("ue_sort")]
    public virtual void ue_sort()
    {
        c__gf_filsort.gf_filsort(this.dw_main, new PBString("sort"));
    }

    [PBEvent("resize")]
    [PBEventToken(PBEventTokens.pbm_size)]
    public override PBLong resize(PBULong sizetype, PBInt newwidth, PBInt newheight)
    {
        // Layout uses one 8-unit margin. Example: workspace 2500 x 1300 with the title height of
        // 124 gives st_title width 2500-8-8 = 2484, dw_main Y = 8+124+8+8 = 148, and dw_main
        // height 1300-148-8 = 1144.
        PBInt i_titleborder = new PBInt(8);
        this.st_title.X = i_titleborder;
        this.st_title.Y = i_titleborder;
        this.st_title.Width = (PBInt) (this.WorkSpaceWidth() - i_titleborder - i_titleborder);
        this.dw_main.X = i_titleborder;
        // The extra 8 on top of the margin leaves a wider gap between the title and the DataWindow
        // than at the outer edges.
        this.dw_main.Y = (PBInt) (this.st_title.Y + this.st_title.Height + i_titleborder + new PBInt(8));
        // dw_main copies the title's width, so the two stay aligned; st_title must be placed
        // first.
        this.dw_main.Width = this.st_title.Width;
        this.dw_main.Height = (PBInt) (this.WorkSpaceHeight() - this.dw_main.Y - i_titleborder);
        return new PBLong(0);
    }

    public c__dw_main dw_main = null;

    public c__st_title st_title = null;

    [PBEvent("create")]
    public override void create()
    {
        // The menu instance is built only when MenuName still equals its declared value; otherwise
        // MenuID is left unset, which is why destroy checks IsValid.
        if ((bool) (this.MenuName == new PBString("m_gift_operator")))
        {
            this.MenuID = (c__m_gift_operator) this.CreateInstance(this, typeof(c__m_gift_operator));
        }

        this.dw_main = (c__dw_main) this.CreateInstance(this, "c__dw_main");
        this.st_title = (c__st_title) this.CreateInstance(this, "c__st_title");
        // The window's Control array uses bounds 1 to 2 and holds both child controls in creation
        // order.
        this.Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[] {1, 2}), new PBDragObject[] {this.dw_main, this.st_title}));
    }

    [PBEvent("destroy")]
    public override void destroy()
    {
        // MenuID may never have been created (see create), so it is destroyed only when valid.
        if ((bool) Sybase.PowerBuilder.PBSystemFunctions.IsValid(this.MenuID))
        {
            PBSession.CurrentSession.DestroyObject(this.MenuID);
        }

        PBSession.CurrentSession.DestroyObject(this.dw_main);
        PBSession.CurrentSession.DestroyObject(this.st_title);
    }

    [PBEvent("open")]
    [PBEventToken(PBEventTokens.pbm_open)]
    public override PBLong open()
    {
        c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx"));
        // The caption comes from the title control's text, so whatever text st_title holds when
        // open runs becomes the window title.
        this.Title = this.st_title.Text;
        this.dw_main.SetRowFocusIndicator(new PBRowFocusIndValue(PBRowFocusInd.FOCUSRECT));
        // Runs after the focus indicator is set, so dw_main is fully configured before the global
        // current-row helper acts on it.
        c__uf_setcurrow.uf_setcurrow(this.dw_main);
        return new PBLong(0);
    }

    [PBEvent("closequery")]
    [PBEventToken(PBEventTokens.pbm_closequery)]
    public override PBLong closequery()
    {
        PBInt li = PBInt.DefaultValue;
        // AcceptText pushes any pending cell edit into the buffer first, so an unfinished edit is
        // counted by ModifiedCount below.
        this.dw_main.AcceptText();
        if ((bool) (this.dw_main.DeletedCount() + this.dw_main.ModifiedCount() > new PBInt(0)))
        {
            // With YesNoCancel the result is 1 for Yes, 2 for No and 3 for Cancel; the last
            // argument makes Yes the default button.
            li = PBSystemFunctions.MessageBox(new PBString("提示信息"), new PBString("退出时是否保存？"), new PBIconValue(PBIcon.Question), new PBButtonValue(PBButton.YesNoCancel), new PBInt(1));
            if ((bool) (li == new PBInt(1)))
            {
                // Yes runs ue_modok and then returns 1; in PowerBuilder a nonzero closequery
                // result keeps the window open.
                this.ue_modok();
                return new PBInt(1);
            }

            if ((bool) (li == new PBInt(2)))
            {
                // No returns 0, so the window closes and the pending changes are discarded.
                return new PBInt(0);
            }

            if ((bool) (li == new PBInt(3)))
            {
                // Cancel returns 1, so the window stays open with its changes intact.
                return new PBInt(1);
            }
        }

        // Reached with no pending changes, or for any other message box result; 0 lets the window
        // close.
        return new PBLong(0);
    }

    public c__w_basewin_base()
    {
        this._init();
    }

    [PBFieldInfoCollection(new Object[] {
        "X", 14, typeof(PBInt),
        "Y", 152, typeof(PBInt),
        "Width", 2478, typeof(PBInt),
        "Height", 1132, typeof(PBInt),
        "TabOrder", 10, typeof(PBInt),
        "Title", "none", typeof(PBString),
        "HScrollBar", true, typeof(PBBoolean),
        "VScrollBar", true, typeof(PBBoolean),
        "HSplitScroll", true, typeof(PBBoolean),
        "LiveScroll", true, typeof(PBBoolean)})]
    public class c__dw_main : PBDataWindow
    {
        // Sets the same initial values as the attribute list above, then adds the lowered border
        // and the ID before OnInitialUpdate is called.
        private void _init()
        {
            this.X = new PBInt(14);
            this.Y = new PBInt(152);
            this.Width = new PBInt(2478);
            this.Height = new PBInt(1132);
            this.TabOrder = new PBInt(10);
            this.Title = new PBString("none");
            this.HScrollBar = new PBBoolean(true);
            this.VScrollBar = new PBBoolean(true);
            this.HSplitScroll = new PBBoolean(true);
            this.LiveScroll = new PBBoolean(true);
            this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
            this.ID = "dw_main";
            this.OnInitialUpdate();
        }

        public c__dw_main()
        {
            this._init();
        }
    }

    [PBFieldInfoCollection(new Object[] {
        "X", 9, typeof(PBInt),
        "Y", 8, typeof(PBInt),
        "Width", 2482, typeof(PBInt),
        "Height", 124, typeof(PBInt),
        "TextSize", -18, typeof(PBInt),
        "Weight", 700, typeof(PBInt),
        "FaceName", "宋体", typeof(PBString),
        "TextColor", 16777215, typeof(PBLong),
        "BackColor", 8421376, typeof(PBLong),
        "Text", "窗口标题", typeof(PBString),
        "Border", true, typeof(PBBoolean),
        "FocusRectangle", false, typeof(PBBoolean)})]
    public class c__st_title : PBStaticText
    {
        // Sets the title bar's initial font, colours and text; the placeholder text is what the
        // window caption shows unless it is changed before open runs.
        private void _init()
        {
            this.X = new PBInt(9);
            this.Y = new PBInt(8);
            this.Width = new PBInt(2482);
            this.Height = new PBInt(124);
            this.TextSize = new PBInt(-18);
            this.Weight = new PBInt(700);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = new PBLong(16777215);
            this.BackColor = new PBLong(8421376);
            this.Text = new PBString("窗口标题");
            this.Alignment = new PBAlignmentValue(PBAlignment.Center);
            this.Border = new PBBoolean(true);
            this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
            this.FocusRectangle = new PBBoolean(false);
            this.ID = "st_title";
            this.OnInitialUpdate();
        }

        public c__st_title()
        {
            this._init();
        }
    }
}
