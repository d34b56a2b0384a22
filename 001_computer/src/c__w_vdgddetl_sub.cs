/*
 * Window that lists records in a DataWindow and lets the user set new cancel dates on SUBCLS
 * records. Opening runs the base open, sets the toolbar through mf_toolbar and copies the title
 * label into the window title. ue_refresh binds dw_main to the application's front transaction and
 * retrieves. ue_modify walks the rows flagged in set1, reads each record's current cancel date and
 * delete flag, and either refuses with a message or updates and commits that row, then reloads the
 * list. Destroy frees the window's menu only if it is still valid.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.DB;

[PBGroupAttribute("w_vdgddetl_sub", PBGroupType.Window, "c:\\311\\311.pbl", null)]
public partial class c__w_vdgddetl_sub : c__w_basewin_base
{
    /// <summary>
    /// Typed view of the base control; the cast throws if the base holds anything other than a
    /// c__dw_main.
    /// </summary>
    public new c__dw_main dw_main
    {
        get { return (c__dw_main)base.dw_main; }
        set { base.dw_main = value; }
    }

    public new c__st_title st_title
    {
        get { return (c__st_title)base.st_title; }
        set { base.st_title = value; }
    }

    [PBEventAttribute("open")]
    [PBEventTokenAttribute(PBEventTokens.pbm_open)]
    public override PBLong open()
    {
        base.open();
        c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx"));
        // The label text comes from c__st_title._init, so the window title matches the label.
        base.Title = st_title.Text;
        // mf_toolbar is called twice, first with "sx" and then with "sx,xg,gl"; the argument
        // strings are passed as they stand.
        c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx,xg,gl"));
        return new PBLong(0);
    }

    [PBEventAttribute("create")]
    public override void create()
    {
        base.create();
    }

    [PBEventAttribute("destroy")]
    public override void destroy()
    {
        base.destroy();
        // Guards DestroyObject so a menu that is missing or already destroyed is not destroyed
        // again.
        if ((bool)PBSystemFunctions.IsValid((PBPowerObject)base.MenuID))
        {
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(base.MenuID);
        }
    }

    [PBEventAttribute("ue_refresh")]
    public override void ue_refresh()
    {
        base.ue_refresh();
        // SetTransObject must come before Retrieve so the DataWindow reads through the front
        // transaction.
        dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
        dw_main.Retrieve();
    }

    [PBEventAttribute("ue_modify")]
    public override void ue_modify()
    {
        PBInt row;
        PBString setFlag;
        PBString subclsNo;
        PBString inUse = PBString.DefaultValue;
        PBString delCd = PBString.DefaultValue;
        PBDateTime newCancelDate;
        PBDateTime currentCancelDate = PBDateTime.DefaultValue;

        base.ue_modify();

        // Rows are 1-based and RowCount is re-read on each pass; with zero rows the loop is
        // skipped, but the completion message below still appears.
        for (row = new PBInt(1); (bool)(row <= (PBInt)dw_main.RowCount()); row += new PBInt(1))
        {
            // Only rows whose set1 column equals "1" are checked and written; all other rows are
            // skipped.
            setFlag = dw_main.GetItemString((PBLong)row, new PBString("set1"));
            if (!(bool)(setFlag == new PBString("1")))
            {
                continue;
            }

            newCancelDate = dw_main.GetItemDateTime((PBLong)row, new PBString("vdiscdetl_canceldate"));
            subclsNo = dw_main.GetItemString((PBLong)row, new PBString("vdiscdetl_subclsno"));

            // Output slots for the SELECT; after the call, index 0 holds the cancel date, 1 INUSE
            // and 2 DELCD, in select-column order.
            IPBValue[] selectInto = new IPBValue[] { currentCancelDate, inUse, delCd };
            // The text fragments surround the single bound subclsNo parameter.
            DBStatement selectSql = new DBStatement(
                new string[]
                {
                    "select SUBCLS.CANCELDATE,   SUBCLS.INUSE,   SUBCLS.DELCD     from SUBCLS    WHERE SUBCLS.SUBCLSNO = ",
                    "    "
                },
                new IPBValue[] { subclsNo });
            DBStatement selectQuery = new DBStatement(
                selectSql,
                new DBOutputVarInfo[]
                {
                    new DBOutputVarInfo(false),
                    new DBOutputVarInfo(false),
                    new DBOutputVarInfo(false)
                });
            PBSQL.Select(
                ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
                selectQuery,
                new IPBValue[] { subclsNo },
                selectInto,
                new PBDataType[] { PBDataType.DateTime, PBDataType.String, PBDataType.String },
                c__computer.GetCurrentApplication().front);
            // Any nonzero SQLCode, including 100 for no matching record, shows the error text and
            // skips this row while the loop goes on.
            if ((bool)(c__computer.GetCurrentApplication().front.SQLCode != new PBLong(0)))
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), subclsNo + new PBString("查询失败，不能更改!") + c__computer.GetCurrentApplication().front.SQLErrText);
                continue;
            }
            currentCancelDate = (PBDateTime)selectInto[0];
            inUse = (PBString)selectInto[1];
            delCd = (PBString)selectInto[2];

            // The delete flag is tested first, so a record marked 'Y' is refused even when its
            // date is valid. The date test only blocks a new date strictly earlier than the stored
            // one: if the stored date is later, the row is refused, but an equal date passes to
            // the update.
            if ((bool)(delCd == new PBString("Y")))
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), subclsNo + new PBString("已标记删除，不能更改!"));
            }
            else if ((bool)(currentCancelDate > newCancelDate))
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), subclsNo + new PBString("要修改的取消时间比现取消时间还早，不能修改!"));
            }
            else
            {
                // The update sets INUSE to 'Y' and binds newCancelDate and then subclsNo, in the
                // same order as the fragment gaps.
                DBStatement updateSql = new DBStatement(
                    new string[]
                    {
                        "update SUBCLS    SET INUSE ='Y',   CANCELDATE = ",
                        "    WHERE SUBCLS.SUBCLSNO = ",
                        "    "
                    },
                    new IPBValue[] { newCancelDate, subclsNo });
                PBSQL.Update(
                    ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
                    updateSql,
                    new IPBValue[] { newCancelDate, subclsNo },
                    c__computer.GetCurrentApplication().front);
                // Each accepted row is committed on its own, and the update's SQLCode is not
                // checked before committing.
                PBSQL.Commit(
                    ((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,
                    c__computer.GetCurrentApplication().front);
            }
        }

        // This message appears after the loop even if rows were refused or failed; ue_refresh then
        // reloads the edited values.
        Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("修改完成"));
        ue_refresh();
    }

    [PBEventAttribute("closequery")]
    [PBEventTokenAttribute(PBEventTokens.pbm_closequery)]
    public override PBLong closequery()
    {
        // Returning 0 allows the close, and the base closequery is never called.
        return new PBLong(0);
    }

    public c__w_vdgddetl_sub()
    {
        _init();
    }

    [PBFieldInfoCollectionAttribute(new object[] { "DataObject", "dw_vdgdsdj", typeof(PBString) })]
    public class c__dw_main : c__w_basewin_base.c__dw_main
    {
        private void _init()
        {
            // DataObject names the DataWindow definition, and ID is set before OnInitialUpdate
            // runs.
            base.DataObject = new PBString("dw_vdgdsdj");
            base.ID = "dw_main";
            ((Sybase.PowerBuilder.Web.PBWindowObject)this).OnInitialUpdate();
        }

        public c__dw_main()
        {
            _init();
        }
    }

    [PBFieldInfoCollectionAttribute(new object[] { "Text", "次分类有效时间设置", typeof(PBString) })]
    public class c__st_title : c__w_basewin_base.c__st_title
    {
        private void _init()
        {
            // The window's open copies this text into its title.
            Text = new PBString("次分类有效时间设置");
            base.ID = "st_title";
            ((Sybase.PowerBuilder.Web.PBWindowObject)this).OnInitialUpdate();
        }

        public c__st_title()
        {
            _init();
        }
    }
}
