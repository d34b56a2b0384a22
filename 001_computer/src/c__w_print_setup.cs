[Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
    "X",
    0,
    typeof(Sybase.PowerBuilder.PBInt),
    "Y",
    0,
    typeof(Sybase.PowerBuilder.PBInt),
    "Width",
    1737,
    typeof(Sybase.PowerBuilder.PBInt),
    "Height",
    1052,
    typeof(Sybase.PowerBuilder.PBInt),
    "TitleBar",
    true,
    typeof(Sybase.PowerBuilder.PBBoolean),
    "Title",
    "打印机设置",
    typeof(Sybase.PowerBuilder.PBString),
    "BackColor",
    79741120,
    typeof(Sybase.PowerBuilder.PBLong),
    "ControlMenu",
    true,
    typeof(Sybase.PowerBuilder.PBBoolean)})]
[Sybase.PowerBuilder.PBGroupAttribute("w_print_setup", Sybase.PowerBuilder.PBGroupType.Window, @"c:\311\printview.pbl", (string)null)]
public partial class c__w_print_setup : Sybase.PowerBuilder.Web.PBWindow
{
    // Child-control fields stay null until create() assigns them, and destroy() releases each one.
    // Event handlers in the nested classes reach sibling controls through these fields, so a
    // handler that runs before create() would find null.
    public c__gb_2 gb_2 = null;
    public c__gb_1 gb_1 = null;
    public c__rb_all rb_all = null;
    public c__rb_range rb_range = null;
    public c__sle_page_range sle_page_range = null;
    public c__st_1 st_1 = null;
    public c__st_2 st_2 = null;
    public c__st_3 st_3 = null;
    public c__em_copy em_copy = null;
    public c__rb_curr rb_curr = null;
    public c__cb_1 cb_1 = null;
    public c__cb_2 cb_2 = null;

    // Page-selection mode shared by the radio buttons and cb_1. rb_all sets 1, rb_range sets 2 and
    // rb_curr sets 3. open() starts it at 1, and cb_1 turns 2 back into 1 when no range text was
    // entered. The value becomes the first field of the string the window returns.
    [Sybase.PowerBuilder.PBVariableAttribute(Sybase.PowerBuilder.VariableTypeKind.Instance, "ii_print_mode", (string)null, "w_print_setup", (object)null, (System.Type)null, Sybase.PowerBuilder.PBModifier.PUBLIC, "")]
    public Sybase.PowerBuilder.PBInt ii_print_mode = Sybase.PowerBuilder.PBInt.DefaultValue;
    // Only cb_1's click assigns this: "0" in mode 1, the edit's text in mode 2. In mode 3 it keeps
    // whatever value it already held, which is the declared default unless an earlier click set
    // it.
    [Sybase.PowerBuilder.PBVariableAttribute(Sybase.PowerBuilder.VariableTypeKind.Instance, "is_print_range", (string)null, "w_print_setup", (object)null, (System.Type)null, Sybase.PowerBuilder.PBModifier.PUBLIC, "")]
    public Sybase.PowerBuilder.PBString is_print_range = Sybase.PowerBuilder.PBString.DefaultValue;
    // Copy count placed in the returned string. open() sets it to 1, and cb_1 overwrites it from
    // em_copy's text just before the window closes.
    [Sybase.PowerBuilder.PBVariableAttribute(Sybase.PowerBuilder.VariableTypeKind.Instance, "ii_print_copies", (string)null, "w_print_setup", (object)null, (System.Type)null, Sybase.PowerBuilder.PBModifier.PUBLIC, "")]
    public Sybase.PowerBuilder.PBInt ii_print_copies = Sybase.PowerBuilder.PBInt.DefaultValue;

    // Construction only runs _init. The child controls are not created until the create event
    // runs.
    public c__w_print_setup()
    {
        this._init();
    }

    [Sybase.PowerBuilder.PBEventAttribute("create")]
    public override void create()
    {
        // Each control is built from its nested class name through CreateInstance with this window
        // as parent. That is why handlers can cast Parent back to c__w_print_setup.
        this.gb_2 = (c__w_print_setup.c__gb_2)this.CreateInstance(this, "c__gb_2");
        this.gb_1 = (c__w_print_setup.c__gb_1)this.CreateInstance(this, "c__gb_1");
        this.rb_all = (c__w_print_setup.c__rb_all)this.CreateInstance(this, "c__rb_all");
        this.rb_range = (c__w_print_setup.c__rb_range)this.CreateInstance(this, "c__rb_range");
        this.sle_page_range = (c__w_print_setup.c__sle_page_range)this.CreateInstance(this, "c__sle_page_range");
        this.st_1 = (c__w_print_setup.c__st_1)this.CreateInstance(this, "c__st_1");
        this.st_2 = (c__w_print_setup.c__st_2)this.CreateInstance(this, "c__st_2");
        this.st_3 = (c__w_print_setup.c__st_3)this.CreateInstance(this, "c__st_3");
        this.em_copy = (c__w_print_setup.c__em_copy)this.CreateInstance(this, "c__em_copy");
        this.rb_curr = (c__w_print_setup.c__rb_curr)this.CreateInstance(this, "c__rb_curr");
        this.cb_1 = (c__w_print_setup.c__cb_1)this.CreateInstance(this, "c__cb_1");
        this.cb_2 = (c__w_print_setup.c__cb_2)this.CreateInstance(this, "c__cb_2");
        // Registers all twelve children in a 1-based bounded array. The upper bound 12 has to
        // match the number of entries listed. A control added above also needs an entry here, and
        // another in destroy().
        this.Control.AssignFrom(new Sybase.PowerBuilder.PBBoundedArray(typeof(Sybase.PowerBuilder.Web.PBDragObject), new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[] { 1, 12 }), new Sybase.PowerBuilder.Web.PBDragObject[] { this.gb_2, this.gb_1, this.rb_all, this.rb_range, this.sle_page_range, this.st_1, this.st_2, this.st_3, this.em_copy, this.rb_curr, this.cb_1, this.cb_2 }));
    }

    // Releases each child through the current session, in the same order as create(). This list
    // must stay in step with the fields that create() fills.
    [Sybase.PowerBuilder.PBEventAttribute("destroy")]
    public override void destroy()
    {
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.gb_2);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.gb_1);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.rb_all);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.rb_range);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sle_page_range);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_1);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_2);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_3);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.em_copy);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.rb_curr);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_1);
        ((Sybase.PowerBuilder.IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_2);
    }

    [Sybase.PowerBuilder.PBEventAttribute("open")]
    [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_open)]
    public override Sybase.PowerBuilder.PBLong open()
    {
        // Holds the ancestor's result, which this event never uses in what it returns.
        Sybase.PowerBuilder.PBLong ll_rc = Sybase.PowerBuilder.PBLong.DefaultValue;

        // The ancestor open runs first. The defaults below are set after it, so they overwrite
        // anything the ancestor may have assigned to these fields.
        ll_rc = base.open();
        // Mode 1 matches the initial control state: rb_all starts checked and sle_page_range
        // starts disabled.
        this.ii_print_mode = new Sybase.PowerBuilder.PBInt(1);
        // Matches em_copy's initial text of "1". If the user never touches the edit mask, cb_1
        // still reads 1 from it.
        this.ii_print_copies = new Sybase.PowerBuilder.PBInt(1);
        // Always returns 0, whatever base.open() returned.
        return new Sybase.PowerBuilder.PBLong(0);
    }

    // The attribute repeats the layout and font values that _init assigns at runtime. A change to
    // one should be copied to the other so the two stay identical.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        46,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        632,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        1243,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        184,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        20,
        typeof(Sybase.PowerBuilder.PBInt),
        "Text",
        "副本",
        typeof(Sybase.PowerBuilder.PBString),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__gb_2 : Sybase.PowerBuilder.Web.PBGroupBox
    {
        // Assigns geometry, tab order, caption and font. BorderStyle, FontCharSet and FontPitch
        // are set here but are absent from the class attribute. OnInitialUpdate is called last,
        // after ID and every property are in place, and every control class here follows that
        // order.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(46);
            this.Y = new Sybase.PowerBuilder.PBInt(632);
            this.Width = new Sybase.PowerBuilder.PBInt(1243);
            this.Height = new Sybase.PowerBuilder.PBInt(184);
            // Tab order 20 places this box after gb_1 (10) and before the page-range edit (30).
            this.TabOrder = new Sybase.PowerBuilder.PBInt(20);
            this.Text = new Sybase.PowerBuilder.PBString("副本");
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "gb_2";
            // Called only after every property and the ID are assigned.
            base.OnInitialUpdate();
        }

        public c__gb_2()
        {
            this._init();
        }
    }

    // Group box that frames the page-range area, from Y 36 to 596. The three radio buttons (Y 120,
    // 204, 288), the range edit and both hint lines (the lower one ends at 468+76=544) all lie
    // inside it.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        46,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        36,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        1243,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        560,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        10,
        typeof(Sybase.PowerBuilder.PBInt),
        "Text",
        "页面范围",
        typeof(Sybase.PowerBuilder.PBString),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__gb_1 : Sybase.PowerBuilder.Web.PBGroupBox
    {
        // Same pattern as gb_2's _init, with a taller frame (560) placed at the top of the window.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(46);
            this.Y = new Sybase.PowerBuilder.PBInt(36);
            this.Width = new Sybase.PowerBuilder.PBInt(1243);
            this.Height = new Sybase.PowerBuilder.PBInt(560);
            this.TabOrder = new Sybase.PowerBuilder.PBInt(10);
            this.Text = new Sybase.PowerBuilder.PBString("页面范围");
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "gb_1";
            // Runs after all properties and the ID are set, as in the other controls.
            base.OnInitialUpdate();
        }

        public c__gb_1()
        {
            this._init();
        }
    }

    // The only radio button whose Checked is true at start, which agrees with open() setting
    // ii_print_mode to 1.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        114,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        120,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        302,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "全部(&A)",
        typeof(Sybase.PowerBuilder.PBString),
        "Checked",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__rb_all : Sybase.PowerBuilder.Web.PBRadioButton
    {
        // Selects "print all": it sets the parent's mode to 1 and disables the range edit. The
        // edit's text is not cleared. That does no harm, because cb_1 ignores the text unless the
        // mode is 2.
        [Sybase.PowerBuilder.PBEventAttribute("clicked")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
        public override Sybase.PowerBuilder.PBLong clicked()
        {
            ((c__w_print_setup)this.Parent).ii_print_mode = new Sybase.PowerBuilder.PBInt(1);
            ((c__w_print_setup)this.Parent).sle_page_range.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            // The return value 0 carries no meaning for the caller.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Besides layout, this wires clicked to ClickedEvent. Without that subscription the
        // override would never update ii_print_mode.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(114);
            this.Y = new Sybase.PowerBuilder.PBInt(120);
            this.Width = new Sybase.PowerBuilder.PBInt(302);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("全部(&A)");
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            // Starts checked, so the dialog opens in "all pages" mode.
            this.Checked = new Sybase.PowerBuilder.PBBoolean(true);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "rb_all";
            // The handler is attached before OnInitialUpdate, as the other interactive controls
            // here also do.
            this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
            // Runs after the ClickedEvent subscription above.
            base.OnInitialUpdate();
        }

        public c__rb_all()
        {
            this._init();
        }
    }

    // Radio button that switches on the page-range edit. It has no TabOrder entry, as with the
    // other radio buttons.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        110,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        288,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        411,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "页码范围(&G)",
        typeof(Sybase.PowerBuilder.PBString),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__rb_range : Sybase.PowerBuilder.Web.PBRadioButton
    {
        // Sets mode 2, enables the range edit and moves focus into it so the user can type at
        // once. Enabled must be set before SetFocus, because a disabled control cannot take focus.
        [Sybase.PowerBuilder.PBEventAttribute("clicked")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
        public override Sybase.PowerBuilder.PBLong clicked()
        {
            ((c__w_print_setup)this.Parent).ii_print_mode = new Sybase.PowerBuilder.PBInt(2);
            ((c__w_print_setup)this.Parent).sle_page_range.Enabled = new Sybase.PowerBuilder.PBBoolean(true);
            ((c__w_print_setup)this.Parent).sle_page_range.SetFocus();
            // Always 0, whatever the edit's state.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Layout is set, then clicked is wired to ClickedEvent before OnInitialUpdate.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(110);
            this.Y = new Sybase.PowerBuilder.PBInt(288);
            this.Width = new Sybase.PowerBuilder.PBInt(411);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("页码范围(&G)");
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "rb_range";
            // Without this line, choosing the range option would leave the edit disabled and the
            // mode unchanged.
            this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
            base.OnInitialUpdate();
        }

        public c__rb_range()
        {
            this._init();
        }
    }

    // The range edit is placed on the same row as rb_range (Y 288). It starts disabled and only
    // rb_range's click enables it.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        503,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        288,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        709,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        30,
        typeof(Sybase.PowerBuilder.PBInt),
        "Enabled",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__sle_page_range : Sybase.PowerBuilder.Web.PBSingleLineEdit
    {
        // Checks the text one character at a time whenever the modified event fires. A character
        // passes if IsNumber accepts it, or if it is a space, an ASCII hyphen or an ASCII comma.
        // At the first character that fails, it shows a message with that character's 1-based
        // position, refocuses the edit and selects that one character. The text itself is left as
        // typed.
        [Sybase.PowerBuilder.PBEventAttribute("modified")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_enmodified)]
        public override Sybase.PowerBuilder.PBLong modified()
        {
            // 1-based character index, matching Mid's indexing.
            Sybase.PowerBuilder.PBInt i = Sybase.PowerBuilder.PBInt.DefaultValue;
            // Holds the single character under test on each pass.
            Sybase.PowerBuilder.PBString ls_chr = Sybase.PowerBuilder.PBString.DefaultValue;

            i = new Sybase.PowerBuilder.PBInt(1);
            // The length is re-read on every pass. Empty text skips the loop entirely and counts
            // as valid.
            while ((bool)(i <= (Sybase.PowerBuilder.PBInt)Sybase.PowerBuilder.PBSystemFunctions.Len(this.Text)))
            {
                // Takes exactly one character at position i. Example: for "1,3a", i=4 gives "a".
                ls_chr = Sybase.PowerBuilder.PBSystemFunctions.Mid(this.Text, (Sybase.PowerBuilder.PBLong)i, new Sybase.PowerBuilder.PBLong(1));
                // All four tests are evaluated together and the result is negated. In the "1,3a"
                // example, "a" fails every test, so the block runs with i=4.
                if (!(bool)(Sybase.PowerBuilder.PBSystemFunctions.IsNumber(ls_chr) | ls_chr == new Sybase.PowerBuilder.PBString(" ") | ls_chr == new Sybase.PowerBuilder.PBString("-") | ls_chr == new Sybase.PowerBuilder.PBString(",")))
                {
                    // The position is written as Trim(String(i)), so for i=4 the message contains
                    // "4" with no padding.
                    Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new Sybase.PowerBuilder.PBString("提示"), new Sybase.PowerBuilder.PBString("页码范围中第") + Sybase.PowerBuilder.PBSystemFunctions.Trim(Sybase.PowerBuilder.PBSystemFunctions.String(i)) + new Sybase.PowerBuilder.PBString("位是非法字符，请修改!!!"));
                    ((c__w_print_setup)this.Parent).sle_page_range.SetFocus();
                    ((c__w_print_setup)this.Parent).sle_page_range.SelectText((Sybase.PowerBuilder.PBULong)i, (Sybase.PowerBuilder.PBULong)new Sybase.PowerBuilder.PBInt(1));
                    // Returns at the first illegal character. Later bad characters are found only
                    // when a new modified event runs the check again.
                    return new Sybase.PowerBuilder.PBLong(0);
                }
                // Moves on to the next character.
                i += new Sybase.PowerBuilder.PBInt(1);
            }
            // Reached only when every character passed, or when the text is empty. Nothing else
            // happens in that case.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Sets layout and wires modified to ModifiedEvent. Enabled starts false, so only rb_range
        // can make the edit usable.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(503);
            this.Y = new Sybase.PowerBuilder.PBInt(288);
            this.Width = new Sybase.PowerBuilder.PBInt(709);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            this.TabOrder = new Sybase.PowerBuilder.PBInt(30);
            // Disabled at start to match the default mode 1. rb_all and rb_curr disable it again.
            this.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "sle_page_range";
            // Without this subscription the character check above would never run.
            this.ModifiedEvent += new Sybase.PowerBuilder.PBM_EventHandler(modified);
            // Called after the ModifiedEvent subscription, as in the other controls.
            base.OnInitialUpdate();
        }

        public c__sle_page_range()
        {
            this._init();
        }
    }

    // Disabled static text showing the first line of a hint for the range edit. Its sentence
    // continues in st_2 on the next row (Y 468).
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        119,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        412,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        1111,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "Enabled",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "请键入页码和用“－”或“，”分隔的页码范",
        typeof(Sybase.PowerBuilder.PBString),
        "FocusRectangle",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__st_1 : Sybase.PowerBuilder.Web.PBStaticText
    {
        // Properties only. This label has no event handlers and is never changed after creation.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(119);
            this.Y = new Sybase.PowerBuilder.PBInt(412);
            this.Width = new Sybase.PowerBuilder.PBInt(1111);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            // Kept disabled throughout, since no handler in this window enables it.
            this.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("请键入页码和用“－”或“，”分隔的页码范");
            this.FocusRectangle = new Sybase.PowerBuilder.PBBoolean(false);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "st_1";
            // Called after all properties are assigned, as elsewhere.
            base.OnInitialUpdate();
        }

        public c__st_1()
        {
            this._init();
        }
    }

    // Second line of the hint text started in st_1, placed 56 units below it.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        119,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        468,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        672,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "Enabled",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "围（例如：1，3，5-12）。",
        typeof(Sybase.PowerBuilder.PBString),
        "FocusRectangle",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__st_2 : Sybase.PowerBuilder.Web.PBStaticText
    {
        // Properties only, the same pattern as st_1.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(119);
            this.Y = new Sybase.PowerBuilder.PBInt(468);
            this.Width = new Sybase.PowerBuilder.PBInt(672);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            this.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("围（例如：1，3，5-12）。");
            this.FocusRectangle = new Sybase.PowerBuilder.PBBoolean(false);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "st_2";
            // Called last, after the ID and all properties are set.
            base.OnInitialUpdate();
        }

        public c__st_2()
        {
            this._init();
        }
    }

    // Disabled label placed beside em_copy (Y 712 against em_copy's 700) inside gb_2's frame.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        142,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        712,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        247,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        64,
        typeof(Sybase.PowerBuilder.PBInt),
        "Enabled",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "打印份数",
        typeof(Sybase.PowerBuilder.PBString),
        "FocusRectangle",
        false,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__st_3 : Sybase.PowerBuilder.Web.PBStaticText
    {
        // Properties only. The text never changes at runtime.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(142);
            this.Y = new Sybase.PowerBuilder.PBInt(712);
            this.Width = new Sybase.PowerBuilder.PBInt(247);
            this.Height = new Sybase.PowerBuilder.PBInt(64);
            this.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("打印份数");
            this.FocusRectangle = new Sybase.PowerBuilder.PBBoolean(false);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "st_3";
            // Called after the ID is assigned, as in the other controls.
            base.OnInitialUpdate();
        }

        public c__st_3()
        {
            this._init();
        }
    }

    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        407,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        700,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        475,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        40,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Mask",
        "###",
        typeof(Sybase.PowerBuilder.PBString),
        "Spin",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Increment",
        1,
        typeof(Sybase.PowerBuilder.PBInt),
        "MinMax",
        "1~",
        typeof(Sybase.PowerBuilder.PBString),
        "Text",
        "1",
        typeof(Sybase.PowerBuilder.PBString),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public partial class c__em_copy : Sybase.PowerBuilder.Web.PBEditMask
    {
        // When em_copy loses focus, its text is converted with Integer. A value below 1, such as
        // "0", brings up a message and focus is sent back. The text is not corrected, so the check
        // repeats on every later loss of focus until the value is at least 1.
        [Sybase.PowerBuilder.PBEventAttribute("losefocus")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.losefocus)]
        public override Sybase.PowerBuilder.PBLong losefocus()
        {
            // The cast widens Integer's result to a PBLong for the comparison against 1.
            if ((bool)((Sybase.PowerBuilder.PBLong)Sybase.PowerBuilder.PBSystemFunctions.Integer(((c__w_print_setup)this.Parent).em_copy.Text) < new Sybase.PowerBuilder.PBLong(1)))
            {
                // Only informs the user. Nothing is reset or blocked apart from the SetFocus call
                // that follows.
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox(new Sybase.PowerBuilder.PBString("提示"), new Sybase.PowerBuilder.PBString("打印份数应该是大于或等于1的数值!!!"));
                ((c__w_print_setup)this.Parent).em_copy.SetFocus();
            }
            // Returns 0 whether or not the check failed.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        public c__em_copy()
        {
            this._init();
        }
    }

    // Radio button for mode 3. It sits between rb_all (Y 120) and rb_range (Y 288).
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        114,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        204,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        357,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        76,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "当前页(&e)",
        typeof(Sybase.PowerBuilder.PBString),
        "BackColor",
        67108864,
        typeof(Sybase.PowerBuilder.PBLong),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__rb_curr : Sybase.PowerBuilder.Web.PBRadioButton
    {
        // Sets mode 3 and disables the range edit. cb_1 assigns no range for mode 3, so the
        // returned middle field keeps the instance variable's existing value.
        [Sybase.PowerBuilder.PBEventAttribute("clicked")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
        public override Sybase.PowerBuilder.PBLong clicked()
        {
            ((c__w_print_setup)this.Parent).ii_print_mode = new Sybase.PowerBuilder.PBInt(3);
            ((c__w_print_setup)this.Parent).sle_page_range.Enabled = new Sybase.PowerBuilder.PBBoolean(false);
            // Always 0.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Same setup pattern as the other radio buttons: layout, then the ClickedEvent wiring,
        // then OnInitialUpdate.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(114);
            this.Y = new Sybase.PowerBuilder.PBInt(204);
            this.Width = new Sybase.PowerBuilder.PBInt(357);
            this.Height = new Sybase.PowerBuilder.PBInt(76);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("当前页(&e)");
            this.BorderStyle = new Sybase.PowerBuilder.PBBorderStyleValue(Sybase.PowerBuilder.PBBorderStyle.Lowered);
            this.BackColor = new Sybase.PowerBuilder.PBLong(67108864);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "rb_curr";
            // Without this subscription, selecting this option would leave ii_print_mode at its
            // previous value.
            this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
            base.OnInitialUpdate();
        }

        public c__rb_curr()
        {
            this._init();
        }
    }

    // Default is true in the attribute and again in _init, marking this as the window's default
    // button.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        1353,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        64,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        334,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        100,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        50,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "确定",
        typeof(Sybase.PowerBuilder.PBString),
        "Default",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__cb_1 : Sybase.PowerBuilder.Web.PBCommandButton
    {
        // Finishes the settings and closes the window, returning the string "mode&range&copies".
        // Mode 1 forces the range to "0". Mode 2 copies the edit's text, but empty or null text
        // falls back to mode 1 with "0". Mode 3 leaves the range as it was. The copy count is then
        // read from em_copy, and the three parts are joined with "&". Examples: mode 2, text
        // "1,3,5-12", copies "2" gives "2&1,3,5-12&2". Mode 2 with empty text and copies "1" gives
        // "1&0&1".
        [Sybase.PowerBuilder.PBEventAttribute("clicked")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
        public override Sybase.PowerBuilder.PBLong clicked()
        {
            // Assembled string passed back through CloseWithReturn.
            Sybase.PowerBuilder.PBString ls_return = Sybase.PowerBuilder.PBString.DefaultValue;

            // Print-all mode always sends "0" as the range field.
            if ((bool)(((c__w_print_setup)this.Parent).ii_print_mode == new Sybase.PowerBuilder.PBInt(1)))
            {
                ((c__w_print_setup)this.Parent).is_print_range = new Sybase.PowerBuilder.PBString("0");
            }
            // This test runs separately from the mode-1 test, so the fallback inside it can change
            // the mode to 1 without the mode-1 branch running again.
            if ((bool)(((c__w_print_setup)this.Parent).ii_print_mode == new Sybase.PowerBuilder.PBInt(2)))
            {
                ((c__w_print_setup)this.Parent).is_print_range = ((c__w_print_setup)this.Parent).sle_page_range.Text;
                // Empty or null range text is treated as "print all". The mode is reset too, so
                // the returned mode and range agree.
                if ((bool)(((c__w_print_setup)this.Parent).is_print_range == new Sybase.PowerBuilder.PBString("") | Sybase.PowerBuilder.PBSystemFunctions.IsNull(((c__w_print_setup)this.Parent).is_print_range)))
                {
                    ((c__w_print_setup)this.Parent).ii_print_mode = new Sybase.PowerBuilder.PBInt(1);
                    ((c__w_print_setup)this.Parent).is_print_range = new Sybase.PowerBuilder.PBString("0");
                }
            }
            ((c__w_print_setup)this.Parent).ii_print_copies = Sybase.PowerBuilder.PBSystemFunctions.Integer(((c__w_print_setup)this.Parent).em_copy.Text);
            // The copy count was just read from em_copy.Text with Integer, without the losefocus
            // check being applied again. The three values are then joined with "&" separators in a
            // fixed order: mode, range, copies.
            ls_return = Sybase.PowerBuilder.PBSystemFunctions.String(((c__w_print_setup)this.Parent).ii_print_mode) + new Sybase.PowerBuilder.PBString("&") + ((c__w_print_setup)this.Parent).is_print_range + new Sybase.PowerBuilder.PBString("&") + Sybase.PowerBuilder.PBSystemFunctions.String(((c__w_print_setup)this.Parent).ii_print_copies);
            // Closes this window and hands the string to whatever opened it. Nothing after this
            // line in the handler changes the result.
            Sybase.PowerBuilder.Web.PBSystemFunctions.CloseWithReturn(((c__w_print_setup)this.Parent), ls_return);
            // The return value 0 does not depend on the branch taken.
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Layout, then Default set to true, then the ClickedEvent wiring before OnInitialUpdate.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(1353);
            this.Y = new Sybase.PowerBuilder.PBInt(64);
            this.Width = new Sybase.PowerBuilder.PBInt(334);
            this.Height = new Sybase.PowerBuilder.PBInt(100);
            this.TabOrder = new Sybase.PowerBuilder.PBInt(50);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("确定");
            // Marks this as the window's default button, the same value as in the attribute.
            this.Default = new Sybase.PowerBuilder.PBBoolean(true);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "cb_1";
            // Without this subscription the window would never return the settings string.
            this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
            base.OnInitialUpdate();
        }

        public c__cb_1()
        {
            this._init();
        }
    }

    // Cancel is true, so this button is the window's cancel button. Its click returns a number
    // instead of a settings string.
    [Sybase.PowerBuilder.PBFieldInfoCollectionAttribute(new object[] {
        "X",
        1353,
        typeof(Sybase.PowerBuilder.PBInt),
        "Y",
        188,
        typeof(Sybase.PowerBuilder.PBInt),
        "Width",
        334,
        typeof(Sybase.PowerBuilder.PBInt),
        "Height",
        100,
        typeof(Sybase.PowerBuilder.PBInt),
        "TabOrder",
        60,
        typeof(Sybase.PowerBuilder.PBInt),
        "BringToTop",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "Text",
        "放弃",
        typeof(Sybase.PowerBuilder.PBString),
        "Cancel",
        true,
        typeof(Sybase.PowerBuilder.PBBoolean),
        "TextSize",
        -9,
        typeof(Sybase.PowerBuilder.PBInt),
        "Weight",
        400,
        typeof(Sybase.PowerBuilder.PBInt),
        "FaceName",
        "宋体",
        typeof(Sybase.PowerBuilder.PBString)})]
    public class c__cb_2 : Sybase.PowerBuilder.Web.PBCommandButton
    {
        // Closes the window and returns -1, cast to PBDouble. It does not read any settings. cb_1
        // returns a string, so the two exits differ in type as well as value.
        [Sybase.PowerBuilder.PBEventAttribute("clicked")]
        [Sybase.PowerBuilder.PBEventTokenAttribute(Sybase.PowerBuilder.PBEventTokens.pbm_bnclicked)]
        public override Sybase.PowerBuilder.PBLong clicked()
        {
            // The cast turns the PBInt -1 into the PBDouble that this CloseWithReturn overload
            // receives.
            Sybase.PowerBuilder.Web.PBSystemFunctions.CloseWithReturn(((c__w_print_setup)this.Parent), (Sybase.PowerBuilder.PBDouble)new Sybase.PowerBuilder.PBInt(-1));
            return new Sybase.PowerBuilder.PBLong(0);
        }

        // Same pattern as cb_1's _init, with Cancel in place of Default.
        private void _init()
        {
            this.X = new Sybase.PowerBuilder.PBInt(1353);
            this.Y = new Sybase.PowerBuilder.PBInt(188);
            this.Width = new Sybase.PowerBuilder.PBInt(334);
            this.Height = new Sybase.PowerBuilder.PBInt(100);
            this.TabOrder = new Sybase.PowerBuilder.PBInt(60);
            this.BringToTop = new Sybase.PowerBuilder.PBBoolean(true);
            this.Text = new Sybase.PowerBuilder.PBString("放弃");
            // Matches the Cancel entry in the class attribute.
            this.Cancel = new Sybase.PowerBuilder.PBBoolean(true);
            base.TextSize = new Sybase.PowerBuilder.PBInt(-9);
            base.Weight = new Sybase.PowerBuilder.PBInt(400);
            base.FaceName = new Sybase.PowerBuilder.PBString("宋体");
            base.FontCharSet = new Sybase.PowerBuilder.PBFontCharSetValue(Sybase.PowerBuilder.PBFontCharSet.GB2312);
            base.FontPitch = new Sybase.PowerBuilder.PBFontPitchValue(Sybase.PowerBuilder.PBFontPitch.Variable);
            base.ID = "cb_2";
            // Wires the click handler before OnInitialUpdate, like every interactive control in
            // this window.
            this.ClickedEvent += new Sybase.PowerBuilder.PBM_EventHandler(clicked);
            base.OnInitialUpdate();
        }

        public c__cb_2()
        {
            this._init();
        }
    }
}
