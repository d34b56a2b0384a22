/*
 * A frame window that hosts an MDI client and optionally a menu. create instantiates the
 * m_gift_main menu only when MenuName matches that name, and then always creates the MDI client.
 * open applies toolbar settings to the running application object. destroy releases the menu only
 * if it is valid, then releases the MDI client.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
[PBGroup("w_main_base", PBGroupType.Window, @"c:\311\311.pbl", null)]
[PBFieldInfoCollection(new object[] { "Width", 2533, typeof(PBInt), "Height", 1484, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "电脑部库存管理系统V0.1", typeof(PBString), "MenuName", "m_gift_main", typeof(PBString), "ControlMenu", true, typeof(PBBoolean), "MinBox", true, typeof(PBBoolean), "MaxBox", true, typeof(PBBoolean), "Resizable", true, typeof(PBBoolean), "BackColor", 67108864, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean) })]
public partial class c__w_main_base : PBWindow
{
    public c__mdi_1 mdi_1 = null;
    [PBEventToken(PBEventTokens.pbm_open)]
    [PBEvent("open")]
    public override PBLong open()
    {
        // These settings go on the application object, so they affect toolbars for the whole
        // application and not just this window.
        PBApplication lnv_app = null;
        lnv_app = Sybase.PowerBuilder.Web.PBSystemFunctions.GetApplication();
        lnv_app.ToolbarPopMenuText = new PBString(@"左边,顶端,右边,底端,浮动,显示文本,显示提示");
        lnv_app.ToolbarFrameTitle = new PBString("大工具条");
        lnv_app.ToolbarSheetTitle = new PBString("小工具条");
        // Lets users rearrange toolbars, shows tips, and hides text on toolbar buttons.
        lnv_app.ToolbarUserControl = new PBBoolean(true);
        lnv_app.ToolbarTips = new PBBoolean(true);
        lnv_app.ToolbarText = new PBBoolean(false);
        return new PBLong(0);
    }

    [PBEvent("create")]
    public override void create()
    {
        // When MenuName is anything else, no menu instance is created here, which is why destroy
        // checks IsValid before releasing MenuID.
        if (this.MenuName == new PBString("m_gift_main"))
        {
            this.MenuID = (c__m_gift_main)CreateInstance(this, typeof(c__m_gift_main));
        }
        mdi_1 = (c__mdi_1)CreateInstance(this, "c__mdi_1");
        // The control array holds a single element, the MDI client, with bounds 1 to 1.
        this.Control.AssignFrom(new PBBoundedArray(typeof(c__mdi_1), new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[] {1, 1}), new c__mdi_1[] {mdi_1}));
    }

    [PBEvent("destroy")]
    public override void destroy()
    {
        if ((PBBoolean)Sybase.PowerBuilder.PBSystemFunctions.IsValid((PBPowerObject)(this.MenuID)))
        {
            PBSession.CurrentSession.DestroyObject(this.MenuID);
        }
        PBSession.CurrentSession.DestroyObject(mdi_1);
    }

    public c__w_main_base() : base()
    {
        _init();
    }

    [PBFieldInfoCollection(new object[] { "BackColor", 268435456, typeof(PBLong) })]
    public class c__mdi_1 : PBMDIClient
    {
        void _init()
        {
            this.BackColor = new PBLong(268435456);
        }

        public c__mdi_1() : base()
        {
            _init();
        }
    }
}
