/*
 * A PowerBuilder error window that reports the current application error and the SQL state of a
 * transaction, logs the report to a file, and shows it in a DataWindow that scrolls itself. The
 * open event reads the transaction passed through Message.PowerObjectParm and closes at once when
 * its SQLCode, SQLDBCode and the application error number are all zero. Otherwise it centers the
 * window, fetches the Windows user name, appends Chinese explanations for a few known codes,
 * writes the report, and fills row 1 of dw_error. The report text is kept in is_errortext so the
 * mail button can send it. The DataWindow's focus, click, scroll and right-button events start,
 * pause and sync the timer event that drives the scrolling.
 */
#pragma warning disable 1591
#pragma warning disable 0028
#pragma warning disable 0219
namespace Sybase.PowerBuilder {
using System;
using System.Runtime.InteropServices;
using System.Text;
using Sybase.PowerBuilder.Web;
using Sybase.PowerBuilder.DB;
using System.Web;
using System.Web.UI;

[PBFieldInfoCollection(
	"Tag", "错误信息", typeof(Sybase.PowerBuilder.PBString), 
	"X", 416, typeof(Sybase.PowerBuilder.PBInt), 
	"Y", 260, typeof(Sybase.PowerBuilder.PBInt), 
	"Width", 2222, typeof(Sybase.PowerBuilder.PBInt), 
	"Height", 1088, typeof(Sybase.PowerBuilder.PBInt), 
	"TitleBar", true, typeof(Sybase.PowerBuilder.PBBoolean), 
	"Title", "错误信息", typeof(Sybase.PowerBuilder.PBString), 
	"ControlMenu", true, typeof(Sybase.PowerBuilder.PBBoolean), 
	"BackColor", 78160032, typeof(Sybase.PowerBuilder.PBLong), 
	"Icon", "Error!", typeof(Sybase.PowerBuilder.PBString)
)]
[PBGroup("w_error_trap", PBGroupType.Window)]
public partial class c__w_error_trap : PBWindow {
	/// <summary>
	/// Child controls are null until the create event builds them; the events in this class reach
	/// them through these fields.
	/// </summary>
	public c__cb_1 cb_1 = null;
	public c__cb_print cb_print = null;
	public c__cb_continue cb_continue = null;
	public c__cb_exit cb_exit = null;
	public c__dw_error dw_error = null;
	public c__gb_1 gb_1 = null;
	/// <summary>
	/// Holds the last report built by fw_geterrortext; the E-Mail button sends this text as the
	/// message body, so it is filled only after open has written the log.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, PBType = typeof(Sybase.PowerBuilder.PBString))]
	public PBString is_errortext = Sybase.PowerBuilder.PBString.DefaultValue;
	/// <summary>
	/// Timer interval in seconds for the auto-scroll; dw_error's clicked event toggles it between
	/// 0, which stops the timer, and the saved copy below.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, PBType = typeof(Sybase.PowerBuilder.PBDecimal))]
	public PBDecimal idc_time = new PBDecimal(0.01m);
	/// <summary>
	/// Copy of the running interval, taken in open, so clicked can restore idc_time after it has
	/// been set to 0.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, PBType = typeof(Sybase.PowerBuilder.PBDecimal))]
	public PBDecimal idc_timetemp = new PBDecimal(new Decimal(0));
	/// <summary>
	/// Vertical scroll position the timer advances; scrollvertical overwrites it with the user's
	/// own position so auto-scrolling resumes from there.
	/// </summary>
	[PBVariable(VariableTypeKind.Instance, PBType = typeof(Sybase.PowerBuilder.PBLong))]
	public PBLong il_dwhorizontalpost = Sybase.PowerBuilder.PBLong.DefaultValue;

	/// <summary>
	/// Wraps the Win32 GetUserNameA call: it copies the PowerBuilder string into a native buffer,
	/// calls the API, then copies the buffer and the updated length back through the ref
	/// parameters.
	/// </summary>
	[PBFunction("getusernamea", new string[] {"ref string","ref ulong"}, PBModifier.None, PBFunctionType.External, "ADVAPI32.DLL")]
	public virtual PBBoolean getusernamea(ref PBString name, ref PBULong len)
	{
	    try
        {
		// A null name passes a null buffer, and on that path the name is not written back after
		// the call.
		StringBuilder ls_Buffer;
		if (name.Null)
		{
			ls_Buffer = null;
		}
		else
		{
		    // Capacity is the larger of the current text length and len, so the API may write up
		    // to len characters; open passes 255, giving a 255-character buffer even when the name
		    // starts out short.
		    ls_Buffer = new StringBuilder((int)Math.Max((uint)name.Length, (uint)len));
            ls_Buffer.Append(name.Value);
		}
		// The API reads len as the buffer size and writes back the length it used or needed.
		uint _len = (uint)len;
		short _result = __PBExternal_getusernamea(ls_Buffer, ref _len);
		
		if (ls_Buffer != null) name = new PBString(ls_Buffer.ToString());
		len = new PBULong(_len);
		// GetUserNameA returns nonzero on success, so 0 maps to False and any other value to True.
		return _result == 0 ? PBBoolean.False : PBBoolean.True;
	    }
	    catch (System.DllNotFoundException)
	    {
	      // A missing DLL or entry point is turned into a PowerBuilder runtime error naming the
	      // library or function instead of a raw .NET exception.
	      PBRuntimeError.Throw(RuntimeErrorCode.FunctionLoadFailed, new object[]{"ADVAPI32.DLL"});
	    }
	    catch (System.EntryPointNotFoundException)
	    {
	      PBRuntimeError.Throw(RuntimeErrorCode.BadFunctionSpecified, new object[]{"GetUserNameA"});
	    }
	    return default(PBBoolean);
	    
	}
	
	/// <summary>
	/// P/Invoke declaration with ANSI marshaling, matching the A suffix of the entry point.
	/// </summary>
	[DllImport("ADVAPI32.DLL", EntryPoint="GetUserNameA", CharSet=CharSet.Ansi)]
	public static extern short __PBExternal_getusernamea(StringBuilder name, ref uint len);
	/// <summary>
	/// Appends one report to err_info.txt, opened in line mode with a shared lock in the current
	/// directory; it returns 1 in every case, without checking the file handle.
	/// </summary>
	[PBFunction("fw_write2file", new string[] {"transaction","string","string","string"}, PBModifier.None, PBFunctionType.Function)]
	public virtual PBInt fw_write2file(PBTransaction as_sqlca, PBString as_sqltext_error, PBString as_userid, PBString as_appname)
	{
		PBLong ll_fileid = Sybase.PowerBuilder.PBLong.DefaultValue;
		PBString ls_errortext = Sybase.PowerBuilder.PBString.DefaultValue;
		// Append mode keeps earlier reports, so the file grows by one block on each trapped error.
		ll_fileid = PBSystemFunctions.FileOpen(new PBString(@"err_info.txt"), new PBFileModeValue(PBFileMode.LineMode), new PBFileAccessValue(PBFileAccess.Write), new PBFileLockValue(PBFileLock.Shared), new PBWriteModeValue(PBWriteMode.Append));
		// This call also refreshes is_errortext as a side effect.
		ls_errortext = fw_geterrortext(as_sqlca, as_sqltext_error, as_userid, as_appname);
		PBSystemFunctions.FileWrite((PBInt)ll_fileid, ls_errortext);
		PBSystemFunctions.FileClose((PBInt)ll_fileid);
		return new PBInt(1);
	}

	/// <summary>
	/// Builds the multi-line report text and stores it in is_errortext before returning it.
	/// </summary>
	[PBFunction("fw_geterrortext", new string[] {"transaction","string","string","string"}, PBModifier.None, PBFunctionType.Function)]
	public virtual PBString fw_geterrortext(PBTransaction as_sqlca, PBString as_sqltext_error, PBString as_userid, PBString as_appname)
	{
		// Each labeled line ends in CR LF (Char 13 then Char 10); the fields are date and time,
		// error number and text, SQLCode, SQLDBCode, the given SQL error text, window or menu,
		// object, event, line, then the upper-cased application name, lower-cased database,
		// upper-cased server and user. A blank line, a row of asterisks and another blank line
		// close the block.
		is_errortext = (new PBString(@"       日期时间 : ") + PBSystemFunctions.String((PBAny)PBSystemFunctions.Today(), new PBString(@"YYYY年M月D日")) + new PBString(@"     ") + PBSystemFunctions.String((PBAny)PBSystemFunctions.Now(), new PBString(@"h:mm:ss am/pm")) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"       错误代码 : ") + PBSystemFunctions.String((PBAny)c__computer.GetCurrentApplication().error.Number) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"       错误信息 : ") + c__computer.GetCurrentApplication().error.Text + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"SQL语句错误代码 : ") + PBSystemFunctions.String((PBAny)as_sqlca.SQLCode) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@" 数据库错误代码 : ") + PBSystemFunctions.String((PBAny)as_sqlca.SQLDBCode) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@" 数据库错误信息 : ") + as_sqltext_error + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"      窗口/菜单 : ") + c__computer.GetCurrentApplication().error.WindowMenu + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"           对象 : ") + c__computer.GetCurrentApplication().error.Object + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"      事件/函数 : ") + c__computer.GetCurrentApplication().error.ObjectEvent + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"           行号 : ") + PBSystemFunctions.String((PBAny)c__computer.GetCurrentApplication().error.Line) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"     应用程序名 : ") + PBSystemFunctions.Upper(as_appname) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"       数据库名 : ") + PBSystemFunctions.Lower(as_sqlca.Database) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"       服务器名 : ") + PBSystemFunctions.Upper(as_sqlca.ServerName) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"         用户名 : ") + PBSystemFunctions.Upper(as_userid) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + new PBString(@"        **********************************************") + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(13)) + (PBString)PBSystemFunctions.Char((PBAny)new PBInt(10)));
		return is_errortext;
	}

	/// <summary>
	/// Centers the window on the screen and returns 1, or -1 when the window is invalid, the
	/// environment can't be read, the screen size converts to zero or less, or Move fails.
	/// </summary>
	[PBFunction("c", new string[] {}, PBModifier.None, PBFunctionType.Function)]
	public virtual PBInt c()
	{
		PBInt ll_user32_Height = Sybase.PowerBuilder.PBInt.DefaultValue;
		PBInt ll_user32_width = Sybase.PowerBuilder.PBInt.DefaultValue;
		PBInt li_ret = Sybase.PowerBuilder.PBInt.DefaultValue;
		// Both coordinates start at 1, so a window wider or taller than the screen is placed at
		// the top-left edge on that axis.
		PBInt ll_x = new PBInt(1);
		PBInt ll_y = new PBInt(1);
		PBEnvironment env = (PBEnvironment)_rt.CreateInstance(typeof(PBEnvironment));
		if (PBSystemFunctions.IsNull((PBAny)PBSystemFunctions.PBCheckNull(this)) || !PBSystemFunctions.IsValid((PBPowerObject)this)) {
			return new PBInt(-1);
		}
		if (PBSystemFunctions.GetEnvironment(ref env) == new PBInt(-1)) {
			return new PBInt(-1);
		}
		// Screen pixels are converted to PowerBuilder units so they can be compared with Width and
		// Height, which are in units.
		ll_user32_Height = PBSystemFunctions.PixelsToUnits((PBInt)env.ScreenHeight, new PBConvertTypeValue(PBConvertType.YPixelsToUnits));
		ll_user32_width = PBSystemFunctions.PixelsToUnits((PBInt)env.ScreenWidth, new PBConvertTypeValue(PBConvertType.XPixelsToUnits));
		if (ll_user32_Height <= new PBInt(0) || ll_user32_width <= new PBInt(0)) {
			return new PBInt(-1);
		}
		if (ll_user32_width > this.Width) {
			// Half the screen minus half the window: with a screen 4000 units wide and Width 2222
			// this gives 2000 - 1111 = 889.
			ll_x = (PBInt)(ll_user32_width / (PBDouble)new PBInt(2) - this.Width / (PBDouble)new PBInt(2));
		}
		if (ll_user32_Height > this.Height) {
			// Same rule vertically: a 3000-unit screen and Height 1088 give 1500 - 544 = 956.
			ll_y = (PBInt)(ll_user32_Height / (PBDouble)new PBInt(2) - this.Height / (PBDouble)new PBInt(2));
		}
		li_ret = Move(ll_x, ll_y);
		if (li_ret != new PBInt(1)) {
			return new PBInt(-1);
		}
		return new PBInt(1);
	}

	/// <summary>
	/// Instantiates the six child controls and registers them as the window's Control array with
	/// bounds 1 to 6; destroy releases the same six objects.
	/// </summary>
	[PBEvent("create")]
	public override void create()
	 {
		cb_1 = (c__cb_1)CreateInstance(this, "c__cb_1");
		cb_print = (c__cb_print)CreateInstance(this, "c__cb_print");
		cb_continue = (c__cb_continue)CreateInstance(this, "c__cb_continue");
		cb_exit = (c__cb_exit)CreateInstance(this, "c__cb_exit");
		dw_error = (c__dw_error)CreateInstance(this, "c__dw_error");
		gb_1 = (c__gb_1)CreateInstance(this, "c__gb_1");
		Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject), new PBArray.ArrayBounds(new int[]{1,6}), new PBDragObject[]{cb_1,cb_print,cb_continue,cb_exit,dw_error,gb_1}));
	}
	
	/// <summary>
	/// Destroys each control that create built, one call per field.
	/// </summary>
	[PBEvent("destroy")]
	public override void destroy()
	{
		__session.DestroyObject(cb_1);
		__session.DestroyObject(cb_print);
		__session.DestroyObject(cb_continue);
		__session.DestroyObject(cb_exit);
		__session.DestroyObject(dw_error);
		__session.DestroyObject(gb_1);
	}
	

	
	/// <summary>
	/// Entry point for showing an error: the caller must pass a transaction in
	/// Message.PowerObjectParm, because its codes and error text are read here.
	/// </summary>
	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open()
	 	{
		PBString ls_userid = Sybase.PowerBuilder.PBString.DefaultValue;
		PBString ls_sqltext_error = Sybase.PowerBuilder.PBString.DefaultValue;
		PBULong lul_len = Sybase.PowerBuilder.PBULong.DefaultValue;
		PBApplication lpbapp_computers = null;
		PBTransaction lpbtrans_err = null;
		// Centering runs first so the window is already positioned before any early close.
		c();
		// Saves the starting interval so the DataWindow's click toggle can restore it.
		idc_timetemp.AssignFrom(idc_time);
		lpbtrans_err = (PBTransaction)CreateInstance(typeof(PBTransaction));
		// The instance created on the previous line is replaced at once by the transaction from
		// the message object.
		lpbtrans_err = (PBTransaction)PBSystemFunctions.PBCheckNull(c__computer.GetCurrentApplication().message.PowerObjectParm);
		// With no SQL error and no application error the window closes itself and does nothing
		// else.
		if (lpbtrans_err.SQLCode == new PBInt(0) && lpbtrans_err.SQLDBCode == new PBInt(0) && c__computer.GetCurrentApplication().error.Number == new PBInt(0))
		{
			PBSystemFunctions.Close((PBWindow)this);
			return new PBLong(0);
		}
		lpbapp_computers = PBSystemFunctions.GetApplication();
		// Buffer size in characters for the user-name call; on return it holds the length the API
		// reports.
		lul_len = (PBULong)new PBInt(255);
		
		getusernamea(ref ls_userid, ref lul_len);
		
		PBInt li_errornum = c__computer.GetCurrentApplication().error.Number;
		// Numbers 1004, 1008 and 1014 get a Chinese explanation appended to the global error text,
		// which the log, the DataWindow and the mail body all show.
		if (li_errornum== new PBInt(1004))
		{
			// 对象没有被提及
			c__computer.GetCurrentApplication().error.Text = c__computer.GetCurrentApplication().error.Text + new PBString(@"  译文: 对象没有被提及 !");
		}
		
		if (li_errornum== new PBInt(1008))
		{
			// 数据窗口没有指定的行号或列号（列名）：
			c__computer.GetCurrentApplication().error.Text = c__computer.GetCurrentApplication().error.Text + new PBString(@"  译文: 数据窗口没有指定的行号或列号（列名）!");
		}
		
		if (li_errornum== new PBInt(1014))
		{
			// 数据窗口列的数据类型和 GetItem 类函数不匹配：
			c__computer.GetCurrentApplication().error.Text = c__computer.GetCurrentApplication().error.Text + new PBString(@"  译文: 数据窗口列的数据类型和 GetItem 类函数不匹配 !");
		}
		// Only one of the database codes 1105, 2627, -932, 10004 and 999 can match; each appends
		// an explanation to SQLErrText, and any other code keeps the raw text.
		PBLong ll_sqldbcode = lpbtrans_err.SQLDBCode;
		if (ll_sqldbcode == new PBInt(1105))
		{
			// 数据库日志满
			ls_sqltext_error = lpbtrans_err.SQLErrText + new PBString(@"  译文: 数据库日志满,请通知系统管理员清日志!");
		}
		else if (ll_sqldbcode == new PBInt(2627))
		{
			// 违反主键规则---数据库完整性检查
			ls_sqltext_error = lpbtrans_err.SQLErrText + new PBString(@"  译文: 您新增的记录已存在，插入失败! 也许是网络冲突，请您稍后再做此项操作。");
		}
		else if (ll_sqldbcode == new PBInt(-932))
		{
			// 数据库错误链接---可能原因网络不通或系统登录错
			ls_sqltext_error = lpbtrans_err.SQLErrText + new PBString(@"  译文: 请检查网络是否正常工作!");
		}
		else if (ll_sqldbcode == new PBInt(10004))
		{
			// 数据库错误链接---可能原因网络不通或系统登录错
			ls_sqltext_error = lpbtrans_err.SQLErrText + new PBString(@"  译文: 请检查数据库是否正常工作!");
		}
		else if (ll_sqldbcode == new PBInt(999))
		{
			// 数据库错误链接---可能原因网络不通或系统登录错
			ls_sqltext_error = lpbtrans_err.SQLErrText + new PBString(@"  译文: 请检查服务器是否正常工作!");
		}
		else
		{
			ls_sqltext_error = lpbtrans_err.SQLErrText;
		}
		// The log is written before the DataWindow is filled, so the file gets the report even if
		// the display step fails.
		fw_write2file(lpbtrans_err, ls_sqltext_error, ls_userid, lpbapp_computers.AppName);
		// Insert a new row
		dw_error.InsertRow(new PBInt(1));
		// Numeric values go through String() so they land in string columns of d_system_error.
		dw_error.SetItem(new PBInt(1), new PBString(@"errornum"), PBSystemFunctions.String((PBAny)c__computer.GetCurrentApplication().error.Number));
		dw_error.SetItem(new PBInt(1), new PBString(@"message"), c__computer.GetCurrentApplication().error.Text);
		dw_error.SetItem(new PBInt(1), new PBString(@"where"), c__computer.GetCurrentApplication().error.WindowMenu);
		dw_error.SetItem(new PBInt(1), new PBString(@"object"), c__computer.GetCurrentApplication().error.Object);
		dw_error.SetItem(new PBInt(1), new PBString(@"event"), c__computer.GetCurrentApplication().error.ObjectEvent);
		dw_error.SetItem(new PBInt(1), new PBString(@"line"), PBSystemFunctions.String((PBAny)c__computer.GetCurrentApplication().error.Line));
		// Uses the same date and time format as the report text.
		dw_error.SetItem(new PBInt(1), new PBString(@"datetime_error"), PBSystemFunctions.String((PBAny)PBSystemFunctions.Today(), new PBString(@"YYYY年M月D日")) + new PBString(@"     ") + PBSystemFunctions.String((PBAny)PBSystemFunctions.Now(), new PBString(@"h:mm:ss am/pm")));
		dw_error.SetItem(new PBInt(1), new PBString(@"server_name_error"), PBSystemFunctions.Upper(lpbtrans_err.ServerName));
		dw_error.SetItem(new PBInt(1), new PBString(@"database_error"), PBSystemFunctions.Lower(lpbtrans_err.Database));
		dw_error.SetItem(new PBInt(1), new PBString(@"APPLICATION_ERROR"), PBSystemFunctions.Upper(lpbapp_computers.AppName));
		dw_error.SetItem(new PBInt(1), new PBString(@"SQLCA_error"), PBSystemFunctions.String((PBAny)lpbtrans_err.SQLCode));
		dw_error.SetItem(new PBInt(1), new PBString(@"SQLDBCA_error"), PBSystemFunctions.String((PBAny)lpbtrans_err.SQLDBCode));
		dw_error.SetItem(new PBInt(1), new PBString(@"SQLTEXT_error"), ls_sqltext_error);
		dw_error.SetItem(new PBInt(1), new PBString(@"UserID"), ls_userid);
		// Returns 0 after filling the row; the window stays open for the buttons.
		return new PBInt(0);
	}


		
	/// <summary>
	/// Double-clicking the window appends the application's sqlca connection settings to
	/// app_ini.txt, with both password fields written as asterisks rather than their values; each
	/// line ends in a tab.
	/// </summary>
	[PBEventToken(PBEventTokens.doubleclicked)]
	[PBEvent("doubleclicked")]
	public override PBLong doubleclicked(PBULong flags, PBInt xpos, PBInt ypos)
	{
		PBLong ll_brun = Sybase.PowerBuilder.PBLong.DefaultValue;
		// Append mode with a shared lock, so repeated double-clicks add further blocks to the same
		// file.
		ll_brun = PBSystemFunctions.FileOpen(new PBString(@"app_ini.txt"), new PBFileModeValue(PBFileMode.LineMode), new PBFileAccessValue(PBFileAccess.Write), new PBFileLockValue(PBFileLock.Shared), new PBWriteModeValue(PBWriteMode.Append));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@" " + "\t" + @" "));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"        **********************************************") + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@" " + "\t" + @" "));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"       sqlca.DBMS : ") + c__computer.GetCurrentApplication().sqlca.DBMS + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"    sqlca.Database: ") + c__computer.GetCurrentApplication().sqlca.Database + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"      sqlca.LogID : ") + c__computer.GetCurrentApplication().sqlca.LogID + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"    sqlca.LogPass : ") + new PBString(@"********") + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@" sqlca.ServerName : ") + c__computer.GetCurrentApplication().sqlca.ServerName + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"     sqlca.UserID : ") + c__computer.GetCurrentApplication().sqlca.UserID + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"     sqlca.DBPass : ") + new PBString(@"********") + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"       sqlca.Lock : ") + c__computer.GetCurrentApplication().sqlca.Lock + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"     sqlca.DbParm : ") + c__computer.GetCurrentApplication().sqlca.DBParm + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@" " + "\t" + @" "));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@"        **********************************************") + new PBString("\t"));
		PBSystemFunctions.FileWrite((PBInt)ll_brun, new PBString(@" " + "\t" + @" "));
		PBSystemFunctions.FileClose((PBInt)ll_brun);
		return (PBLong)new PBInt(1);
	}



	/// <summary>
	/// Auto-scroll step: each tick moves dw_error down 4 units and wraps back to 1 once the
	/// position passes the scroll maximum.
	/// </summary>
	[PBEventToken(PBEventTokens.timer)]
	[PBEvent("timer")]
	public override PBLong timer()
	{
		PBString ls_length = Sybase.PowerBuilder.PBString.DefaultValue;
		// Describe returns the maximum as a string, converted with Long on the next line.
		ls_length = dw_error.Describe(new PBString(@"DataWindow.VerticalScrollMaximum"));
		// With a maximum of 100, position 98 steps to 102; on the next tick 102 > 100 resets it to
		// 1.
		if (il_dwhorizontalpost > PBSystemFunctions.Long((PBAny)ls_length)) {
			il_dwhorizontalpost = new PBInt(1);
		} else {
			il_dwhorizontalpost = (PBLong)(il_dwhorizontalpost + new PBInt(4));
		}
		// Applies the position through a Modify expression; the scrollvertical event then feeds
		// the same value back into the field.
		dw_error.Modify(new PBString(@"DataWindow.VerticalScrollPosition='") + PBSystemFunctions.String((PBAny)il_dwhorizontalpost) + new PBString(@"'"));
		return new PBLong(0);
	}
	
	public c__w_error_trap() {
		_init();
	}
	/// <summary>
	/// E-Mail button that sends the current report through a MAPI mail session.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 73, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 860, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 329, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 88, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 50, typeof(Sybase.PowerBuilder.PBInt), 
		"TextSize", -9, typeof(Sybase.PowerBuilder.PBInt), 
		"Weight", 400, typeof(Sybase.PowerBuilder.PBInt), 
		"FaceName",  "宋体", typeof(Sybase.PowerBuilder.PBString), 
		"Text",  "&E-Mail...", typeof(Sybase.PowerBuilder.PBString)
	)]
	
	public class c__cb_1:PBCommandButton {
		
		
		
		/// <summary>
		/// Logs on, lets the user pick recipients, sets the body to the parent's is_errortext,
		/// sends a clone of the message, and shows a message box for each outcome.
		/// </summary>
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
		 
		 
			// Mail session used for sending mail, initialized with CreateInstance
			PBMailSession lpb_sessmail_send = null;
			// Mail message used for sending message, initialized with CreateInstance
			PBMailMessage lpb_messmail_send = (PBMailMessage)_rt.CreateInstance(typeof(PBMailMessage));
			// Each mail call's result is checked against Success before the next step.
			PBMailReturnCodeValue returnCode = default(PBMailReturnCodeValue);
			lpb_sessmail_send = (PBMailSession)CreateInstance(typeof(PBMailSession));
			// Call MailLogon with the 'new session' logon mode to log onto 
			// MAPI using the dialog, and, if successful populate the mail session 
			// and logon objects.
			returnCode = lpb_sessmail_send.MailLogon(new PBMailLogonOptionValue(PBMailLogonOption.NewSession));
			// If MailLogon fails, display the default error message.
			if (returnCode != new PBMailReturnCodeValue(PBMailReturnCode.Success))
			{
				// On logon failure it returns straight after the message box.
				PBSystemFunctions.MessageBox(new PBString(@"邮件登录"), new PBString(@"邮件登录失败!"));
				return new PBLong(0);
			}
			
			//加入收件人信息
			returnCode = lpb_sessmail_send.MailAddress(ref lpb_messmail_send);
			if (returnCode != new PBMailReturnCodeValue(PBMailReturnCode.Success))
			{
				PBSystemFunctions.MessageBox(new PBString(@"邮件地址"), new PBString(@"邮件地址出错!"));
				// Failure after a successful logon logs off and destroys the session before
				// returning.
				lpb_sessmail_send.MailLogoff();
				__session.DestroyObject(lpb_sessmail_send);
				return new PBLong(0);
			}
			//信件正文
			lpb_messmail_send.NoteText = ((c__w_error_trap)Parent).is_errortext;
			//邮件发送动作
			returnCode = lpb_sessmail_send.MailSend((PBMailMessage)PBSystemFunctions.PBClone(lpb_messmail_send));
			// Send failure ends the session the same way as an address failure.
			if (returnCode != new PBMailReturnCodeValue(PBMailReturnCode.Success))
			{
				// Send unsuccessful, inform user
				PBSystemFunctions.MessageBox(new PBString(@"邮件发送"), new PBString(@"邮件发送失败!"));
				lpb_sessmail_send.MailLogoff();
				__session.DestroyObject(lpb_sessmail_send);
				return new PBLong(0);
			}
			
			PBSystemFunctions.MessageBox(new PBString(@"邮件发送"), new PBString(@"邮件发送成功!"));
			// Call MailLogoff to clean up session
			lpb_sessmail_send.MailLogoff();
			// Destroy the mail session object
			__session.DestroyObject(lpb_sessmail_send);
			return new PBLong(0);
		}
		
		/// <summary>
		/// Sets the button's position, font and text to match the attribute values above, wires the
		/// clicked handler, and calls OnInitialUpdate last, after all properties are set.
		/// </summary>
		private void _init() {
			X = new PBInt(73);
			Y = new PBInt(860);
			Width = new PBInt(329);
			Height = new PBInt(88);
			TabOrder = new PBInt(50);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString(@"宋体");
			Text = new PBString(@"&E-Mail...");
			ID = "cb_1";
			ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate(); 
		}
		public  c__cb_1() {
			_init();
		}
	}


	/// <summary>
	/// Print button; Default makes it the button activated by Enter.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 1733, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 860, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 379, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 88, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 40, typeof(Sybase.PowerBuilder.PBInt), 
		"TextSize", -9, typeof(Sybase.PowerBuilder.PBInt), 
		"Weight", 400, typeof(Sybase.PowerBuilder.PBInt), 
		"FaceName",  "宋体", typeof(Sybase.PowerBuilder.PBString), 
		"Text",  "打印(&P)", typeof(Sybase.PowerBuilder.PBString), 
		"Default", true, typeof(Sybase.PowerBuilder.PBBoolean)
	)]
	
	public class c__cb_print:PBCommandButton {
		
		
		
		/// <summary>
		/// Prints dw_error as one job, then moves focus to the Continue button.
		/// </summary>
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			PBLong ll_job = Sybase.PowerBuilder.PBLong.DefaultValue;
			// PrintOpen returns -1 when no job can be started; the DataWindow is not printed on
			// that path.
			ll_job = PBSystemFunctions.PrintOpen();
			if (ll_job == new PBInt(-1))
			{
				PBSystemFunctions.MessageBox(new PBString(@"错误"), new PBString(@"打印失败, 请检查打印机是否设置正确。"));
				return new PBLong(0);
			}
			
			
			PBSystemFunctions.PrintDataWindow(ll_job, ((c__w_error_trap)Parent).dw_error);
			PBSystemFunctions.PrintClose(ll_job);
			
			((c__w_error_trap)Parent).cb_continue.SetFocus();
			
			return new PBLong(0);
		}
		
		private void _init() {
			X = new PBInt(1733);
			Y = new PBInt(860);
			Width = new PBInt(379);
			Height = new PBInt(88);
			TabOrder = new PBInt(40);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString(@"宋体");
			Text = new PBString(@"打印(&P)");
			Default = new PBBoolean(true);
			ID = "cb_print";
			ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate(); 
		}
		public  c__cb_print() {
			_init();
		}
	}


	/// <summary>
	/// Continue button, which only closes the error window so the application keeps running.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 1307, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 860, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 379, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 88, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 30, typeof(Sybase.PowerBuilder.PBInt), 
		"TextSize", -9, typeof(Sybase.PowerBuilder.PBInt), 
		"Weight", 400, typeof(Sybase.PowerBuilder.PBInt), 
		"FaceName",  "宋体", typeof(Sybase.PowerBuilder.PBString), 
		"Text",  "继续(&C)", typeof(Sybase.PowerBuilder.PBString)
	)]
	
	public class c__cb_continue:PBCommandButton {
		
		
		
		/// <summary>
		/// Closing the parent window lets its destroy event release the child controls.
		/// </summary>
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			//close the window
				PBSystemFunctions.Close((PBWindow)((c__w_error_trap)Parent));
			return new PBLong(0);
		}
		
		private void _init() {
			X = new PBInt(1307);
			Y = new PBInt(860);
			Width = new PBInt(379);
			Height = new PBInt(88);
			TabOrder = new PBInt(30);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString(@"宋体");
			Text = new PBString(@"继续(&C)");
			ID = "cb_continue";
			ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate(); 
		}
		public  c__cb_continue() {
			_init();
		}
	}


	/// <summary>
	/// Close button that stops the timer, passes sqlca to PBSQL.Stop and halts the whole
	/// application.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 869, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 860, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 379, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 88, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 20, typeof(Sybase.PowerBuilder.PBInt), 
		"TextSize", -9, typeof(Sybase.PowerBuilder.PBInt), 
		"Weight", 400, typeof(Sybase.PowerBuilder.PBInt), 
		"FaceName",  "宋体", typeof(Sybase.PowerBuilder.PBString), 
		"Text",  "关闭(&Q)", typeof(Sybase.PowerBuilder.PBString)
	)]
	
	public class c__cb_exit:PBCommandButton {
		
		
		
		/// <summary>
		/// Stops the timer on the window held by the application's w_error_trap reference, then
		/// calls PBSQL.Stop for sqlca, then halts.
		/// </summary>
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked()
		{
			//停止数据库链接退出
			PBSystemFunctions.Timer((PBDouble)new PBInt(0), (PBWindow)c__computer.GetCurrentApplication().w_error_trap);
			PBSQL.Stop(__session.rtthis, c__computer.GetCurrentApplication().sqlca);
			//退出程序
			PBApplication.CurrentApplication.Halt(true);
			return new PBLong(0);
		}
		
		private void _init() {
			X = new PBInt(869);
			Y = new PBInt(860);
			Width = new PBInt(379);
			Height = new PBInt(88);
			TabOrder = new PBInt(20);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString(@"宋体");
			Text = new PBString(@"关闭(&Q)");
			ID = "cb_exit";
			ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate(); 
		}
		public  c__cb_exit() {
			_init();
		}
	}


	/// <summary>
	/// DataWindow that shows the single report row from d_system_error and hosts the timer controls
	/// for auto-scrolling.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 41, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 40, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 2107, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 764, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 10, typeof(Sybase.PowerBuilder.PBInt), 
		"DataObject",  "d_system_error", typeof(Sybase.PowerBuilder.PBString), 
		"HScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), 
		"VScrollBar", true, typeof(Sybase.PowerBuilder.PBBoolean), 
		"LiveScroll", true, typeof(Sybase.PowerBuilder.PBBoolean)
	)]
	
	public class c__dw_error:PBDataWindow {
		
		/// <summary>
		/// A database error inside this DataWindow sets error number 5 with a fixed message and
		/// signals it, handing it to the application's SystemError handling.
		/// </summary>
		[PBEventToken(PBEventTokens.dberror)]
		[PBEvent("dberror")]
		public override PBLong dberror(PBLong sqldbcode, PBString sqlerrtext, PBString sqlsyntax, PBDWBufferValue buffer, PBLong row)
		{
		    // Populate the error message object
		    PBSystemFunctions.PopulateError(new PBInt(5), new PBString(@"The value entered is not a date."));
		    PBSystemFunctions.SignalError();
		    return new PBLong(0);
		}
		
		/// <summary>
		/// Runtime errors in this control are routed the same way as dberror, with the same number
		/// and text.
		/// </summary>
		[PBEvent("error")]
		public override void error(PBUInt errornumber, [PBReadOnly] PBString errortext, [PBReadOnly] PBString errorwindowmenu, [PBReadOnly] PBString errorobject, [PBReadOnly] PBString errorscript, PBUInt errorline, ref PBExceptionActionValue action, ref PBAny returnvalue)
		 {
		    // Populate the error message object
		    PBSystemFunctions.PopulateError(new PBInt(5), new PBString(@"The value entered is not a date."));
		    PBSystemFunctions.SignalError();
		}
		
		
		/// <summary>
		/// Right-clicking stops the timer; Timer with interval 0 stops it in PowerBuilder.
		/// </summary>
		[PBEventToken(PBEventTokens.pbm_dwnrbuttondown)]
		[PBEvent("rbuttondown")]
		public override PBLong rbuttondown(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			PBSystemFunctions.Timer((PBDouble)new PBInt(0));
			return new PBLong(0);
		}



		
		/// <summary>
		/// Each click flips auto-scroll: an interval of 0 is restored from idc_timetemp (0.01 after
		/// open), any other value is set to 0, then Timer is called with the new value.
		/// </summary>
		[PBEventToken(PBEventTokens.pbm_dwnlbuttonclk)]
		[PBEvent("clicked")]
		public override PBLong clicked(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo)
		{
			// Parameters:
			// 	xpos, ypos: the position where the user clicked (in pixels)
			// 	row: the row the user selected
			// 	dwo: the dataobject the user selected
			if (((c__w_error_trap)Parent).idc_time == new PBDecimal(new Decimal(0))) {
				((c__w_error_trap)Parent).idc_time.AssignFrom(((c__w_error_trap)Parent).idc_timetemp);
			} else {
				((c__w_error_trap)Parent).idc_time.AssignFrom(new PBDecimal(new Decimal(0)));
			}
			PBSystemFunctions.Timer((PBDouble)((c__w_error_trap)Parent).idc_time);
			return new PBLong(0);
		}

		
		/// <summary>
		/// Keeps the timer's position in step with manual scrolling, so the next tick continues
		/// from where the user left the view.
		/// </summary>
		[PBEventToken(PBEventTokens.pbm_dwnvscroll)]
		[PBEvent("scrollvertical")]
		public override PBLong scrollvertical(PBLong scrollpos)
		{
			((c__w_error_trap)Parent).il_dwhorizontalpost = scrollpos;
			return new PBLong(0);
		}


		
		/// <summary>
		/// Gaining focus restarts the timer with the current interval, which is 0 if the user last
		/// paused it by clicking.
		/// </summary>
		[PBEventToken(PBEventTokens.pbm_setfocus)]
		[PBEvent("getfocus")]
		public override PBLong getfocus()
		{
			PBSystemFunctions.Timer((PBDouble)((c__w_error_trap)Parent).idc_time);
			return new PBLong(0);
		}

		/// <summary>
		/// Losing focus stops the timer, so auto-scroll runs only while this DataWindow has focus.
		/// </summary>
		[PBEvent("losefocus")]
		[PBEventToken(PBEventTokens.losefocus)]
		public override PBLong losefocus()
		{
			PBSystemFunctions.Timer((PBDouble)new PBInt(0));
			return new PBLong(0);
		}
		/// <summary>
		/// Sets layout, DataObject and scroll bars, then subscribes each event handler; all seven
		/// handlers must be added here, since an override with no subscription never fires.
		/// </summary>
		private void _init() {
			X = new PBInt(41);
			Y = new PBInt(40);
			Width = new PBInt(2107);
			Height = new PBInt(764);
			TabOrder = new PBInt(10);
			DataObject = new PBString(@"d_system_error");
			HScrollBar = new PBBoolean(true);
			VScrollBar = new PBBoolean(true);
			LiveScroll = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "dw_error";
			DBErrorEvent += new PBM_EventHandler_dwn_error(dberror);
			ErrorEvent += new PBErrorHandler_4s(error);
			RButtonDownEvent += new PBM_EventHandler_dwn_iildw(rbuttondown);
			ClickedEvent += new PBM_EventHandler_dwn_iildw(clicked);
			ScrollVerticalEvent += new PBM_EventHandler_l(scrollvertical);
			GetFocusEvent += new PBM_EventHandler(getfocus);
			LoseFocusEvent += new PBM_EventHandler(losefocus);
			OnInitialUpdate(); 
		}
		public  c__dw_error() {
			_init();
		}
	}


	/// <summary>
	/// Group box framing the button row; it sits from Y 804 to 980, around the buttons placed at Y
	/// 860.
	/// </summary>
	[PBFieldInfoCollection(
		"X", 41, typeof(Sybase.PowerBuilder.PBInt), 
		"Y", 804, typeof(Sybase.PowerBuilder.PBInt), 
		"Width", 2107, typeof(Sybase.PowerBuilder.PBInt), 
		"Height", 176, typeof(Sybase.PowerBuilder.PBInt), 
		"TabOrder", 60, typeof(Sybase.PowerBuilder.PBInt), 
		"TextSize", -9, typeof(Sybase.PowerBuilder.PBInt), 
		"Weight", 400, typeof(Sybase.PowerBuilder.PBInt), 
		"FaceName",  "宋体", typeof(Sybase.PowerBuilder.PBString), 
		"TextColor", 33554432, typeof(Sybase.PowerBuilder.PBLong), 
		"BackColor", 67108864, typeof(Sybase.PowerBuilder.PBLong)
	)]
	
	public class c__gb_1:PBGroupBox {
		
		
		/// <summary>
		/// Sets the frame's geometry, font and colors to the attribute values and calls
		/// OnInitialUpdate last.
		/// </summary>
		private void _init() {
			X = new PBInt(41);
			Y = new PBInt(804);
			Width = new PBInt(2107);
			Height = new PBInt(176);
			TabOrder = new PBInt(60);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString(@"宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			ID = "gb_1";
			OnInitialUpdate(); 
		}
		public  c__gb_1() {
			_init();
		}
	}

}
}
