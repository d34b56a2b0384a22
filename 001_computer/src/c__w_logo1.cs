/*
 * Runs a login dialog. create builds the controls and registers them with the window, open fills
 * the version and title labels from the application's shared str_sys record, and destroy releases
 * the controls. The id typed in sle_1 and the password typed in sle_2 go to cb_1's click handler.
 * It stores the id in str_sys and reads the employee's password key and name from EMP. It compares
 * that key with the encrypted typed password, then checks the employee's department before it
 * opens the main window and closes this one. Enter in the user box moves focus to the password
 * box, and Enter there runs the same check as the OK button.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Sybase.PowerBuilder.DB;

[PBGroup("w_logo1", PBGroupType.Window, "c:\\311\\311.pbl", null)]
[PBFieldInfoCollection(new object[] { "Width", 1403, typeof(PBInt), "Height", 884, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "系统登陆", typeof(PBString), "BackColor", 30001609, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean) })]
public partial class c__w_logo1 : PBWindow {
	
	#region Construction
	
	// Builds every child control before the window is shown, so the public fields below stay null
	// until this event has run.
	[PBEvent("create")]
	public override void create ()
	{
		cb_3 = (c__cb_3) CreateInstance(this, "c__cb_3");
		cb_2 = (c__cb_2) CreateInstance(this, "c__cb_2");
		cb_1 = (c__cb_1) CreateInstance(this, "c__cb_1");
		st_5 = (c__st_5) CreateInstance(this, "c__st_5");
		st_4 = (c__st_4) CreateInstance(this, "c__st_4");
		st_3 = (c__st_3) CreateInstance(this, "c__st_3");
		p_1 = (c__p_1) CreateInstance(this, "c__p_1");
		st_2 = (c__st_2) CreateInstance(this, "c__st_2");
		st_1 = (c__st_1) CreateInstance(this, "c__st_1");
		sle_2 = (c__sle_2) CreateInstance(this, "c__sle_2");
		sle_1 = (c__sle_1) CreateInstance(this, "c__sle_1");
		gb_1 = (c__gb_1) CreateInstance(this, "c__gb_1");
		gb_2 = (c__gb_2) CreateInstance(this, "c__gb_2");
		r_1 = (c__r_1) CreateInstance(this, "c__r_1");
		// Registers the fourteen controls as the window's Control array with PowerBuilder's
		// 1-based bounds 1 to 14. Element 1 is cb_3 and element 14 is r_1, in creation order. Keep
		// this list and the count in step when adding or removing a control.
		Control.AssignFrom(new PBBoundedArray(typeof(PBWindowObject), new PBArray.ArrayBounds(new int[] {1, 14}), new PBWindowObject[] {cb_3, cb_2, cb_1, st_5, st_4, st_3, p_1, st_2, st_1, sle_2, sle_1, gb_1, gb_2, r_1}));
	}


	// Releases each child created in create through the current session, one call per field.
	[PBEvent("destroy")]
	public override void destroy ()
	{
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_3);
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(st_5);
		((IPBSession) PBSession.CurrentSession).DestroyObject(st_4);
		((IPBSession) PBSession.CurrentSession).DestroyObject(st_3);
		((IPBSession) PBSession.CurrentSession).DestroyObject(p_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(st_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(st_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(sle_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(sle_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(gb_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(gb_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(r_1);
	}
	#endregion
	
	#region  Declarations
	
	// Each field holds the live instance of its nested control class. Sibling controls reach one
	// another through these fields via Parent.
	public c__cb_3 cb_3 = null;
	public c__cb_2 cb_2 = null;
	public c__cb_1 cb_1 = null;
	public c__st_5 st_5 = null;
	public c__st_4 st_4 = null;
	public c__st_3 st_3 = null;
	public c__p_1 p_1 = null;
	public c__st_2 st_2 = null;
	public c__st_1 st_1 = null;
	public c__sle_2 sle_2 = null;
	public c__sle_1 sle_1 = null;
	public c__gb_1 gb_1 = null;
	public c__gb_2 gb_2 = null;
	public c__r_1 r_1 = null;
	
	#endregion
	
	#region Methods
	
	// Prepares the dialog when it opens and returns 0.
	[PBEvent("open")]
	[PBEventToken(PBEventTokens.pbm_open)]
	public override PBLong open ()
	{
		BackColor = new PBLong(30396367);
		// Sets the window background to an even grey with red, green and blue all at 201.
		BackColor = Sybase.PowerBuilder.PBSystemFunctions.RGB(new PBInt(201), new PBInt(201), new PBInt(201));
		// Replaces the design-time "1.0" in st_5 with the version held in the application's
		// str_sys, so the label shows whatever was loaded there before this window opened.
		st_5 . Text = c__computer.GetCurrentApplication ().str_sys.ver;
		// Likewise replaces st_3's design-time title text with str_sys.systemname.
		st_3 . Text = c__computer.GetCurrentApplication ().str_sys.systemname;
		return new PBLong(0);
	}

	#endregion

	#region  Constructor
	
	// Runs the window's _init as soon as an instance is constructed.
	public c__w_logo1 ()
	{
		this._init ();
	}
	
	#endregion

	// Invisible button that users cannot reach. The attribute records design-time values that
	// _init also assigns. TextSize -12 is a 12-point size, because PowerBuilder stores point sizes
	// as negative numbers.
	[PBFieldInfoCollection(new object[] { "Visible", false, typeof(PBBoolean), "X", 265, typeof(PBInt), "Y", 668, typeof(PBInt), "Width", 457, typeof(PBInt), "Height", 132, typeof(PBInt), "TabOrder", 40, typeof(PBInt), "TextSize", -12, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Tahoma", typeof(PBString), "Text", "none", typeof(PBString) })]
	public class c__cb_3 : PBCommandButton {


		#region Events
		// Lets the user pick a file name through a save dialog and puts the result into the
		// user-id box.
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			PBString ls_file = PBString.DefaultValue;
			PBString ls_path = PBString.DefaultValue;
			PBInt li_return = PBInt.DefaultValue;
			// Seeds the dialog's file-name field with whatever is currently typed in sle_1.
			ls_file = ((c__w_logo1) Parent).sle_1.Text;
			// Shows the save dialog titled "Select File", with default extension DOC, an all-files
			// filter and a starting folder. ls_file and ls_path are filled by reference.
			li_return = Sybase.PowerBuilder.Web.PBSystemFunctions.GetFileSaveName(new PBString("Select File"), ref ls_file, ref ls_path, new PBString("DOC"), new PBString("All Files (*.*),*.*"), new PBString("C:\\My Documents"), (PBULong) new PBLong(32770));
			// GetFileSaveName returns 1 when the user chose a file. On cancel or error sle_1 is
			// left unchanged.
			if ((bool)(li_return == new PBInt(1))) {
				((c__w_logo1) Parent).sle_1.Text = ls_file;
			} 
			return new PBLong(0);
		}


		#endregion
		
		#region Construction
		
		private void _init ()
		{
			Visible = new PBBoolean(false);
			X = new PBInt(265);
			Y = new PBInt(668);
			Width = new PBInt(457);
			Height = new PBInt(132);
			TabOrder = new PBInt(40);
			TextSize = new PBInt(-12);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			FaceName = new PBString("Tahoma");
			Text = new PBString("none");
			ID = "cb_3";
			// Wiring the runtime's click event to the override is what makes clicked run. Without
			// this line the button would do nothing.
			ClickedEvent += new PBM_EventHandler(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__cb_3 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Cancel button (caption "取消"), placed to the right of the OK button at X 1061.
	[PBFieldInfoCollection(new object[] { "X", 1061, typeof(PBInt), "Y", 648, typeof(PBInt), "Width", 283, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "TextSize", -11, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "取消", typeof(PBString) })]
	public class c__cb_2 : PBCommandButton {


		#region Events
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			// Closes the login window without touching str_sys or opening anything else.
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_logo1) Parent);
			return new PBLong(0);
		}


		#endregion
		
		#region Construction
		
		private void _init ()
		{
			X = new PBInt(1061);
			Y = new PBInt(648);
			Width = new PBInt(283);
			Height = new PBInt(108);
			TabOrder = new PBInt(30);
			TextSize = new PBInt(-11);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("取消");
			ID = "cb_2";
			ClickedEvent += new PBM_EventHandler(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__cb_2 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// OK button (caption "确定"). It shares tab order 30 with cb_2.
	[PBFieldInfoCollection(new object[] { "X", 727, typeof(PBInt), "Y", 648, typeof(PBInt), "Width", 283, typeof(PBInt), "Height", 108, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "TextSize", -11, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "Text", "确定", typeof(PBString) })]
	public class c__cb_1 : PBCommandButton {


		#region Events
		// Performs the whole login check and opens the main window only if both the password and
		// the department check pass. sle_2's Enter key also calls this directly.
		[PBEvent("clicked")]
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		public override PBLong clicked ()
		{
			PBString ls_pass = PBString.DefaultValue;
			PBString ls_pws = PBString.DefaultValue;
			PBString ls_dep = PBString.DefaultValue;
			// The id is written to the shared str_sys before any check and untrimmed. It stays
			// there even when a later check rejects the login.
			c__computer.GetCurrentApplication ().str_sys.userid = ((c__w_logo1) Parent).sle_1.Text;
			ls_pws = Sybase.PowerBuilder.PBSystemFunctions.Trim(((c__w_logo1) Parent).sle_2.Text);
			// Output buffer for the select. Slot 0 receives PSWKEY and slot 1 receives EMPNAME, so
			// this order must match the selected columns and the PBDataType array below.
			IPBValue[] lv_user = new IPBValue[] { ls_pass, c__computer.GetCurrentApplication ().str_sys.username };
			// The SQL is given as text pieces, with str_sys.userid supplied as a separate value
			// placed after the WHERE clause.
			DBStatement ldb_user = new DBStatement(new string[] { "select EMP.PSWKEY,   EMP.EMPNAME     from EMP    WHERE EMP.EMPNO = ", "    " }, new IPBValue[] { c__computer.GetCurrentApplication ().str_sys.userid });
			// Wraps the statement with one output-variable descriptor for each of the two selected
			// columns.
			ldb_user = new DBStatement(ldb_user, new DBOutputVarInfo[] { new DBOutputVarInfo(false), new DBOutputVarInfo(false) });
			// Runs the select against the application's front. Results land in lv_user, not in the
			// variables it was built from.
			PBSQL.Select(((PBSessionBase) PBSession.CurrentSession).rtthis, ldb_user, new IPBValue[] { c__computer.GetCurrentApplication ().str_sys.userid }, lv_user, new PBDataType[] { PBDataType.String, PBDataType.String }, c__computer.GetCurrentApplication ().front);
			// Copies the results back out of the buffer. The employee name goes into
			// str_sys.username for use elsewhere in the application.
			ls_pass = (PBString) lv_user[0];
			c__computer.GetCurrentApplication ().str_sys.username = (PBString) lv_user[1];
			// Encrypts the raw password text with f_encr_psw. The stored PSWKEY must therefore
			// already be in that function's encoded form.
			ls_pws = c__f_encr_psw.f_encr_psw(((c__w_logo1) Parent).sle_2.Text);
			// Only the stored key is trimmed. If PSWKEY holds "abc   " and f_encr_psw returns
			// "abc", the two match.
			if ((bool)(Sybase.PowerBuilder.PBSystemFunctions.Trim(ls_pass) != ls_pws)) {
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("警告"), new PBString("用户名或密码错误!"), new PBIconValue(PBIcon.StopSign));
				((PBDragObject) ((c__w_logo1) Parent).sle_1).SetFocus();
				// Returns with the dialog still open so the user can retry. Focus goes to sle_1,
				// whose getfocus handler selects its text.
				return new PBLong(0);
			} 
			// Separate one-slot buffer for the department query, run only after the password
			// matched.
			IPBValue[] lv_dep = new IPBValue[] { ls_dep };
			DBStatement ldb_dep = new DBStatement(new string[] { "select EMP.DEPNO     from EMP    WHERE EMP.EMPNO = ", "    " }, new IPBValue[] { c__computer.GetCurrentApplication ().str_sys.userid });
			ldb_dep = new DBStatement(ldb_dep, new DBOutputVarInfo[] { new DBOutputVarInfo(false) });
			PBSQL.Select(((PBSessionBase) PBSession.CurrentSession).rtthis, ldb_dep, new IPBValue[] { c__computer.GetCurrentApplication ().str_sys.userid }, lv_dep, new PBDataType[] { PBDataType.String }, c__computer.GetCurrentApplication ().front);
			ls_dep = (PBString) lv_dep[0];
			// Exact string comparison, so only a department value of "168" passes. "169" or "168 "
			// with a trailing space is refused with a notice, and the dialog stays open.
			if ((bool)(ls_dep != new PBString("168"))) {
				Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new PBString("提示"), new PBString("你无权使用此系统!"));
				return new PBLong(0);
			} 
			// Opens the main window by reference into the application's w_main_base field, so
			// other code can reach it there. The login window is closed only after that.
			Sybase.PowerBuilder.Web.PBSystemFunctions.Open<c__w_main_base>(ref c__computer.GetCurrentApplication ().w_main_base);
			Sybase.PowerBuilder.Web.PBSystemFunctions.Close((c__w_logo1) Parent);
			return new PBLong(0);
		}


		#endregion
		
		#region Construction
		
		private void _init ()
		{
			X = new PBInt(727);
			Y = new PBInt(648);
			Width = new PBInt(283);
			Height = new PBInt(108);
			TabOrder = new PBInt(30);
			TextSize = new PBInt(-11);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			Text = new PBString("确定");
			ID = "cb_1";
			ClickedEvent += new PBM_EventHandler(clicked);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__cb_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Version value label. Its text "1.0" is replaced in the window's open event.
	[PBFieldInfoCollection(new object[] { "X", 288, typeof(PBInt), "Y", 116, typeof(PBInt), "Width", 306, typeof(PBInt), "Height", 60, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 16777215, typeof(PBLong), "Text", "1.0", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_5 : PBStaticText {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(288);
			Y = new PBInt(116);
			Width = new PBInt(306);
			Height = new PBInt(60);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(16777215);
			Text = new PBString("1.0");
			FocusRectangle = new PBBoolean(false);
			ID = "st_5";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__st_5 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Caption "版本:" for the version. It sits at X 123 with width 169, ending at 292, just before
	// st_5 at X 288.
	[PBFieldInfoCollection(new object[] { "X", 123, typeof(PBInt), "Y", 116, typeof(PBInt), "Width", 169, typeof(PBInt), "Height", 60, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 16777215, typeof(PBLong), "Text", "版本:", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_4 : PBStaticText {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(123);
			Y = new PBInt(116);
			Width = new PBInt(169);
			Height = new PBInt(60);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(16777215);
			Text = new PBString("版本:");
			FocusRectangle = new PBBoolean(false);
			ID = "st_4";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__st_4 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Large bold title label. Its design-time text is replaced from str_sys.systemname when the
	// window opens.
	[PBFieldInfoCollection(new object[] { "X", 105, typeof(PBInt), "Y", 16, typeof(PBInt), "Width", 1221, typeof(PBInt), "Height", 96, typeof(PBInt), "TextSize", -16, typeof(PBInt), "Weight", 700, typeof(PBInt), "FaceName", "楷体_GB2312", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 16777215, typeof(PBLong), "Text", "华通电脑管理系统", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_3 : PBStaticText {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(105);
			Y = new PBInt(16);
			Width = new PBInt(1221);
			Height = new PBInt(96);
			TextSize = new PBInt(-16);
			Weight = new PBInt(700);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Fixed);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Modern);
			FaceName = new PBString("楷体_GB2312");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(16777215);
			Text = new PBString("华通电脑管理系统");
			FocusRectangle = new PBBoolean(false);
			ID = "st_3";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__st_3 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Picture control showing pic\KEY.GIF from a path relative to the application's working
	// location.
	[PBFieldInfoCollection(new object[] { "X", 101, typeof(PBInt), "Y", 280, typeof(PBInt), "Width", 270, typeof(PBInt), "Height", 212, typeof(PBInt), "PictureName", "pic\\KEY.GIF", typeof(PBString), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__p_1 : PBPicture {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(101);
			Y = new PBInt(280);
			Width = new PBInt(270);
			Height = new PBInt(212);
			PictureName = new PBString("pic\\KEY.GIF");
			FocusRectangle = new PBBoolean(false);
			ID = "p_1";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__p_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Caption for the password box. It sits at Y 448, level with sle_2 at Y 432.
	[PBFieldInfoCollection(new object[] { "X", 434, typeof(PBInt), "Y", 448, typeof(PBInt), "Width", 206, typeof(PBInt), "Height", 60, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 30001609, typeof(PBLong), "Text", "密  码", typeof(PBString), "BorderColor", 30001609, typeof(PBLong), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_2 : PBStaticText {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(434);
			Y = new PBInt(448);
			Width = new PBInt(206);
			Height = new PBInt(60);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(30001609);
			Text = new PBString("密  码");
			BorderColor = new PBLong(30001609);
			FocusRectangle = new PBBoolean(false);
			ID = "st_2";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__st_2 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Caption for the user box. It sits at Y 296, level with sle_1 at Y 280.
	[PBFieldInfoCollection(new object[] { "X", 434, typeof(PBInt), "Y", 296, typeof(PBInt), "Width", 183, typeof(PBInt), "Height", 60, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "宋体", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 30001609, typeof(PBLong), "Text", "用  户", typeof(PBString), "BorderColor", 30001609, typeof(PBLong), "FocusRectangle", false, typeof(PBBoolean) })]
	public class c__st_1 : PBStaticText {

		#region Construction
		
		private void _init ()
		{
			X = new PBInt(434);
			Y = new PBInt(296);
			Width = new PBInt(183);
			Height = new PBInt(60);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(30001609);
			Text = new PBString("用  户");
			BorderColor = new PBLong(30001609);
			FocusRectangle = new PBBoolean(false);
			ID = "st_1";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__st_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Password entry box. Password true masks the typed characters. It is second in tab order
	// (20), after sle_1 (10).
	[PBFieldInfoCollection(new object[] { "X", 667, typeof(PBInt), "Y", 432, typeof(PBInt), "Width", 480, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Arial", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "Password", true, typeof(PBBoolean) })]
	public class c__sle_2 : PBSingleLineEdit {


		#region Events
		// Handles key presses in the password box.
		[PBEvent("key")]
		[PBEventToken(PBEventTokens.pbm_keydown)]
		public virtual PBLong key (PBKeyCodeValue key, PBULong keyflags)
		{
			// Enter calls cb_1.clicked directly, so pressing Enter here runs exactly the same
			// login check as clicking OK.
			if ((bool)(key == new PBKeyCodeValue(PBKeyCode.Enter))) {
				((c__w_logo1) Parent).cb_1.clicked();
			} 
			return new PBLong(0);
		}


		// Selects the box's whole contents whenever it gains focus, so retyping replaces the old
		// entry.
		[PBEvent("getfocus")]
		[PBEventToken(PBEventTokens.pbm_setfocus)]
		public override PBLong getfocus ()
		{
			// SelectText starts at 1-based position 1. For an entry of "admin", Len is 5 and all
			// five characters are selected. For an empty box, the length is 0 and nothing is
			// selected.
			SelectText((PBULong) new PBInt(1), (PBULong) Sybase.PowerBuilder.PBSystemFunctions.Len(Text));
			return new PBLong(0);
		}


		#endregion
		
		#region Construction
		
		private void _init ()
		{
			X = new PBInt(667);
			Y = new PBInt(432);
			Width = new PBInt(480);
			Height = new PBInt(92);
			TabOrder = new PBInt(20);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			FaceName = new PBString("Arial");
			TextColor = new PBLong(33554432);
			Password = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "sle_2";
			// Both handlers must be attached here for the getfocus and key overrides to receive
			// events.
			GetFocusEvent += new PBM_EventHandler(getfocus);
			KeyEvent += new PBM_EventHandler_key(key);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__sle_2 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// User-id entry box. It is first in tab order (10), and its text becomes str_sys.userid on
	// login.
	[PBFieldInfoCollection(new object[] { "X", 667, typeof(PBInt), "Y", 280, typeof(PBInt), "Width", 480, typeof(PBInt), "Height", 92, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Arial", typeof(PBString), "TextColor", 33554432, typeof(PBLong) })]
	public class c__sle_1 : PBSingleLineEdit {


		#region Events
		// Handles key presses in the user box.
		[PBEvent("key")]
		[PBEventToken(PBEventTokens.pbm_keydown)]
		public virtual PBLong key (PBKeyCodeValue key, PBULong keyflags)
		{
			// Enter moves focus to the password box instead of submitting, and sle_2's getfocus
			// then selects its text.
			if ((bool)(key == new PBKeyCodeValue(PBKeyCode.Enter))) {
				((PBDragObject) ((c__w_logo1) Parent).sle_2).SetFocus();
			} 
			return new PBLong(0);
		}


		// Same select-all-on-focus behaviour as sle_2, including after a failed login returns
		// focus here.
		[PBEvent("getfocus")]
		[PBEventToken(PBEventTokens.pbm_setfocus)]
		public override PBLong getfocus ()
		{
			SelectText((PBULong) new PBInt(1), (PBULong) Sybase.PowerBuilder.PBSystemFunctions.Len(Text));
			return new PBLong(0);
		}


		#endregion
		
		#region Construction
		
		private void _init ()
		{
			X = new PBInt(667);
			Y = new PBInt(280);
			Width = new PBInt(480);
			Height = new PBInt(92);
			TabOrder = new PBInt(10);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			FaceName = new PBString("Arial");
			TextColor = new PBLong(33554432);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			ID = "sle_1";
			GetFocusEvent += new PBM_EventHandler(getfocus);
			KeyEvent += new PBM_EventHandler_key(key);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__sle_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// A group box only 8 units tall and 1385 wide, drawn as a horizontal rule at Y 604, above the
	// buttons at Y 648.
	[PBFieldInfoCollection(new object[] { "Y", 604, typeof(PBInt), "Width", 1385, typeof(PBInt), "Height", 8, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Arial", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 67108864, typeof(PBLong) })]
	public class c__gb_1 : PBGroupBox {

		#region Construction
		
		private void _init ()
		{
			Y = new PBInt(604);
			Width = new PBInt(1385);
			Height = new PBInt(8);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			FaceName = new PBString("Arial");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			ID = "gb_1";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__gb_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// The same kind of rule at Y 200, which equals r_1's height, so it lines up with the
	// rectangle's lower edge.
	[PBFieldInfoCollection(new object[] { "Y", 200, typeof(PBInt), "Width", 1385, typeof(PBInt), "Height", 8, typeof(PBInt), "TextSize", -9, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Arial", typeof(PBString), "TextColor", 33554432, typeof(PBLong), "BackColor", 67108864, typeof(PBLong) })]
	public class c__gb_2 : PBGroupBox {

		#region Construction
		
		private void _init ()
		{
			Y = new PBInt(200);
			Width = new PBInt(1385);
			Height = new PBInt(8);
			TextSize = new PBInt(-9);
			Weight = new PBInt(400);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			FaceName = new PBString("Arial");
			TextColor = new PBLong(33554432);
			BackColor = new PBLong(67108864);
			ID = "gb_2";
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__gb_2 ()
		{
			this._init ();
		}
		
		#endregion
	}

	// Framed rectangle 1385 wide and 200 tall, with a 4-unit border. It backs the title and
	// version area.
	[PBFieldInfoCollection(new object[] { "LineColor", 16777215, typeof(PBLong), "LineThickness", 4, typeof(PBInt), "FillColor", 1073741824, typeof(PBLong), "Width", 1385, typeof(PBInt), "Height", 200, typeof(PBInt) })]
	public class c__r_1 : PBRectangle {

		#region Construction
		
		private void _init ()
		{
			((PBDrawObject) this).LineColor = new PBLong(16777215);
			((PBDrawObject) this).LineThickness = new PBInt(4);
			FillColor = new PBLong(1073741824);
			Width = new PBInt(1385);
			Height = new PBInt(200);
			((PBWindowObject) this).OnInitialUpdate();
		}
		
		public c__r_1 ()
		{
			this._init ();
		}
		
		#endregion
	}

}
