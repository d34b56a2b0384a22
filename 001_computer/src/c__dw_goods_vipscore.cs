/*
 * Provides a window for setting the VIPSCORE value of one goods number in the GOODS table. A
 * DataWindow lists goods, and below it two single-line edits take the goods number and the new
 * value, or the literal text NULL. open binds the DataWindow to the application's front
 * transaction and retrieves it. ue_sure validates both inputs, checks that the goods row exists
 * and is not marked deleted, asks for confirmation, updates, then commits or rolls back on that
 * same transaction and retrieves again. create and destroy add and release the six extra controls,
 * and resize keeps the input row pinned to the bottom of the workspace.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.DB;

[PBGroup("dw_goods_vipscore", PBGroupType.Window, "c:\\311\\311.pbl", null)]
[PBFieldInfoCollection(new object[] { "Height", 1556, typeof(PBInt) })]
public partial class c__dw_goods_vipscore : c__w_basewin_base
{
    // Typed view of the ancestor's dw_main. get casts the stored control to the nested c__dw_main,
    // so it relies on the instance held by the base being of that type; set writes straight
    // through to the base field.
    public c__dw_goods_vipscore.c__dw_main dw_main
    {
        get
        {
            return (c__dw_goods_vipscore.c__dw_main)base.dw_main;
        }
        set
        {
            base.dw_main = value;
        }
    }

    // Same typed pass-through as dw_main, casting the ancestor's st_title to the nested
    // c__st_title.
    public c__dw_goods_vipscore.c__st_title st_title
    {
        get
        {
            return (c__dw_goods_vipscore.c__st_title)base.st_title;
        }
        set
        {
            base.st_title = value;
        }
    }

    // Controls of the input row below the list, created in create and released in destroy. sle_1
    // supplies the goods number and sle_2 the value text read by ue_sure.
    public c__dw_goods_vipscore.c__st_1 st_1;
    public c__dw_goods_vipscore.c__st_2 st_2;
    public c__dw_goods_vipscore.c__sle_1 sle_1;
    public c__dw_goods_vipscore.c__st_3 st_3;
    public c__dw_goods_vipscore.c__sle_2 sle_2;
    public c__dw_goods_vipscore.c__st_4 st_4;

    public c__dw_goods_vipscore()
    {
        this._init();
    }

    [PBEvent("create")]
    public override void create()
    {
        PBInt pbIndex = PBInt.DefaultValue;
        // The ancestor must build its controls first, because pbIndex is taken from the Control
        // array it has already filled.
        base.create();
        this.st_1 = (c__dw_goods_vipscore.c__st_1)this.CreateInstance(this, "c__st_1");
        this.st_2 = (c__dw_goods_vipscore.c__st_2)this.CreateInstance(this, "c__st_2");
        this.sle_1 = (c__dw_goods_vipscore.c__sle_1)this.CreateInstance(this, "c__sle_1");
        this.st_3 = (c__dw_goods_vipscore.c__st_3)this.CreateInstance(this, "c__st_3");
        this.sle_2 = (c__dw_goods_vipscore.c__sle_2)this.CreateInstance(this, "c__sle_2");
        this.st_4 = (c__dw_goods_vipscore.c__st_4)this.CreateInstance(this, "c__st_4");
        // The six new controls are appended after the current upper bound, and Extend grows the
        // array to each index before assignment; with 2 controls already present they land at
        // indices 3 through 8.
        pbIndex = (PBInt)Sybase.PowerBuilder.PBSystemFunctions.UpperBound((PBAny)(PBArray)this.Control);
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(1)))] = (object)this.st_1;
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(2)))] = (object)this.st_2;
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(3)))] = (object)this.sle_1;
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(4)))] = (object)this.st_3;
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(5)))] = (object)this.sle_2;
        ((PBArray)this.Control)[this.Control.Extend((int)((PBLong)pbIndex + (PBLong)new PBInt(6)))] = (object)this.st_4;
    }

    [PBEvent("destroy")]
    public override void destroy()
    {
        // Ancestor cleanup runs first; the menu is then destroyed only while IsValid still reports
        // it as a live object.
        base.destroy();
        if ((bool)Sybase.PowerBuilder.PBSystemFunctions.IsValid((PBPowerObject)this.MenuID))
        {
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.MenuID);
        }
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_1);
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_2);
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sle_1);
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_3);
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sle_2);
        ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_4);
    }

    [PBEventToken(PBEventTokens.pbm_open)]
    [PBEvent("open")]
    public override PBLong open()
    {
        PBLong ll_rc = PBLong.DefaultValue;
        ll_rc = base.open();
        // Passes this window's toolbar codes to the application's main menu before the title and
        // data are set up.
        c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx,gl,qr,px,dc"));
        this.st_title.Text = new PBString("单品积分系数修正");
        // The window caption mirrors the title label text.
        this.Title = this.st_title.Text;
        // dw_main must be bound to the front transaction before ue_refresh retrieves; ue_sure's
        // SQL and its commit or rollback use this same transaction.
        this.dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
        this.ue_refresh();
        // Returns 0 whatever the ancestor open returned in ll_rc.
        return new PBLong(0);
    }

    [PBEvent("ue_sure")]
    public override void ue_sure()
    {
        PBString goodsNo = PBString.DefaultValue;
        PBString scoreText = PBString.DefaultValue;
        PBInt goodsCount = PBInt.DefaultValue;
        PBDouble score = PBDouble.DefaultValue;
        base.ue_sure();
        goodsNo = this.sle_1.Text;
        scoreText = this.sle_2.Text;
        // The goods number must pass IsNumber, so text such as A12 or an empty field stops the
        // handler after a prompt, before any SQL runs.
        if ((bool)(Sybase.PowerBuilder.PBSystemFunctions.IsNumber(goodsNo) == new PBBoolean(false)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("货号录入格式不正确！"));
            return;
        }

        // The one-element array receives the count; the select writes into countResult[0], which
        // is copied back into goodsCount afterwards.
        IPBValue[] countResult = new IPBValue[] { goodsCount };
        DBStatement countStatement = new DBStatement(
            new string[] { "select count (*)    from GOODS    WHERE (GOODS.GDNO = ", ")AND    (GOODS.DELCD ='N')   " },
            new IPBValue[] { goodsNo });
        // Wraps the count statement with one output variable for the single scalar column.
        DBStatement countSelect = new DBStatement(countStatement, new DBOutputVarInfo[] { new DBOutputVarInfo(false) });
        PBSQL.Select(
            ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
            countSelect,
            new IPBValue[] { goodsNo },
            countResult,
            new PBDataType[] { PBDataType.Int },
            c__computer.GetCurrentApplication().front);
        goodsCount = (PBInt)countResult[0];
        // A count of 0 means no GOODS row has this GDNO with DELCD = 'N', so the goods number is
        // unknown or flagged deleted and nothing is written.
        if ((bool)((PBLong)goodsCount < (PBLong)new PBInt(1)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("货号不存在或已标记为删除!"));
            return;
        }

        // The value must be numeric or exactly the text NULL; any other text, including an empty
        // field, is rejected here.
        if ((bool)(Sybase.PowerBuilder.PBSystemFunctions.IsNumber(scoreText) == new PBBoolean(false)))
        {
            if (!(bool)(scoreText == new PBString("NULL")))
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("积分系数录入格式不正确！"));
                return;
            }
        }

        // Yes/No question with the second button (No) as the default; a result of 2 means No, so
        // the handler returns without writing.
        if ((bool)(Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("是否将") + goodsNo + new PBString("的积分设置为:") + scoreText + new PBString("?"), new PBIconValue(PBIcon.Question), new PBButtonValue(PBButton.YesNo), new PBInt(2)) == new PBInt(2)))
        {
            return;
        }

        // The text NULL clears the column instead of being converted to a number.
        if ((bool)(scoreText == new PBString("NULL")))
        {
            DBStatement clearStatement = new DBStatement(
                new string[] { "update GOODS    SET VIPSCORE = NULL    WHERE GOODS.GDNO = ", "    " },
                new IPBValue[] { goodsNo });
            // The goods number is passed as the statement's only value, placed between the two SQL
            // fragments.
            PBSQL.Update(
                ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
                clearStatement,
                new IPBValue[] { goodsNo },
                c__computer.GetCurrentApplication().front);
        }
        else
        {
            // Converts the already validated text, so 1.5 becomes 1.5, which is passed with
            // goodsNo into the update. The update matches on GDNO alone, since the DELCD check was
            // done by the count query.
            score = Sybase.PowerBuilder.PBSystemFunctions.Double((PBAny)scoreText);
            DBStatement scoreStatement = new DBStatement(
                new string[] { "update GOODS    SET VIPSCORE = ", "    WHERE GOODS.GDNO = ", "    " },
                new IPBValue[] { score, goodsNo });
            PBSQL.Update(
                ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
                scoreStatement,
                new IPBValue[] { score, goodsNo },
                c__computer.GetCurrentApplication().front);
        }

        // The front transaction's SQLCode after either update decides the outcome: nonzero shows
        // SQLErrText and rolls back, zero commits.
        if ((bool)(c__computer.GetCurrentApplication().front.SQLCode != (PBLong)new PBInt(0)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), c__computer.GetCurrentApplication().front.SQLErrText);
            PBSQL.Rollback(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, c__computer.GetCurrentApplication().front);
        }
        else
        {
            PBSQL.Commit(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, c__computer.GetCurrentApplication().front);
        }
        // The list is retrieved again after both commit and rollback.
        this.ue_refresh();
    }

    [PBEvent("resize")]
    [PBEventToken(PBEventTokens.pbm_size)]
    public override PBLong resize(PBULong sizetype, PBInt newwidth, PBInt newheight)
    {
        PBLong ll_rc = PBLong.DefaultValue;
        ll_rc = base.resize(sizetype, newwidth, newheight);
        // dw_main keeps a 400-unit band below it for the input row. With a workspace height of
        // 1400, dw_main becomes 1000 high, st_2 sits at 1302, st_1 at 1224, and both edits at
        // 1292.
        this.dw_main.Height = (PBInt)((PBLong)this.WorkSpaceHeight() - (PBLong)new PBInt(400));
        // st_2 anchors the row 98 units above the workspace bottom, and every other input-row
        // control is placed relative to it.
        this.st_2.Y = (PBInt)((PBLong)this.WorkSpaceHeight() - (PBLong)new PBInt(8) - (PBLong)new PBInt(90));
        this.st_1.Y = (PBInt)((PBLong)this.st_2.Y - (PBLong)new PBInt(8) - (PBLong)new PBInt(70));
        // The labels share st_2's Y so the row reads as one line.
        this.st_3.Y = this.st_2.Y;
        this.st_4.Y = this.st_2.Y;
        // The edits sit 10 units higher than the labels.
        this.sle_1.Y = (PBInt)((PBLong)this.st_2.Y - (PBLong)new PBInt(10));
        this.sle_2.Y = (PBInt)((PBLong)this.st_2.Y - (PBLong)new PBInt(10));
        return new PBLong(0);
    }

    [PBEvent("ue_refresh")]
    public override void ue_refresh()
    {
        base.ue_refresh();
        // Retrieve is called with no arguments, so it fills the list from the dw_goods data
        // object.
        this.dw_main.Retrieve();
    }

    // Nested DataWindow control for this window, bound to the dw_goods data object with a design
    // height of 1008.
    [PBFieldInfoCollection(new object[] { "Height", 1008, typeof(PBInt), "DataObject", "dw_goods", typeof(PBString) })]
    public class c__dw_main : c__w_basewin_base.c__dw_main
    {
        private void _init()
        {
            // Values here match the attribute on the class; OnInitialUpdate runs only after they
            // and the ID are set.
            this.Height = new PBInt(1008);
            this.DataObject = new PBString("dw_goods");
            this.ID = "dw_main";
            this.OnInitialUpdate();
        }

        public c__dw_main()
        {
            this._init();
        }
    }

    // Nested title label that only sets its ID; its text is assigned in open.
    public class c__st_title : c__w_basewin_base.c__st_title
    {
        private void _init()
        {
            this.ID = "st_title";
            this.OnInitialUpdate();
        }

        public c__st_title()
        {
            this._init();
        }
    }

    // Red note label above the input row saying the list shows only goods numbers not marked
    // deleted and whose value is not NULL.
    [PBFieldInfoCollection(new object[] { "X", 23, typeof(PBInt),
  "Y", 1184, typeof(PBInt),
  "Width", 1449, typeof(PBInt),
  "Height", 60, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 255, typeof(PBInt),
  "BackColor", 67108864, typeof(PBLong),
  "Text", "▲以上窗口只显示标记删除为否且积分系数不为NULL的货号", typeof(PBString),
  "FocusRectangle", false, typeof(PBBoolean) })]
    public class c__st_1 : Sybase.PowerBuilder.Web.PBStaticText
    {
        private void _init()
        {
            // Design position; resize replaces Y with st_2.Y minus 78 once the window is sized.
            this.X = new PBInt(23);
            this.Y = new PBInt(1184);
            this.Width = new PBInt(1449);
            this.Height = new PBInt(60);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = (PBLong)new PBInt(255);
            this.BackColor = new PBLong(67108864);
            this.Text = new PBString("▲以上窗口只显示标记删除为否且积分系数不为NULL的货号");
            this.FocusRectangle = new PBBoolean(false);
            this.ID = "st_1";
            this.OnInitialUpdate();
        }

        public c__st_1()
        {
            this._init();
        }
    }

    // Leading label of the input sentence, placed before the goods-number edit.
    [PBFieldInfoCollection(new object[] { "X", 23, typeof(PBInt),
  "Y", 1272, typeof(PBInt),
  "Width", 105, typeof(PBInt),
  "Height", 72, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 255, typeof(PBInt),
  "BackColor", 67108864, typeof(PBLong),
  "Text", "将", typeof(PBString),
  "FocusRectangle", false, typeof(PBBoolean) })]
    public class c__st_2 : Sybase.PowerBuilder.Web.PBStaticText
    {
        private void _init()
        {
            this.X = new PBInt(23);
            // Design Y only; resize recomputes it, and the rest of the row follows it.
            this.Y = new PBInt(1272);
            this.Width = new PBInt(105);
            this.Height = new PBInt(72);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = (PBLong)new PBInt(255);
            this.BackColor = new PBLong(67108864);
            this.Text = new PBString("将");
            this.FocusRectangle = new PBBoolean(false);
            this.ID = "st_2";
            this.OnInitialUpdate();
        }

        public c__st_2()
        {
            this._init();
        }
    }

    // Edit for the goods number that ue_sure reads. Its tab order of 20 puts it before sle_2.
    [PBFieldInfoCollection(new object[] { "X", 114, typeof(PBInt),
  "Y", 1256, typeof(PBInt),
  "Width", 402, typeof(PBInt),
  "Height", 84, typeof(PBInt),
  "TabOrder", 20, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 33554432, typeof(PBLong) })]
    public class c__sle_1 : Sybase.PowerBuilder.Web.PBSingleLineEdit
    {
        private void _init()
        {
            this.X = new PBInt(114);
            // Design Y; resize moves it to 10 units above st_2.
            this.Y = new PBInt(1256);
            this.Width = new PBInt(402);
            this.Height = new PBInt(84);
            this.TabOrder = new PBInt(20);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = new PBLong(33554432);
            this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
            this.ID = "sle_1";
            this.OnInitialUpdate();
        }

        public c__sle_1()
        {
            this._init();
        }
    }

    // Label between the two edits that introduces the new value.
    [PBFieldInfoCollection(new object[] { "X", 535, typeof(PBInt),
  "Y", 1276, typeof(PBInt),
  "Width", 425, typeof(PBInt),
  "Height", 48, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 255, typeof(PBInt),
  "BackColor", 67108864, typeof(PBLong),
  "Text", "积分系数设置为:", typeof(PBString),
  "FocusRectangle", false, typeof(PBBoolean) })]
    public class c__st_3 : Sybase.PowerBuilder.Web.PBStaticText
    {
        private void _init()
        {
            this.X = new PBInt(535);
            this.Y = new PBInt(1276);
            this.Width = new PBInt(425);
            this.Height = new PBInt(48);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = (PBLong)new PBInt(255);
            this.BackColor = new PBLong(67108864);
            this.Text = new PBString("积分系数设置为:");
            this.FocusRectangle = new PBBoolean(false);
            this.ID = "st_3";
            this.OnInitialUpdate();
        }

        public c__st_3()
        {
            this._init();
        }
    }

    // Edit for the new value, a number or the text NULL. Its tab order of 30 follows sle_1.
    [PBFieldInfoCollection(new object[] { "X", 969, typeof(PBInt),
  "Y", 1252, typeof(PBInt),
  "Width", 402, typeof(PBInt),
  "Height", 84, typeof(PBInt),
  "TabOrder", 30, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 33554432, typeof(PBLong) })]
    public class c__sle_2 : Sybase.PowerBuilder.Web.PBSingleLineEdit
    {
        private void _init()
        {
            this.X = new PBInt(969);
            // Design Y; resize aligns it with sle_1 at 10 units above st_2.
            this.Y = new PBInt(1252);
            this.Width = new PBInt(402);
            this.Height = new PBInt(84);
            this.TabOrder = new PBInt(30);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = new PBLong(33554432);
            this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
            this.ID = "sle_2";
            this.OnInitialUpdate();
        }

        public c__sle_2()
        {
            this._init();
        }
    }

    // Hint label after the value edit telling the user to type NULL to clear the value, the case
    // ue_sure handles with a separate update.
    [PBFieldInfoCollection(new object[] { "X", 1394, typeof(PBInt),
  "Y", 1276, typeof(PBInt),
  "Width", 672, typeof(PBInt),
  "Height", 48, typeof(PBInt),
  "BringToTop", true, typeof(PBBoolean),
  "TextSize", -9, typeof(PBInt),
  "Weight", 400, typeof(PBInt),
  "FaceName", "宋体", typeof(PBString),
  "TextColor", 255, typeof(PBInt),
  "BackColor", 67108864, typeof(PBLong),
  "Text", "（为空请输入NULL）", typeof(PBString),
  "FocusRectangle", false, typeof(PBBoolean) })]
    public class c__st_4 : Sybase.PowerBuilder.Web.PBStaticText
    {
        private void _init()
        {
            this.X = new PBInt(1394);
            // Design Y; resize sets it equal to st_2.Y.
            this.Y = new PBInt(1276);
            this.Width = new PBInt(672);
            this.Height = new PBInt(48);
            this.BringToTop = new PBBoolean(true);
            this.TextSize = new PBInt(-9);
            this.Weight = new PBInt(400);
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.FaceName = new PBString("宋体");
            this.TextColor = (PBLong)new PBInt(255);
            this.BackColor = new PBLong(67108864);
            this.Text = new PBString("（为空请输入NULL）");
            this.FocusRectangle = new PBBoolean(false);
            this.ID = "st_4";
            this.OnInitialUpdate();
        }

        public c__st_4()
        {
            this._init();
        }
    }
}
