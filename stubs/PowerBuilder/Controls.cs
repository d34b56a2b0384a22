// Stand-in for the PowerBuilder .NET runtime: windows, controls, user objects, tabs and menus as plain
// objects holding their properties; nothing is drawn. Their events are C# events keyed by PowerScript
// event name (see PBPowerObject); the virtual methods exist so that the program's overrides compile.
using System;
using System.Linq;

namespace Sybase.PowerBuilder.Web
{
    public class PBGraphicObject : PBPowerObject
    {
        public PBGraphicObject Parent { get; set; }
        public PBBoolean Visible { get; set; } = true;
        public PBBoolean Enabled { get; set; } = true;
        public PBString Tag { get; set; }
        /// <summary>
        /// In this stub SetRedraw has no effect and always returns 1. In PowerBuilder it turns
        /// automatic redrawing of the object on or off, and returns -1 when it fails.
        /// </summary>
        public PBInt SetRedraw(PBBoolean redraw) => 1;
        /// <summary>The window this object sits in.</summary>
        public PBWindow GetParentWindow() { PBGraphicObject p = this; while (p != null && !(p is PBWindow)) p = p.Parent; return (PBWindow)p; }
    }

    public class PBWindowObject : PBGraphicObject
    {
        public string ID { get; set; }
        public PBInt X { get; set; }
        public PBInt Y { get; set; }
        public PBInt Width { get; set; }
        public PBInt Height { get; set; }
        public PBInt TabOrder { get; set; }
        public PBBoolean BringToTop { get; set; }
        /// <summary>Called by each control's _init when its properties are set (renders nothing here).</summary>
        public void OnInitialUpdate() { }
        public PBInt Move(PBInt x, PBInt y) { X = x; Y = y; return 1; }
        public PBInt Resize(PBInt w, PBInt h) { Width = w; Height = h; return 1; }
    }

    public class PBDragObject : PBWindowObject
    {
        public PBBoolean Border { get; set; }
        public PBBorderStyleValue BorderStyle { get; set; }
        public PBLong BackColor { get; set; }
        public event PBM_EventHandler GetFocusEvent { add => Hook("getfocus", value); remove => Unhook("getfocus", value); }
        public event PBM_EventHandler LoseFocusEvent { add => Hook("losefocus", value); remove => Unhook("losefocus", value); }
        public event PBM_EventHandler_key KeyEvent { add => Hook("key", value); remove => Unhook("key", value); }
        public virtual PBLong getfocus() => 0;
        public virtual PBLong losefocus() => 0;
        /// <summary>Moves the focus of its window here: losefocus on the control that had it, getfocus here.</summary>
        public PBInt SetFocus()
        {
            var w = GetParentWindow();
            var old = w?.Focused;
            if (old == this) return 1;
            if (w != null) w.Focused = this;
            old?.Raise("losefocus");
            Raise("getfocus");
            return 1;
        }
    }

    /// <summary>Controls that show text in a font.</summary>
    public class PBTextControl : PBDragObject
    {
        public PBString Text { get; set; } = "";
        public PBInt TextSize { get; set; }
        public PBInt Weight { get; set; }
        public PBFontCharSetValue FontCharSet { get; set; }
        public PBFontPitchValue FontPitch { get; set; }
        public PBFontFamilyValue FontFamily { get; set; }
        public PBString FaceName { get; set; }
        public PBLong TextColor { get; set; }
        public PBAlignmentValue Alignment { get; set; }
        public PBBoolean DisplayOnly { get; set; }
    }

    public class PBCommandButton : PBTextControl
    {
        public PBBoolean Default { get; set; }
        public PBBoolean Cancel { get; set; }
        public PBBoolean FlatStyle { get; set; }
        public event PBM_EventHandler ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public virtual PBLong clicked() => 0;
    }
    public class PBCheckBox : PBTextControl
    {
        public PBBoolean Checked { get; set; }
        public PBBoolean LeftText { get; set; }
        public event PBM_EventHandler ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public virtual PBLong clicked() => 0;
    }
    public class PBRadioButton : PBTextControl
    {
        public PBBoolean Checked { get; set; }
        public event PBM_EventHandler ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public virtual PBLong clicked() => 0;
    }
    public class PBStaticText : PBTextControl
    {
        public PBBoolean FocusRectangle { get; set; }
        public PBLong BorderColor { get; set; }
    }
    public class PBGroupBox : PBTextControl { }

    public class PBSingleLineEdit : PBTextControl
    {
        public PBBoolean Password { get; set; }
        int selStart, selLength;
        public event PBM_EventHandler ModifiedEvent { add => Hook("modified", value); remove => Unhook("modified", value); }
        public virtual PBLong modified() => 0;
        /// <summary>Selects length characters from start (1-based).</summary>
        public PBInt SelectText(PBLong start, PBLong length) { selStart = start.Value; selLength = length.Value; return Math.Max(0, Math.Min(length.Value, Text.Length - start.Value + 1)); }
        public PBInt SelectText(PBULong start, PBULong length) => SelectText((PBLong)start, (PBLong)length);
        public PBLong SelectedStart() => selStart;
        public PBLong SelectedLength() => selLength;
    }
    public class PBMultiLineEdit : PBSingleLineEdit { }
    public class PBEditMask : PBSingleLineEdit
    {
        public PBString Mask { get; set; }
        public PBMaskDataTypeValue MaskDataType { get; set; }
        public PBBoolean Spin { get; set; }
        public PBDouble Increment { get; set; }
        public PBString MinMax { get; set; }
    }
    public class PBDropDownListBox : PBTextControl
    {
        public PBUnboundedStringArray Item { get; } = new PBUnboundedStringArray();
        public PBBoolean AllowEdit { get; set; }
        public PBBoolean Sorted { get; set; }
        public PBBoolean VScrollBar { get; set; }
        public event PBM_EventHandler ModifiedEvent { add => Hook("modified", value); remove => Unhook("modified", value); }
        public virtual PBLong modified() => 0;
        public PBInt TotalItems() => Item.Count;
        public PBInt SelectItem(PBInt index) { if (index.Value < 1 || index.Value > Item.Count) { Text = ""; return 0; } Text = Item[index.Value]; return index; }
    }
    public class PBPicture : PBDragObject
    {
        public PBString PictureName { get; set; }
        public PBBoolean FocusRectangle { get; set; }
    }
    public class PBHProgressBar : PBDragObject
    {
        public PBUInt MinPosition { get; set; }
        public PBUInt MaxPosition { get; set; } = (PBUInt)100;
        public PBUInt Position { get; set; }
        public PBInt SetStep { get; set; } = 10;
        public PBBoolean SmoothScroll { get; set; }
    }
    public class PBDatePicker : PBTextControl
    {
        public PBDate MinDate { get; set; } = new PBDate(1800, 1, 1);
        public PBDate MaxDate { get; set; } = new PBDate(2999, 12, 31);
        public PBDateTime Value { get; set; } = DateTime.Today;
        public PBInt CalendarFontWeight { get; set; }
        public PBBoolean TodaySection { get; set; }
        public PBBoolean TodayCircle { get; set; }
        public PBInt GetValue(ref PBDateTime v) { v = Value; return 1; }
    }
    public class PBDrawObject : PBWindowObject
    {
        public PBLong LineColor { get; set; }
        public PBInt LineThickness { get; set; }
    }
    public class PBRectangle : PBDrawObject { public PBLong FillColor { get; set; } }
    public class PBMDIClient : PBWindowObject { public PBLong BackColor { get; set; } }

    /// <summary>A visual user object or tab page: controls of its own.</summary>
    public class PBUserObject : PBDragObject
    {
        public PBUnboundedAnyArray Control { get; } = new PBUnboundedAnyArray();
        public PBString Text { get; set; }
        public PBLong TabTextColor { get; set; }
        public PBLong PictureMaskColor { get; set; }
    }
    public class PBTab : PBTextControl
    {
        public PBUnboundedAnyArray Control { get; } = new PBUnboundedAnyArray();
        public PBInt SelectedTab { get; set; } = 1;
        public PBBoolean RaggedRight { get; set; }
        public PBBoolean FocusOnButtonDown { get; set; }
        public event PBM_EventHandler_ii SelectionChangedEvent { add => Hook("selectionchanged", value); remove => Unhook("selectionchanged", value); }
        public virtual PBLong selectionchanged(PBInt oldIndex, PBInt newIndex) => 0;
        /// <summary>Selects a tab page, then raises selectionchanged.</summary>
        public PBInt SelectTab(PBInt index)
        {
            if (index.Value < 1 || index.Value > Control.Count) return -1;
            PBInt old = SelectedTab;
            if (old.Value == index.Value) return 1;
            SelectedTab = index;
            // This stub raises only selectionchanged, so a tab change can never be vetoed.
            // PowerBuilder first triggers selectionchanging, and a return value of 1 from that
            // event keeps the current tab selected.
            Raise("selectionchanged", old, index);
            return 1;
        }
    }

    public class PBWindow : PBGraphicObject
    {
        public PBString Title { get; set; } = "";
        public PBString MenuName { get; set; } = "";
        public PBMenu MenuID { get; set; }
        public PBUnboundedAnyArray Control { get; } = new PBUnboundedAnyArray();
        public PBInt X { get; set; }
        public PBInt Y { get; set; }
        public PBInt Width { get; set; }
        public PBInt Height { get; set; }
        public PBLong BackColor { get; set; }
        public PBBoolean TitleBar { get; set; }
        public PBBoolean ControlMenu { get; set; }
        public PBBoolean MinBox { get; set; }
        public PBBoolean MaxBox { get; set; }
        public PBBoolean Resizable { get; set; }
        public PBBoolean Center { get; set; }
        public PBBoolean Border { get; set; } = true;
        public PBString Icon { get; set; }
        public PBToolbarAlignmentValue ToolbarAlignment { get; set; } = new PBToolbarAlignmentValue(PBToolbarAlignment.AlignAtTop);
        public PBBoolean ToolbarVisible { get; set; } = true;

        /// <summary>The frame a sheet was opened into; the sheets of a frame: its open sheets in the session's order (the active one last).</summary>
        public PBWindow Frame { get; internal set; }
        public System.Collections.Generic.IEnumerable<PBWindow> Sheets => PBSessionBase.Current.Windows.Where(w => w.Frame == this);
        public bool IsFrame => Control.Cast<object>().Any(o => PBValues.Unwrap(o) is PBMDIClient);
        public PBDragObject Focused { get; internal set; }
        /// <summary>Seconds between Timer events (0: none), as set by Timer(); nothing raises them (see Session.cs).</summary>
        public double TimerInterval { get; set; }

        public event PBM_EventHandler OpenEvent { add => Hook("open", value); remove => Unhook("open", value); }
        public event PBM_EventHandler CloseEvent { add => Hook("close", value); remove => Unhook("close", value); }
        public event PBM_EventHandler CloseQueryEvent { add => Hook("closequery", value); remove => Unhook("closequery", value); }
        public event PBM_EventHandler ActivateEvent { add => Hook("activate", value); remove => Unhook("activate", value); }
        public event PBM_EventHandler TimerEvent { add => Hook("timer", value); remove => Unhook("timer", value); }
        public event PBM_EventHandler_uii ResizeEvent { add => Hook("resize", value); remove => Unhook("resize", value); }
        public event PBM_EventHandler_uii ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public event PBM_EventHandler_uii DoubleClickedEvent { add => Hook("doubleclicked", value); remove => Unhook("doubleclicked", value); }
        public event PBM_EventHandler_uii MouseMoveEvent { add => Hook("mousemove", value); remove => Unhook("mousemove", value); }
        public event PBM_EventHandler_key KeyEvent { add => Hook("key", value); remove => Unhook("key", value); }
        public virtual PBLong open() => 0;
        public virtual PBLong close() => 0;
        public virtual PBLong closequery() => 0;
        public virtual PBLong activate() => 0;
        public virtual PBLong timer() => 0;
        public virtual PBLong resize(PBULong sizetype, PBInt newwidth, PBInt newheight) => 0;
        public virtual PBLong clicked(PBULong flags, PBInt xpos, PBInt ypos) => 0;
        public virtual PBLong doubleclicked(PBULong flags, PBInt xpos, PBInt ypos) => 0;
        public virtual PBLong mousemove(PBULong flags, PBInt xpos, PBInt ypos) => 0;
        public virtual PBLong key(PBKeyCodeValue key, PBULong keyflags) => 0;

        /// <summary>The inside of the window: its size less a border, title bar and menu bar of fixed size.</summary>
        public PBInt WorkSpaceWidth() => Math.Max(0, Width.Value - 37);
        public PBInt WorkSpaceHeight() => Math.Max(0, Height.Value - ((bool)TitleBar ? 100 : 12) - (MenuID != null ? 80 : 0));
        public PBInt Move(PBInt x, PBInt y) { X = x; Y = y; return 1; }
        public PBWindow GetActiveSheet() => Sheets.LastOrDefault();
        /// <summary>Arranging only reorders nothing here: sheets have no positions on screen.</summary>
        public PBInt ArrangeSheets(PBArrangeTypesValue how) => 1;
    }

    /// <summary>A menu or menu item; Item holds its submenus.</summary>
    public class PBMenu : PBGraphicObject
    {
        public enum MenuType { Menu, MenuCascade }
        /// <summary>Called by each menu's _init with its kind (a menu bar or a cascading menu; nothing here depends on it).</summary>
        public void InitMenu(MenuType type) { }
        public PBUnboundedArray Item { get; } = new PBUnboundedArray(typeof(PBMenu));
        public PBString Text { get; set; } = "";
        public PBBoolean ToolbarItemVisible { get; set; } = true;
        public event PBM_EventHandler ClickedEvent { add => Hook("clicked", value); remove => Unhook("clicked", value); }
        public virtual PBLong clicked() => 0;
        /// <summary>The item of that name (or text, without its &amp;) in the menu tree, depth first; null when none.</summary>
        public static PBMenu Find(PBMenu m, string name)
        {
            if (m.ClassName().Value == name || (m.Text.Value ?? "").Replace("&", "") == name) return m;
            foreach (var sub in m.Item.Cast<object>().OfType<PBMenu>()) { var f = Find(sub, name); if (f != null) return f; }
            return null;
        }
    }
}
