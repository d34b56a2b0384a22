/*
 * The static-text banner across the top of c__w_basewin_base2. Its text is bold and centered, in a
 * GB2312 variable-pitch font, with a lowered border and no focus rectangle. The constructor sets
 * all of this through _init.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

public partial class c__w_basewin_base2 {
	[PBFieldInfoCollectionAttribute(new object[]{"X",9,typeof(PBInt),"Y",8,typeof(PBInt),"Width",2482,typeof(PBInt),"Height",124,typeof(PBInt),"TextSize",-18,typeof(PBInt),"Weight",700,typeof(PBInt),"FaceName","宋体",typeof(PBString),"TextColor",16777215,typeof(PBLong),"BackColor",8421376,typeof(PBLong),"Text","窗口标题",typeof(PBString),"Border",true,typeof(PBBoolean),"FocusRectangle",false,typeof(PBBoolean)})]
	public class c__st_title : PBStaticText {
		private void _init()
		{
			X = new PBInt(9);
			Y = new PBInt(8);
			Width = new PBInt(2482);
			Height = new PBInt(124);
			// A negative TextSize gives the size in points rather than pixels, so -18 means
			// 18-point text.
			TextSize = new PBInt(-18);
			// A weight of 700 is bold.
			Weight = new PBInt(700);
			FontCharSet = new PBFontCharSetValue(PBFontCharSet.GB2312);
			FontPitch = new PBFontPitchValue(PBFontPitch.Variable);
			FaceName = new PBString("宋体");
			TextColor = new PBLong(16777215);
			BackColor = new PBLong(8421376);
			// The window's open event copies this Text into the window Title.
			Text = new PBString("窗口标题");
			Alignment = new PBAlignmentValue(PBAlignment.Center);
			Border = new PBBoolean(true);
			BorderStyle = new PBBorderStyleValue(PBBorderStyle.Lowered);
			FocusRectangle = new PBBoolean(false);
			ID = "st_title";
			OnInitialUpdate();
		}
		public c__st_title(): base()
		{
			_init();
		}
	}
}
