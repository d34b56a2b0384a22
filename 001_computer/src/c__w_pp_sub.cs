/*
 * A window derived from c__w_basewin_base2 that re-exposes dw_head, dw_main and st_title as this
 * file's subclasses. open runs the base open, sets the menu toolbar, binds dw_head to the
 * application's front transaction and calls ue_refresh. ue_refresh retrieves dw_head and clears
 * dw_main. It then loads department/brand pairs into a temporary datastore, and for each pair it
 * filters dw_head and copies the filtered group into dw_main when the group's rows do not all
 * share one reference discount. ue_saveas saves dw_main, so what gets saved is only the copied
 * groups.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
[PBGroup("w_pp_sub", PBGroupType.Window, @"c:\311\311.pbl", null)]
public partial class c__w_pp_sub : c__w_basewin_base2
{
    #region CONTROLS

    /// <summary>
    /// Each property hides the base field with new and casts on get, so the cast throws if the base
    /// field holds a control of another type.
    /// </summary>
    public new c__dw_head dw_head
    {
        get { return (c__dw_head)base.dw_head; }
        set { base.dw_head = value; }
    }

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
    #endregion

    [PBEvent("create")]
    public override void create()
    {
        base.create();
    }

    [PBEvent("destroy")]
    public override void destroy()
    {
        base.destroy();
        // The menu is released after the base destroy, and only when it is valid.
        if ((PBBoolean)Sybase.PowerBuilder.PBSystemFunctions.IsValid((PBPowerObject)(this.MenuID)))
        {
            PBSession.CurrentSession.DestroyObject(this.MenuID);
        }
    }

    [PBEvent("open")]
    [PBEventToken(PBEventTokens.pbm_open)]
    public override PBLong open()
    {
        PBLong ll_rc = PBLong.DefaultValue;
        ll_rc = base.open();
        global::c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx,dc"));
        // dw_head must be bound before ue_refresh, since ue_refresh retrieves through it. dw_main
        // is never bound because it only receives copied rows.
        dw_head.SetTransObject(global::c__computer.GetCurrentApplication().front);
        ue_refresh();
        return new PBLong(0);
    }

    [PBEvent("ue_refresh")]
    public override void ue_refresh()
    {
        Sybase.PowerBuilder.Web.PBDataStore lds_supplier_ref = null;

        PBString ls_menu_id = PBString.DefaultValue;

        PBString ls_brd_idlist = PBString.DefaultValue;

        PBString ls_supplier = PBString.DefaultValue;

        PBString ls_filter = PBString.DefaultValue;
        PBString ls_ppv = PBString.DefaultValue;
        PBDouble ldc_dis = PBDouble.DefaultValue;
        PBInt li_row = PBInt.DefaultValue;
        PBInt li_filter_row = PBInt.DefaultValue;
        PBBoolean lb_insert = new PBBoolean(false);
        base.ue_refresh();
        dw_head.Retrieve();
        // Clearing dw_main first stops repeated refreshes from appending the same groups again.
        dw_main.Reset();
        // The datastore exists only for this call and is destroyed after the loop.
        lds_supplier_ref = (Sybase.PowerBuilder.Web.PBDataStore)CreateInstance(typeof(Sybase.PowerBuilder.Web.PBDataStore));
        lds_supplier_ref.DataObject = new PBString("dw_pp_sub_1");
        lds_supplier_ref.SetTransObject(global::c__computer.GetCurrentApplication().front);
        lds_supplier_ref.Retrieve();
        for (li_row = new PBInt(1); li_row <= (PBInt)lds_supplier_ref.RowCount(); li_row += (PBInt)(short)1)
        {
            ls_menu_id = lds_supplier_ref.GetItemString(li_row, new PBString("subcls_deptno"));
            ls_brd_idlist = lds_supplier_ref.GetItemString(li_row, new PBString("hqcflppda_brd_id"));
            // For example, deptno D1 and brand B2 give the filter "subcls_deptno ='D1' and
            // hqcflppda_brd_id ='B2'", which leaves only that pair's rows visible in dw_head.
            ls_filter = new PBString("subcls_deptno ='") + ls_menu_id + new PBString("' and  hqcflppda_brd_id ='") + ls_brd_idlist + new PBString("'");
            dw_head.SetFilter(ls_filter);
            dw_head.Filter();
            // The reference discount is reset to null for each pair, so it stays null when no row
            // in the group has pflag Y.
            ldc_dis = PBDouble.NullValue;
            // Each row flagged Y overwrites ldc_dis, so the last Y row in the filtered group
            // supplies the reference discount.
            for (li_filter_row = new PBInt(1); li_filter_row <= (PBInt)dw_head.RowCount(); li_filter_row += (PBInt)(short)1)
            {
                if (dw_head.GetItemString(li_filter_row, new PBString("subcls_pflag")) == new PBString("Y"))
                {
                    ls_ppv = new PBString("Y");
                    ls_supplier = dw_head.GetItemString(li_filter_row, new PBString("hqcflkhdjb_lcl_id"));
                    ldc_dis = (PBDouble)dw_head.GetItemDecimal(li_filter_row, new PBString("subclsvenref_initdiscount"));
                }
                else
                {
                    ls_ppv = new PBString("N");
                }
            }
            lb_insert = new PBBoolean(false);
            // lb_insert becomes true if any row's discount differs from the reference. For
            // example, discounts 5, 5 and 7 with a Y row at 5 trigger a copy, while 5, 5 and 5 do
            // not.
            for (li_filter_row = new PBInt(1); li_filter_row <= (PBInt)dw_head.RowCount(); li_filter_row += (PBInt)(short)1)
            {
                if ((PBDouble)dw_head.GetItemDecimal(li_filter_row, new PBString("subclsvenref_initdiscount")) != ldc_dis)
                {
                    lb_insert = new PBBoolean(true);
                }
            }
            if (lb_insert == new PBBoolean(true))
            {
                // Copies the whole filtered group, rows 1 to RowCount, onto the end of dw_main. If
                // dw_main has 4 rows and the group has 3, the group lands at rows 5 to 7.
                dw_head.RowsCopy(new PBInt(1), dw_head.RowCount(), new PBDWBufferValue(PBDWBuffer.Primary), dw_main, (dw_main.RowCount() + (PBLong)new PBInt(1)), new PBDWBufferValue(PBDWBuffer.Primary));
            }
            dw_head.SetFilter(new PBString(""));
            dw_head.Filter();

        }
        PBSession.CurrentSession.DestroyObject(lds_supplier_ref);
    }

    [PBEvent("ue_saveas")]
    public override void ue_saveas()
    {
        base.ue_saveas();
        // Called with no arguments, this saves the rows of dw_main, not dw_head.
        dw_main.SaveAs();
    }

    public c__w_pp_sub() : base()
    {
        _init();
    }

    [PBFieldInfoCollection(new object[] { "DataObject", "dw_pp_sub", typeof(PBString), "HScrollBar", true, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean) })]
    public class c__dw_head : c__w_basewin_base2.c__dw_head
    {
        void _init()
        {
            this.DataObject = new PBString("dw_pp_sub");
            this.HScrollBar = new PBBoolean(true);
            this.VScrollBar = new PBBoolean(true);
            this.ID = "dw_head";
            this.OnInitialUpdate();
        }

        public c__dw_head() : base()
        {
            _init();
        }
    }
    /// <summary>
    /// dw_main uses the same DataObject as dw_head, which keeps the column layouts identical so
    /// RowsCopy can move rows between them.
    /// </summary>
    [PBFieldInfoCollection(new object[] { "DataObject", "dw_pp_sub", typeof(PBString) })]
    public class c__dw_main : c__w_basewin_base2.c__dw_main
    {
        void _init()
        {
            this.DataObject = new PBString("dw_pp_sub");
            this.ID = "dw_main";
            this.OnInitialUpdate();
        }

        public c__dw_main() : base()
        {
            _init();
        }

    }
    /// <summary>
    /// Only the ID is set here, so all other title settings come from the base window's control.
    /// </summary>
    public class c__st_title : c__w_basewin_base2.c__st_title
    {
        void _init()
        {
            this.ID = "st_title";
            this.OnInitialUpdate();
        }

        public c__st_title() : base()
        {
            _init();
        }

    }


}
