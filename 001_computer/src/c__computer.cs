/*
 * Defines the application object of the "computer" PowerBuilder application for the web runtime.
 * InitSession configures the session libraries before a session is created, create builds the
 * standard message, transaction, SQL area and error objects, and open logs on to four databases.
 * For the front and lgfront servers, open first connects with a fixed login, reads a stored
 * password, passes it through f_get_dbpass_new and the native GetDecryption call, then reconnects
 * as shop. The back and lgback connections reuse the password recovered from the server set up
 * just before them. Instance fields hold the connections and references to the application's
 * windows and objects.
 */
using PBWebApp;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.DB;
using Sybase.PowerBuilder.Web;
using works;
using computer;
using System;
using System.ComponentModel;
using System.Data;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Text;

[PBGroup("computer", PBGroupType.Application, "c:\\311\\311.pbl", null)]
[PBFieldInfoCollection(new object[] { "AppName", "computer", typeof(PBString) })]
public partial class c__computer : PBApplication
{
    // Holds the system name and version that open sets; InitUnInitedVariables creates the
    // instance.
    [PBVariable(VariableTypeKind.Instance, "str_sys", null, "computer", null, null, "str_sys")]
    public c__str_system str_sys;

    // Native entry point behind getdecryption; psw is marshalled as an ANSI buffer the callee can
    // write into, and pswchar as the input string.
    [DllImport("CurveParser.dll", CharSet=CharSet.Ansi, EntryPoint="GetDecryption")]
    public static extern void __PBExternal_getdecryption(StringBuilder psw, string pswchar);
    // Returns the running application cast to c__computer, or null if the current application is
    // of another type; on the first call it also points the computer field at itself.
    public static c__computer GetCurrentApplication()
    {
        c__computer computer1 = PBApplication.CurrentApplication as c__computer;
        if ((computer1 != null) && (computer1.computer == null))
        {
            computer1.computer = computer1;
        }
        return computer1;
    }

    // Exposes the error object that create instantiates; it is null until create has run.
    public override PBError Error
    {
        get
        {
            return this.error;
        }
    }

    public override PBMessage Message
    {
        get
        {
            return this.message;
        }
    }

    // Wraps the native call with PowerBuilder string semantics. A non-null psw is copied into a
    // StringBuilder sized to its length, so the 128 spaces that open passes give a buffer of 128.
    // The buffer's contents are then copied back into psw. A null psw passes a null buffer and
    // leaves psw unchanged.
    [PBFunction("getdecryption", new string[] { "ref string", "string" }, PBModifier.PUBLIC, PBFunctionType.External, "CurveParser.dll")]
    public static void getdecryption(ref PBString psw, PBString pswchar)
    {
        StringBuilder pswvb;
        string local2;
        bool local1;
        object[] objArray1;
        try
        {
            local1 = !psw.Null;
            if (!local1)
            {
                pswvb = null;
            }
            else
            {
                pswvb = new StringBuilder(psw.Length);
                pswvb.Append(psw.Value);
            }
            local2 = (string) pswchar;
            c__computer.__PBExternal_getdecryption(pswvb, local2);
            local1 = pswvb == null;
            if (!local1)
            {
                psw = (PBString) pswvb.ToString();
            }
        }
        catch (DllNotFoundException)
        {
            // A missing DLL is turned into a PowerBuilder runtime error that names the library,
            // instead of escaping as a .NET exception.
            objArray1 = new object[] { "CurveParser.dll" };
            PBRuntimeError.Throw(RuntimeErrorCode.FunctionLoadFailed, objArray1);
        }
        catch (EntryPointNotFoundException)
        {
            // A missing export is reported with the function name and the character set used.
            objArray1 = new object[] { "GetDecryption;Ansi" };
            PBRuntimeError.Throw(RuntimeErrorCode.BadFunctionSpecified, objArray1);
        }
    }

    // Instantiates the built-in objects; the Error and Message properties and destroy all depend
    // on these fields.
    [PBEvent("create")]
    public override void create()
    {
        base.AppName = new PBString("computer");
        this.message = (PBMessage) base.CreateInstance(typeof(PBMessage));
        this.sqlca = (PBTransaction) base.CreateInstance(typeof(PBTransaction));
        this.sqlda = (PBDynamicDescriptionArea) base.CreateInstance(typeof(PBDynamicDescriptionArea));
        this.sqlsa = (PBDynamicStagingArea) base.CreateInstance(typeof(PBDynamicStagingArea));
        this.error = (PBError) base.CreateInstance(typeof(PBError));
    }

    // Releases the five objects created in create through the current session; the front, back,
    // lgfront and lgback connections are not destroyed here.
    [PBEvent("destroy")]
    public override void destroy()
    {
        ((IPBSession) Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sqlca);
        ((IPBSession) Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sqlda);
        ((IPBSession) Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sqlsa);
        ((IPBSession) Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.error);
        ((IPBSession) Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.message);
    }

    [PBEvent("open")]
    public override void open(PBString commandline)
    {
        PBString ls_pswchar = PBString.DefaultValue;
        PBString ls_psw = PBString.DefaultValue;
        // Fills the shared system structure with the name and version strings.
        this.str_sys.systemname = new PBString("电脑部应用系统");
        this.str_sys.ver = new PBString("BETE0.1");
        // This first logon to front uses a fixed login only to read the stored password.
        this.front = (PBTransaction) base.CreateInstance(typeof(PBTransaction));
        this.front.DBMS = new PBString("SYC Adaptive Server Enterprise");
        this.front.Database = new PBString("posadmin");
        this.front.LogPass = new PBString("<db-password>");
        this.front.ServerName = new PBString("gyfront");
        this.front.LogID = new PBString("localid");
        this.front.AutoCommit = new PBBoolean(false);
        this.front.DBParm = new PBString("PBCatalogOwner='shop',Release='10.X',HOST='JXC'");
        // FreeDBLibraries is read from the application and passed to every connect in this method.
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.front, (bool) GetCurrentApplication().FreeDBLibraries);
        // The output array is seeded with ls_pswchar; Select writes the LOGPASS value of
        // SYSTEMINFO row '01' into slot 0, and the next line reads it back.
        IPBValue[] valueArray1 = new IPBValue[] { ls_pswchar };
        PBDataType[] typeArray1 = new PBDataType[] { PBDataType.String };
        PBSQL.Select(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, new DBStatement(new DBStatement(new string[] { "select shop.SYSTEMINFO.LOGPASS     from shop.SYSTEMINFO    WHERE shop.SYSTEMINFO.SYSTEMNO ='01'    " }, (IPBValue[]) null), new DBOutputVarInfo[] { new DBOutputVarInfo(false) }), (IPBValue[]) null, valueArray1, typeArray1, this.front);
        ls_pswchar = (PBString) valueArray1[0];
        // A string of 128 spaces gives the native decryption a buffer of that size to write into.
        ls_psw = Sybase.PowerBuilder.PBSystemFunctions.Space((PBLong) new PBInt(128));
        // The fetched value is transformed by f_get_dbpass_new before decryption, and the
        // decrypted text ends up in ls_psw.
        ls_pswchar = c__f_get_dbpass_new.f_get_dbpass_new(ref ls_pswchar);
        getdecryption(ref ls_psw, ls_pswchar);
        // The temporary session is closed before reconnecting as shop with the recovered password.
        PBSQL.Stop(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.front);
        this.front.LogPass = ls_psw;
        this.front.LogID = new PBString("shop");
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.front, (bool) GetCurrentApplication().FreeDBLibraries);
        // A nonzero SQLCode after connecting means the logon failed; front is required, so the
        // user is told and the application is halted.
        if ((bool) (this.front.SQLCode != (PBLong) new PBInt(0)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), new PBString("front连接失败:") + this.front.SQLErrText);
            PBApplication.CurrentApplication.Halt(false);
        }
        // back has no fetch step and reuses the ls_psw obtained through front.
        this.back = (PBTransaction) base.CreateInstance(typeof(PBTransaction));
        this.back.DBMS = new PBString("SYC Adaptive Server Enterprise");
        this.back.Database = new PBString("posadmin");
        this.back.LogPass = ls_psw;
        this.back.ServerName = new PBString("gyback");
        this.back.LogID = new PBString("shop");
        this.back.AutoCommit = new PBBoolean(false);
        this.back.DBParm = new PBString("PBCatalogOwner='shop',Release='10.X',HOST='JXC'");
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.back, (bool) GetCurrentApplication().FreeDBLibraries);
        if ((bool) (this.back.SQLCode != (PBLong) new PBInt(0)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), new PBString("back连接失败:") + this.back.SQLErrText);
            PBApplication.CurrentApplication.Halt(false);
        }
        // lgfront repeats the fetch-and-decrypt sequence against its own server, so ls_psw is
        // replaced by the password stored there.
        this.lgfront = (PBTransaction) base.CreateInstance(typeof(PBTransaction));
        this.lgfront.DBMS = new PBString("SYC Adaptive Server Enterprise");
        this.lgfront.Database = new PBString("posadmin");
        this.lgfront.LogPass = new PBString("<db-password>");
        this.lgfront.ServerName = new PBString("lgfront");
        this.lgfront.LogID = new PBString("localid");
        this.lgfront.AutoCommit = new PBBoolean(false);
        this.lgfront.DBParm = new PBString("PBCatalogOwner='shop',Release='10.X',HOST='JXC'");
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.lgfront, (bool) GetCurrentApplication().FreeDBLibraries);
        IPBValue[] valueArray2 = new IPBValue[] { ls_pswchar };
        PBDataType[] typeArray2 = new PBDataType[] { PBDataType.String };
        PBSQL.Select(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, new DBStatement(new DBStatement(new string[] { "select shop.SYSTEMINFO.LOGPASS     from shop.SYSTEMINFO    WHERE shop.SYSTEMINFO.SYSTEMNO ='01'    " }, (IPBValue[]) null), new DBOutputVarInfo[] { new DBOutputVarInfo(false) }), (IPBValue[]) null, valueArray2, typeArray2, this.lgfront);
        ls_pswchar = (PBString) valueArray2[0];
        ls_psw = Sybase.PowerBuilder.PBSystemFunctions.Space((PBLong) new PBInt(128));
        ls_pswchar = c__f_get_dbpass_new.f_get_dbpass_new(ref ls_pswchar);
        getdecryption(ref ls_psw, ls_pswchar);
        PBSQL.Stop(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.lgfront);
        // All connection properties are set again before the second connect; only LogPass and
        // LogID differ from the first logon.
        this.lgfront.DBMS = new PBString("SYC Adaptive Server Enterprise");
        this.lgfront.Database = new PBString("posadmin");
        this.lgfront.LogPass = ls_psw;
        this.lgfront.ServerName = new PBString("lgfront");
        this.lgfront.LogID = new PBString("shop");
        this.lgfront.AutoCommit = new PBBoolean(false);
        this.lgfront.DBParm = new PBString("PBCatalogOwner='shop',Release='10.X',HOST='JXC'");
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.lgfront, (bool) GetCurrentApplication().FreeDBLibraries);
        // Unlike front and back, an lgfront failure shows two messages but does not halt, so open
        // carries on.
        if ((bool) (this.lgfront.SQLCode != (PBLong) new PBInt(0)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), new PBString("lgfront连接失败:") + this.lgfront.SQLErrText);
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("由于lgfront连接失败，会员号码功能不可用！"));
        }
        // lgback reuses the ls_psw produced by the lgfront sequence.
        this.lgback = (PBTransaction) base.CreateInstance(typeof(PBTransaction));
        this.lgback.DBMS = new PBString("SYC Adaptive Server Enterprise");
        this.lgback.Database = new PBString("posadmin");
        this.lgback.LogPass = ls_psw;
        this.lgback.ServerName = new PBString("lgback");
        this.lgback.LogID = new PBString("shop");
        this.lgback.AutoCommit = new PBBoolean(false);
        this.lgback.DBParm = new PBString("PBCatalogOwner='shop',Release='10.X',HOST='JXC'");
        PBSQL.Start(((PBSessionBase) Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis, this.lgback, (bool) GetCurrentApplication().FreeDBLibraries);
        // A failure here is likewise reported without halting.
        if ((bool) (this.lgback.SQLCode != (PBLong) new PBInt(0)))
        {
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("错误"), new PBString("lgback连接失败:") + this.lgback.SQLErrText);
            Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("由于lgfront连接失败，会员号码功能不可用！"));
        }
        // After all four connection attempts, opens w_logo1; passing the field by ref stores the
        // opened window in it.
        Sybase.PowerBuilder.Web.PBSystemFunctions.Open<c__w_logo1>(ref this.w_logo1);
    }

    // Runs the base initialisation, then creates the str_sys structure so that open can assign its
    // members.
    public override void InitUnInitedVariables()
    {
        base.InitUnInitedVariables();
        this.str_sys = (c__str_system) ((IPBSession) PBSessionBase.GetCurrentSession()).CreateInstance(typeof(c__str_system));
    }

    [PBVariable(VariableTypeKind.Instance, "sqlca", null, "computer", null, null, "sqlca")]
    public PBTransaction sqlca = null;
    [PBVariable(VariableTypeKind.Instance, "sqlda", null, "computer", null, null, "sqlda")]
    public PBDynamicDescriptionArea sqlda = null;
    [PBVariable(VariableTypeKind.Instance, "sqlsa", null, "computer", null, null, "sqlsa")]
    public PBDynamicStagingArea sqlsa = null;
    [PBVariable(VariableTypeKind.Instance, "error", null, "computer", null, null, "error")]
    public PBError error = null;
    [PBVariable(VariableTypeKind.Instance, "message", null, "computer", null, null, "message")]
    public PBMessage message = null;
    // Starts at 6, the same default the attribute records.
    [PBVariable(VariableTypeKind.Instance, "gi_winplace", null, "computer", 6, typeof(PBInt), "gi_winplace = 6")]
    public PBInt gi_winplace = new PBInt(6);
    [PBVariable(VariableTypeKind.Instance, "back", null, "computer", null, null, "back")]
    public PBTransaction back = null;
    [PBVariable(VariableTypeKind.Instance, "lgback", null, "computer", null, null, "lgback")]
    public PBTransaction lgback = null;
    [PBVariable(VariableTypeKind.Instance, "front", null, "computer", null, null, "front")]
    public PBTransaction front = null;
    [PBVariable(VariableTypeKind.Instance, "lgfront", null, "computer", null, null, "lgfront")]
    public PBTransaction lgfront = null;
    // Defaults to true; nothing in this class changes it.
    [PBVariable(VariableTypeKind.Instance, "viphm", null, "computer", true, typeof(PBBoolean), "viphm = true")]
    public PBBoolean viphm = new PBBoolean(true);
    // Set to this object by GetCurrentApplication on its first call.
    public c__computer computer = null;
    // References to the application's windows, menus and objects, each null until something
    // assigns it; open sets w_logo1.
    public c__dw_goods_vipscore dw_goods_vipscore = null;
    public c__dw_subdisc dw_subdisc = null;
    public c__m_gift_main m_gift_main = null;
    public c__m_gift_operator m_gift_operator = null;
    public c__uw_query uw_query = null;
    public c__vu_cb_enter vu_cb_enter = null;
    public c__vu_filtercol vu_filtercol = null;
    public c__w_basewin_base w_basewin_base = null;
    public c__w_basewin_base2 w_basewin_base2 = null;
    public c__w_demo_filter w_demo_filter = null;
    public c__w_dw_print_preview w_dw_print_preview = null;
    public c__w_dw_print_preview_popup w_dw_print_preview_popup = null;
    public c__w_dwfilter w_dwfilter = null;
    public c__w_dwfind w_dwfind = null;
    public c__w_dwfun w_dwfun = null;
    public c__w_dwsort w_dwsort = null;
    public c__w_error_trap w_error_trap = null;
    public c__w_filter w_filter = null;
    public c__w_logo1 w_logo1 = null;
    public c__w_main w_main = null;
    public c__w_main_base w_main_base = null;
    public c__w_pp_sub w_pp_sub = null;
    public c__w_print_setup w_print_setup = null;
    public c__w_single_vipcardno w_single_vipcardno = null;
    public c__w_subcls_date w_subcls_date = null;
    public c__w_tabtest w_tabtest = null;
    public c__w_test w_test = null;
    public c__w_toolbars w_toolbars = null;
    public c__w_vdgddetl_sub w_vdgddetl_sub = null;
    public c__w_vipspcadd w_vipspcadd = null;

    public c__computer()
    {
        this._init();
    }

    // Sets the application name once per process, before any instance exists.
    static c__computer()
    {
        PBApplication.ApplicationName = "computer";
    }
        
    // Called by the default page before PBSession.CreateSession. Sets the library search list,
    // turns off PowerBuilder extensions and records the executing assembly as the main assembly.
    public static void InitSession()
    {
        Sybase.PowerBuilder.Web.PBSession.SLibraryList = "311.pbd;vipanalyse.pbd;error.pbd;filter.pbd;printview.pbd";
        PBSessionBase.HasPBExtensions = false;
        PBSessionBase.MainAssembly = Assembly.GetExecutingAssembly();
    }
}
