/*
 * A print-preview test window that holds one DataWindow and two buttons. Its create event builds
 * the three controls, and its open event then fills in the application's shared sqlca transaction
 * for an ODBC connection, connects with PBSQL.Start, binds dw_test to sqlca and retrieves rows.
 * The close event disconnects that same sqlca. Each button reaches dw_test through its Parent
 * window and hands it to a global print-preview function. cb_1 checks that function's boolean
 * result, while cb_2 ignores the result of its popup variant.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Sybase.PowerBuilder.DB;
[PBGroup("w_main", PBGroupType.Window, @"c:\311\printview.pbl", null)]
[PBFieldInfoCollection(new object[] { "X", 1056, typeof(PBInt), "Y", 484, typeof(PBInt), "Width", 2501, typeof(PBInt), "Height", 1160, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", @"通用打印预览程序 ----------- 流方辛苦之作。", typeof(PBString), "BackColor", 79741120, typeof(PBLong), "ControlMenu", true, typeof(PBBoolean), "MinBox", true, typeof(PBBoolean) })]
public partial class c__w_main : PBWindow
{
    // These fields start null and are only set in create, so open and the button handlers depend
    // on create having run first.
    public c__dw_test dw_test = null;
    public c__cb_2 cb_2 = null;
    public c__cb_1 cb_1 = null;
    [PBEvent("create")]
    public override void create()
    {
        dw_test = (c__dw_test)CreateInstance(this, "c__dw_test");
        cb_2 = (c__cb_2)CreateInstance(this, "c__cb_2");
        cb_1 = (c__cb_1)CreateInstance(this, "c__cb_1");
        // The control array is 1-based with bounds 1 to 3, and its element order matches the three
        // instances created above.
        this.Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[] {1, 3}), new PBDragObject[] {dw_test, cb_2, cb_1}));
    }

    [PBEvent("destroy")]
    public override void destroy()
    {
        // Releases exactly the three instances that create made.
        PBSession.CurrentSession.DestroyObject(dw_test);
        PBSession.CurrentSession.DestroyObject(cb_2);
        PBSession.CurrentSession.DestroyObject(cb_1);
    }

    [PBEventToken(PBEventTokens.pbm_open)]
    [PBEvent("open")]
    public override PBLong open()
    {
        // All sqlca properties must be assigned before PBSQL.Start below, because the connection
        // is opened from these values.
        global::c__computer.GetCurrentApplication().sqlca.DBMS = new PBString("ODBC");
        global::c__computer.GetCurrentApplication().sqlca.Database = new PBString("Powersoft Demo DB V6");
        // With AutoCommit off, any changes made over this transaction need an explicit commit.
        global::c__computer.GetCurrentApplication().sqlca.AutoCommit = new PBBoolean(false);
        global::c__computer.GetCurrentApplication().sqlca.DBParm = new PBString("ConnectString='DSN=Powersoft Demo DB V6;UID=dba;PWD=YOUR_PASSWORD'");
        PBSQL.Start(PBSession.CurrentSession.rtthis, global::c__computer.GetCurrentApplication().sqlca, global::c__computer.GetCurrentApplication().FreeDBLibraries);
        // SetTransObject has to come before Retrieve so the DataWindow queries through the sqlca
        // connection opened just above.
        dw_test.SetTransObject(global::c__computer.GetCurrentApplication().sqlca);
        dw_test.Retrieve();
        return new PBLong(0);
    }

    [PBEvent("close")]
    [PBEventToken(PBEventTokens.pbm_close)]
    public override PBLong close()
    {
        // Disconnects the sqlca transaction that open connected, using the same session and
        // transaction object.
        PBSQL.Stop(PBSession.CurrentSession.rtthis, global::c__computer.GetCurrentApplication().sqlca);
        return new PBLong(0);
    }

    public c__w_main() : base()
    {
        _init();
    }

    [PBFieldInfoCollection(new object[] { "X", 32, typeof(PBInt), "Y", 16, typeof(PBInt), "Width", 1582, typeof(PBInt), "Height", 1028, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "DataObject", "d_printview_test", typeof(PBString), "LiveScroll", true, typeof(PBBoolean) })]
    public class c__dw_test : PBDataWindow
    {
        // Each property is assigned first and OnInitialUpdate is called last, so the control
        // initialises with its final settings.
        void _init()
        {
            this.X = new PBInt(32);
            this.Y = new PBInt(16);
            this.Width = new PBInt(1582);
            this.Height = new PBInt(1028);
            this.TabOrder = new PBInt(20);
            // Names the DataWindow definition whose rows open retrieves.
            this.DataObject = new PBString("d_printview_test");
            this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
            this.LiveScroll = new PBBoolean(true);
            this.ID = "dw_test";
            this.OnInitialUpdate();
        }

        public c__dw_test() : base()
        {
            _init();
        }
    }
    [PBFieldInfoCollection(new object[] { "X", 1673, typeof(PBInt), "Y", 192, typeof(PBInt), "Width", 731, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "Text", "Popup Print preview", typeof(PBString), "TextSize", -8, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "MS Sans Serif", typeof(PBString) })]
    public class c__cb_2 : PBCommandButton
    {
        // Shows the popup preview for the window's dw_test and returns 0 whatever the preview
        // does.
        [PBEvent("clicked")]
        [PBEventToken(PBEventTokens.pbm_bnclicked)]
        public override PBLong clicked()
        {
            // The Parent cast only works while this button sits on a c__w_main, because that is
            // how it reaches its sibling dw_test.
            global::c__gf_dw_printpreview_popup.gf_dw_printpreview_popup(((c__w_main)this.Parent).dw_test);
            return new PBLong(0);
        }



        void _init()
        {
            this.X = new PBInt(1673);
            this.Y = new PBInt(192);
            this.Width = new PBInt(731);
            this.Height = new PBInt(108);
            this.TabOrder = new PBInt(30);
            this.Text = new PBString("Popup Print preview");
            this.TextSize = new PBInt(-8);
            this.Weight = new PBInt(400);
            this.FaceName = new PBString("MS Sans Serif");
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
            this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.ID = "cb_2";
            // Wiring ClickedEvent to the clicked override is what makes a click run it, and it is
            // done before OnInitialUpdate.
            this.ClickedEvent += this.clicked;
            this.OnInitialUpdate();
        }

        public c__cb_2() : base()
        {
            _init();
        }
    }
    [PBFieldInfoCollection(new object[] { "X", 1673, typeof(PBInt), "Y", 32, typeof(PBInt), "Width", 731, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "Text", "Response Print preview", typeof(PBString), "TextSize", -8, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "MS Sans Serif", typeof(PBString) })]
    public class c__cb_1 : PBCommandButton
    {
        [PBEvent("clicked")]
        [PBEventToken(PBEventTokens.pbm_bnclicked)]
        public override PBLong clicked()
        {
            // The preview function's result is cast to bool: true shows the success message and
            // false shows the cancel message.
            if ((bool)global::c__gf_dw_printpreview.gf_dw_printpreview(((c__w_main)this.Parent).dw_test))
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("Print"), new PBString("Print Success"));
            }
            else
            {
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("print"), new PBString("print cancel"));
            }
            return new PBLong(0);
        }



        void _init()
        {
            this.X = new PBInt(1673);
            this.Y = new PBInt(32);
            this.Width = new PBInt(731);
            this.Height = new PBInt(108);
            // A TabOrder of 10 puts this button first in tab order, ahead of dw_test at 20 and
            // cb_2 at 30.
            this.TabOrder = new PBInt(10);
            this.Text = new PBString("Response Print preview");
            this.TextSize = new PBInt(-8);
            this.Weight = new PBInt(400);
            this.FaceName = new PBString("MS Sans Serif");
            this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
            this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
            this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
            this.ID = "cb_1";
            this.ClickedEvent += this.clicked;
            this.OnInitialUpdate();
        }

        public c__cb_1() : base()
        {
            _init();
        }
    }
}
