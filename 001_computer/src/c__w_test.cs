/*
 * Shows a DataWindow with two command buttons: one refills the grid and computes a per-row score,
 * the other exports the grid to an Excel file. The create event builds the three controls and
 * registers them in the window's Control array. The open event binds the DataWindow to the
 * application's transaction object back, which the refresh button's SQL also uses. The refresh
 * handler retrieves rows first and only then loops over them, and it writes into the xhscore
 * column, so both must exist in the dw_test layout.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;
using Sybase.PowerBuilder.DB;

[PBGroup("w_test", PBGroupType.Window, "c:\\311\\vipanalyse.pbl", null)]
[PBFieldInfoCollection(new object[] {"Width", 2533, typeof(PBInt), "Height", 1732, typeof(PBInt), "TitleBar", true, typeof(PBBoolean), "Title", "Untitled", typeof(PBString), "ControlMenu", true, typeof(PBBoolean), "MinBox", true, typeof(PBBoolean), "MaxBox", true, typeof(PBBoolean), "Resizable", true, typeof(PBBoolean), "BackColor", 0x4000000, typeof(PBLong), "Icon", "AppIcon!", typeof(PBString), "Center", true, typeof(PBBoolean)})]
public partial class c__w_test: PBWindow {
	// These stay null until create assigns them, so any code that touches them, such as open
	// calling dw_1.SetTransObject, depends on create having run first.
	public c__cb_2 cb_2 = null;
	public c__cb_1 cb_1 = null;
	public c__dw_1 dw_1 = null;

	[PBEventToken(PBEventTokens.pbm_open)]
	[PBEvent("open")]
	public override PBLong open() {
		// Binding to back means later Retrieve and SaveAs calls on dw_1 run against the same
		// transaction object that the refresh button's embedded SELECT uses.
		dw_1.SetTransObject(c__computer.GetCurrentApplication().back);
		return new PBLong(0);
	}
	[PBEvent("create")]
	public override void create() {
		cb_2 = (c__cb_2) this.CreateInstance(this, "c__cb_2");
		cb_1 = (c__cb_1) this.CreateInstance(this, "c__cb_1");
		dw_1 = (c__dw_1) this.CreateInstance(this, "c__dw_1");
		// The bounds 1 to 3 fix the array's size at three, and its order follows the creation
		// order above: cb_2, cb_1, then dw_1.
		this.Control.AssignFrom(new PBBoundedArray( typeof(PBDragObject), new PBArray.ArrayBounds(new int[] {1,3}), new PBDragObject[] {cb_2, cb_1, dw_1}));
	} // End create
	[PBEvent("destroy")]
	public override void destroy() {
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_2);
		((IPBSession) PBSession.CurrentSession).DestroyObject(cb_1);
		((IPBSession) PBSession.CurrentSession).DestroyObject(dw_1);
	} // End destroy
	public c__w_test() {
		_init();
	}
	[PBFieldInfoCollection(new object[] {"X", 795, typeof(PBInt), "Y", 1444, typeof(PBInt), "Width", 457, typeof(PBInt), "Height", 132, typeof(PBInt), "TabOrder", 30, typeof(PBInt), "TextSize", -12, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Tahoma", typeof(PBString), "Text", "导出", typeof(PBString)})]
	public class c__cb_2: PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked() {
			PBString ls_File = PBString.DefaultValue;
			PBString ls_PathName = PBString.DefaultValue;
			PBInt li_rc = PBInt.DefaultValue;
			// ls_File and ls_PathName are filled by reference. Only ls_PathName is used for
			// saving, so the export targets the full path chosen in the dialog.
			li_rc = PBSystemFunctions.GetFileSaveName(new PBString("保存文件"), ref ls_File, ref ls_PathName, new PBString("XLS"), new PBString("All Files (*.xls),*.xls"), new PBString("d:\\"), new PBULong(0x8002));
			// The grid is saved only when the dialog returns exactly 1. Any other return value
			// leaves the method without writing a file. The false argument is SaveAs's
			// column-heading flag.
			if ((bool) (li_rc == new PBInt(1))) {
				((c__w_test) this.Parent).dw_1.SaveAs(ls_PathName, new PBSaveAsTypeValue(PBSaveAsType.Excel), new PBBoolean(false));
			}
			return new PBLong(0);
		}
		// Sets the same layout values that the class attribute lists, then subscribes clicked.
		// OnInitialUpdate runs last, after every property and the handler are in place.
		private void _init() {
			this.X = new PBInt(795);
			this.Y = new PBInt(1444);
			this.Width = new PBInt(457);
			this.Height = new PBInt(132);
			this.TabOrder = new PBInt(30);
			this.TextSize = new PBInt(-12);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Tahoma");
			this.Text = new PBString("导出");
			this.ID = "cb_2";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate();
		}
		public c__cb_2() { // This is used when CreateInstance is called
			_init();
		}
	}
	[PBFieldInfoCollection(new object[] {"X", 123, typeof(PBInt), "Y", 1440, typeof(PBInt), "Width", 457, typeof(PBInt), "Height", 132, typeof(PBInt), "TabOrder", 20, typeof(PBInt), "TextSize", -12, typeof(PBInt), "Weight", 400, typeof(PBInt), "FaceName", "Tahoma", typeof(PBString), "Text", "刷新", typeof(PBString)})]
	public class c__cb_1: PBCommandButton {
		[PBEventToken(PBEventTokens.pbm_bnclicked)]
		[PBEvent("clicked")]
		public override PBLong clicked() {
			PBInt i = PBInt.DefaultValue;
			PBDouble ld_xhcount = PBDouble.DefaultValue;
			PBString ls_vipcardno = PBString.DefaultValue;
			((c__w_test) this.Parent).dw_1.Retrieve();
			// RowCount is read again on each pass and rows are 1-based, so a retrieve that returns
			// 3 rows visits i = 1, 2 and 3. An empty result skips the loop entirely.
			for (i = new PBInt(1); (bool) (i <= ((c__w_test) this.Parent).dw_1.RowCount()); i += (short) 1) {
				ls_vipcardno = ((c__w_test) this.Parent).dw_1.GetItemString(i, new PBString("vipcard_vipcardno"));
				IPBValue[] outputValues = new IPBValue[] {ld_xhcount};
				// The row's card number is placed between the two text fragments and completes the
				// VIPCARDNO comparison. The query sums NORSCORE for that card over a fixed
				// WORKDATE range, and its single Double result goes into outputValues.
				PBSQL.Select(((PBSessionBase) PBSession.CurrentSession).rtthis, new DBStatement(new DBStatement(new string[] {"select sum (shop.VIPSCORE.NORSCORE)    from shop.VIPSCORE    WHERE (shop.VIPSCORE.WORKDATE >= 20080101)AND    (shop.VIPSCORE.WORKDATE <= 20081231)AND    (shop.VIPSCORE.VIPCARDNO = ", ")   "}, new IPBValue[] {ls_vipcardno}), new DBOutputVarInfo[] {new DBOutputVarInfo(false)}), new IPBValue[] {ls_vipcardno}, outputValues, new PBDataType[] {PBDataType.Double}, c__computer.GetCurrentApplication().back);
				// The sum is read back from the output slot because ld_xhcount itself was only
				// copied into the array, not passed by reference.
				ld_xhcount = (PBDouble) outputValues[0];
				((c__w_test) this.Parent).dw_1.SetItem(i, new PBString("xhscore"), ld_xhcount);
			}
			return new PBLong(0);
		}
		private void _init() {
			this.X = new PBInt(123);
			this.Y = new PBInt(1440);
			this.Width = new PBInt(457);
			this.Height = new PBInt(132);
			this.TabOrder = new PBInt(20);
			this.TextSize = new PBInt(-12);
			this.Weight = new PBInt(400);
			this.FontCharSet = new PBFontCharSetValue(PBFontCharSet.ANSI);
			this.FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			this.FontFamily = new PBFontFamilyValue(PBFontFamily.Swiss);
			this.FaceName = new PBString("Tahoma");
			this.Text = new PBString("刷新");
			this.ID = "cb_1";
			this.ClickedEvent += new PBM_EventHandler(clicked);
			OnInitialUpdate();
		}
		public c__cb_1() { // This is used when CreateInstance is called
			_init();
		}
	}
	// Has no event handlers. Its columns come from the dw_test DataObject, which must provide the
	// vipcard_vipcardno and xhscore columns used by cb_1.
	[PBFieldInfoCollection(new object[] {"Width", 2478, typeof(PBInt), "Height", 1356, typeof(PBInt), "TabOrder", 10, typeof(PBInt), "Title", "none", typeof(PBString), "DataObject", "dw_test", typeof(PBString), "HScrollBar", true, typeof(PBBoolean), "VScrollBar", true, typeof(PBBoolean), "LiveScroll", true, typeof(PBBoolean)})]
	public class c__dw_1: PBDataWindow {
		private void _init() {
			this.Width = new PBInt(2478);
			this.Height = new PBInt(1356);
			this.TabOrder = new PBInt(10);
			this.Title = new PBString("none");
			this.DataObject = new PBString("dw_test");
			this.HScrollBar = new PBBoolean(true);
			this.VScrollBar = new PBBoolean(true);
			this.LiveScroll = new PBBoolean(true);
			this.BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			this.ID = "dw_1";
			OnInitialUpdate();
		}
		public c__dw_1() { // This is used when CreateInstance is called
			_init();
		}
	}
}
