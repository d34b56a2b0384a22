/*
 * Shows a master-detail window where the head DataWindow's rows are retrieved when the window
 * opens. Each time row focus moves in the head, that row's subclsno value is passed as the
 * retrieval argument to the main DataWindow. Both DataWindows use the application's front
 * transaction, which open binds before the first Retrieve. Save-as and filter act on the head
 * DataWindow only. The nested control classes set their DataObject, scroll bars, ID and title text
 * when constructed.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

[PBGroupAttribute("w_subcls_date", PBGroupType.Window, "c:\\311\\311.pbl", null)]
public partial class c__w_subcls_date : c__w_basewin_base2
{
    /// <summary>
    /// Each typed property casts the base member, so the base must hold an instance of the matching
    /// nested class or the getter throws InvalidCastException.
    /// </summary>
    public new c__w_subcls_date.c__dw_head dw_head
    {
        // accessors
        get
        {
            return (c__w_subcls_date.c__dw_head)base.dw_head;
        }
        set
        {
            base.dw_head = value;
        }
    }
    public new c__w_subcls_date.c__dw_main dw_main
    {
        // accessors
        get
        {
            return (c__w_subcls_date.c__dw_main)base.dw_main;
        }
        set
        {
            base.dw_main = value;
        }
    }
    public new c__w_subcls_date.c__st_title st_title
    {
        // accessors
        get
        {
            return (c__w_subcls_date.c__st_title)base.st_title;
        }
        set
        {
            base.st_title = value;
        }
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

        // The menu object is destroyed only when it is still valid, after the base teardown.
        if (global::Sybase.PowerBuilder.PBSystemFunctions.IsValid(this.MenuID))
            ((IPBSession)PBSession.CurrentSession).DestroyObject(this.MenuID);
    }

    [PBEventAttribute("open")]
    [PBEventTokenAttribute(PBEventTokens.pbm_open)]
    public override PBLong open()
    {
        PBLong result = PBLong.DefaultValue;
        result = base.open();
        c__computer.GetCurrentApplication().m_gift_main.mf_toolbar(new PBString("sx,dc,gl"));
        // Both DataWindows need the transaction set before any Retrieve; dw_main is not retrieved
        // here but from the head's rowfocuschanged.
        this.dw_head.SetTransObject(c__computer.GetCurrentApplication().front);
        this.dw_main.SetTransObject(c__computer.GetCurrentApplication().front);
        this.dw_head.Retrieve();
        // Returns 0 whatever the base handler returned.
        return new PBLong(0);
    }

    [PBEventAttribute("ue_saveas")]
    public override void ue_saveas()
    {
        base.ue_saveas();
        // With no arguments, PowerBuilder's SaveAs prompts the user for a file and format.
        this.dw_head.SaveAs();
    }

    [PBEventAttribute("ue_filter")]
    public override void ue_filter()
    {
        // The head DataWindow is the parameter handed to the filter window, whose reference is
        // stored on the application object.
        Sybase.PowerBuilder.Web.PBSystemFunctions.OpenWithParm<c__w_filter>(ref c__computer.GetCurrentApplication().w_filter, this.dw_head);
    }

    public c__w_subcls_date()
    {
        this._init();
    }

    [PBFieldInfoCollectionAttribute(new object[] {"DataObject","dw_subcls_date",typeof(PBString),"HScrollBar",true,typeof(PBBoolean),"VScrollBar",true,typeof(PBBoolean)})]
    public class c__dw_head : c__w_basewin_base2.c__dw_head
    {
        [PBEventAttribute("rowfocuschanged")]
        [PBEventTokenAttribute(PBEventTokens.pbm_dwnrowchange)]
        public override PBLong rowfocuschanged(PBLong currentrow)
        {
            PBLong result = PBLong.DefaultValue;
            result = base.rowfocuschanged(currentrow);
            ((c__w_subcls_date)this.Parent).dw_main.Retrieve(this.GetItemString(currentrow, new PBString("subclsno")));
            return new PBLong(0);
        }

        private void _init()
        {
            this.DataObject = new PBString("dw_subcls_date");
            this.HScrollBar = new PBBoolean(true);
            this.VScrollBar = new PBBoolean(true);
            this.ID = "dw_head";
            // Subscribing the override here is what connects row changes to the detail refresh.
            this.RowFocusChangedEvent += new PBM_EventHandler_l(this.rowfocuschanged);
            // Runs only after the DataObject, scroll bars and ID are assigned.
            this.OnInitialUpdate();
        }

        public c__dw_head()
        {
            this._init();
        }

    }

    [PBFieldInfoCollectionAttribute(new object[] {"DataObject","dw_subcls_date_detail",typeof(PBString)})]
    public class c__dw_main : c__w_basewin_base2.c__dw_main
    {
        private void _init()
        {
            // This detail object is retrieved with one argument, the subclsno supplied by the
            // head's row-focus handler.
            this.DataObject = new PBString("dw_subcls_date_detail");
            this.ID = "dw_main";
            this.OnInitialUpdate();
        }

        public c__dw_main()
        {
            this._init();
        }

    }

    [PBFieldInfoCollectionAttribute(new object[] {"Text","次分类取消日期预警(15天)",typeof(PBString)})]
    public class c__st_title : c__w_basewin_base2.c__st_title
    {
        private void _init()
        {
            this.Text = new PBString("次分类取消日期预警(15天)");
            this.ID = "st_title";
            this.OnInitialUpdate();
        }

        public c__st_title()
        {
            this._init();
        }

    }

}
