/*
 * Drives each sheet reachable from the frame's menu, and several windows opened directly, against
 * rows the tests insert into the servers' test databases. The checks cover grids, messages,
 * database values and exported files. The constructor empties a fixed set of tables before every
 * test, because xUnit builds a new instance per test while the PBProgram fixture and its databases
 * are shared by the whole class. Each test seeds rows with PBProgram.Sql, then passes Run a list
 * of steps that ScriptedHost plays in order. Values captured inside steps are asserted after Run
 * returns.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;
using Web = Sybase.PowerBuilder.Web.PBSystemFunctions;
using static PBProgram;
using Step = System.Action<Sybase.PowerBuilder.Web.PBSession, Sybase.PowerBuilder.Web.PBWindow>;

// The sheets of the frame's menu (or their own open), on rows put into the servers' test databases.
public class SheetTests : IClassFixture<PBProgram>
{
    readonly PBProgram program;
    /// <summary>
    /// Tables emptied before each test, keyed by the server names Sql takes; lgfront has no entry,
    /// so its tables are not cleared here.
    /// </summary>
    static readonly Dictionary<string, string[]> Tables = new Dictionary<string, string[]>
    {
        ["gyfront"] = new[] { "GOODS", "SUBCLS", "SUBCLSVENREF", "VDISCDETL", "HQCFLPPDA", "HQCFLKHDJB", "VIPCARD", "VIPCONSHIST", "WKDATEDEF", "SPCVIPSCORE", "VIPSPCLOG", "NORMVIPSCORE" },
        ["gyback"] = new[] { "VIPCARD", "VIPCONSHIST", "VIPSCORE" },
        ["lgback"] = new[] { "VIPCARD", "VIPCONSHIST" },
    };
    public SheetTests(PBProgram p)
    {
        program = p;
        // Runs before every test; without it, rows seeded by one test would show up in another
        // test's grids, counts and exports.
        foreach (var kv in Tables) foreach (var t in kv.Value) Sql(kv.Key, "DELETE FROM " + t);
    }
    static c__computer App => c__computer.GetCurrentApplication();
    /// <summary>
    /// Only meaningful during a Run: PBProgram.Run sets PBSessionBase.Host to the ScriptedHost it
    /// creates, so steps reach that run's queues through this cast.
    /// </summary>
    static ScriptedHost Host => (ScriptedHost)PBSessionBase.Host;
    /// <summary>
    /// Sets the picker's Value directly instead of typing text; the cast throws if the control
    /// found under that name is not a PBDatePicker.
    /// </summary>
    static Step Date(string picker, DateTime d) => (s, w) => ((PBDatePicker)Find(s, w, picker)).Value = d;
    /// <summary>
    /// Queues the reply for the next message box. Steps run in order, so this must come before the
    /// step that raises the box, else the box gets its default button.
    /// </summary>
    static Step Answer(int button) => (s, w) => Host.Answers.Enqueue(button);
    /// <summary>
    /// Queues the path the next file dialog returns; with the queue empty, GetFileName returns 0
    /// and the dialog counts as cancelled.
    /// </summary>
    static Step SaveTo(string file) => (s, w) => Host.Files.Enqueue(file);
    /// <summary>
    /// Fails the test unless the active window is of type T, and returns it typed so its controls
    /// can be read.
    /// </summary>
    static T Sheet<T>(PBSession s) where T : PBWindow => Assert.IsType<T>(s.ActiveWindow);
    /// <summary>
    /// Reads one column as strings for rows 1 to RowCount, since DataWindow rows are numbered from
    /// 1; an empty grid gives an empty list.
    /// </summary>
    static List<string> Column(PBDataWindow dw, string col) => Enumerable.Range(1, (int)dw.RowCount()).Select(r => dw.GetItemString(r, col).Value).ToList();
    /// <summary>Opens a sheet from the frame's menu, then runs the checks on it.</summary>
    ScriptedHost RunSheet(string menuItem, params Step[] steps) => program.Run(LogIn().Append(Menu(menuItem)).Concat(steps));

    // ---- 单品积分系数修正 ----
    static void Goods()
    {
        // Three goods: 1001 has a coefficient, 1002 has NULL and 1003 is marked deleted (DELCD
        // 'Y'); the goods tests and the cancel-date warning rely on exactly these.
        Sql("gyfront", "INSERT INTO GOODS (GDNO, GDNAME, SUBCLSNO, DELCD, VIPSCORE) VALUES ('1001', '苹果', 'S1', 'N', 1.5), ('1002', '梨', 'S1', 'N', NULL), ('1003', '桃', 'S2', 'Y', 2)");
    }

    [Fact]
    public void goods_vipscore_lists_goods_with_a_coefficient_and_sets_one()
    {
        Goods();
        List<string> before = null, after = null;
        // before is read as soon as the sheet opens, after once m_confirm has run; Answer(1) is
        // queued ahead of m_confirm so the confirmation box takes button 1.
        var host = RunSheet("m_单品积分系数修正", (s, w) => before = Column(Sheet<c__dw_goods_vipscore>(s).dw_main, "gdno"),
            Type("sle_1", "1002"), Type("sle_2", "2.5"), Answer(1), Menu("m_confirm"), (s, w) => after = Column(Sheet<c__dw_goods_vipscore>(s).dw_main, "gdno"));
        // Only 1001 lists at first, with 1002's coefficient NULL and 1003 deleted; once 1002 is
        // set to 2.5 it joins the refreshed list.
        Assert.Equal(new[] { "1001" }, before);
        Assert.Equal(new[] { "1001", "1002" }, after);
        Assert.Equal(new[] { "提示: 是否将1002的积分设置为:2.5?" }, host.Shown);
        Assert.Equal(2.5m, Sql("gyfront", "SELECT VIPSCORE FROM GOODS WHERE GDNO = '1002'"));
    }

    // The goods number must be a number of a goods not marked deleted, the coefficient a number or NULL; the change
    // is asked for, and a failed update is shown and rolled back.
    [Theory]
    [InlineData("abc", "1", 1, "提示: 货号录入格式不正确！", 1.5)]
    [InlineData("1003", "1", 1, "提示: 货号不存在或已标记为删除!", 1.5)]
    [InlineData("1001", "x", 1, "提示: 积分系数录入格式不正确！", 1.5)]
    [InlineData("1001", "2", 2, "提示: 是否将1001的积分设置为:2?", 1.5)]
    [InlineData("1001", "NULL", 1, "提示: 是否将1001的积分设置为:NULL?", null)]
    [InlineData("1001", "1e9", 1, "错误: ", 1.5)]
    public void goods_vipscore_checks_the_goods_and_the_coefficient(string goods, string score, int answer, string lastShown, double? after)
    {
        Goods();
        // The answer is queued first; only cases that reach the confirmation use it, and answer 2
        // declines, so 1001 keeps 1.5.
        var host = RunSheet("m_单品积分系数修正", Answer(answer), Type("sle_1", goods), Type("sle_2", score), Menu("m_confirm"));
        // Only the last message is checked, and by prefix, so the 1e9 case matches whatever error
        // text follows "错误: "; that value passes the format check and fails at the update.
        Assert.StartsWith(lastShown, host.Shown.Last());
        var v = Sql("gyfront", "SELECT VIPSCORE FROM GOODS WHERE GDNO = '1001'");
        // DBNull stands for the NULL case; otherwise the decimal is turned into a double to
        // compare with the InlineData value, since attributes cannot hold decimals.
        Assert.Equal(after, v is DBNull ? null : (double?)(double)(decimal)v);
    }

    // ---- 未生效倒扣率查询 ----
    [Fact]
    public void subdisc_radio_buttons_switch_the_lists_and_the_row_shows_its_changes()
    {
        // Dates are relative to now, so each row keeps the same future or past standing whenever
        // the test runs.
        DateTime now = DateTime.Now;
        Sql("gyfront", "INSERT INTO SUBCLS (SUBCLSNO, SUBCLSNAME, DEPTNO) VALUES ('S1', '水果', '10'), ('S2', '蔬菜', '10')");
        Sql("gyfront", "INSERT INTO SUBCLSVENREF VALUES ('S1', 'V1', 20, 20), ('S2', 'V2', 25, 22)");
        // B1 and B3 belong to S1, B2 and B4 to S2; the third column splits them into '1' and '2',
        // and the expected lists show these landing in dw_vdisc_3 and dw_vdisc_4.
        Sql("gyfront", "INSERT INTO VDISCDETL VALUES ('B1', 'S1', '1', 18, @p0, @p1), ('B2', 'S2', '1', 22, @p2, @p3), ('B3', 'S1', '2', 19, @p4, NULL), ('B4', 'S2', '2', 21, @p5, NULL)",
            now.AddDays(10), now.AddDays(40), now.AddDays(-30), now.AddDays(-5), now.AddDays(5), now.AddDays(3));
        var seen = new List<string>();
        // Each look records both grids' DataObject, with dw_head identified by its first column,
        // whatever that column is called, and dw_main by billno.
        Step look = (s, w) => { var d = Sheet<c__dw_subdisc>(s); seen.Add(d.dw_head.DataObject.Value + ":" + string.Join(",", Column(d.dw_head, d.dw_head.Columns[0].Name)) + " " + d.dw_main.DataObject.Value + ":" + string.Join(",", Column(d.dw_main, "billno"))); };
        // rb_2 and rb_1 switch dw_head, rb_3 and rb_4 switch dw_main; the final UserClick on row 3
        // of dw_head selects S2, which moves dw_main from B1 to B2.
        RunSheet("m_未生效倒扣率查询", look, Click("rb_4"), look, Click("rb_2"), look, Click("rb_3"), look, Click("rb_1"), look,
            (s, w) => Sheet<c__dw_subdisc>(s).dw_head.UserClick(3, "subclsvenref_subclsno"), look);
        // Trace: rb_4 gives dw_vdisc_4 (B3 for the selected S1); rb_2 gives dw_vdisc_2 with only
        // S2, so dw_main shows B4; rb_3 brings back dw_vdisc_3 (B2); rb_1 brings back dw_vdisc,
        // selected on S1 again.
        Assert.Equal(new[] { "dw_vdisc:S1,S1,S2 dw_vdisc_3:B1", "dw_vdisc:S1,S1,S2 dw_vdisc_4:B3", "dw_vdisc_2:S2 dw_vdisc_4:B4", "dw_vdisc_2:S2 dw_vdisc_3:B2",
            "dw_vdisc:S1,S1,S2 dw_vdisc_3:B1", "dw_vdisc:S1,S1,S2 dw_vdisc_3:B2" }, seen);
    }

    // The lower group box ends inside the window when it opens.
    [Fact]
    public void subdisc_fits_the_lower_box_into_the_window()
    {
        c__dw_subdisc d = null;
        RunSheet("m_未生效倒扣率查询", (s, w) => d = Sheet<c__dw_subdisc>(s));
        // InRange(bottom, top, work space height) holds only if the box's height is not negative
        // and its bottom edge does not pass the window's work space.
        Assert.InRange(d.gb_2.Y.Value + d.gb_2.Height.Value, d.gb_2.Y.Value, d.WorkSpaceHeight().Value);
    }

    // ---- 查询次分类初始扣率是否一致 ----
    static void SubclassesOfBrand(string dept, string brand, params (string no, string pflag, decimal init)[] subs)
    {
        // For each sub-class this adds a SUBCLS row with department and PFLAG, the shared brand in
        // HQCFLPPDA, a HQCFLKHDJB row with "L" plus its number, and its initial discount in both
        // numeric SUBCLSVENREF columns.
        foreach (var x in subs)
        {
            Sql("gyfront", "INSERT INTO SUBCLS (SUBCLSNO, DEPTNO, PFLAG) VALUES (@p0, @p1, @p2)", x.no, dept, x.pflag);
            Sql("gyfront", "INSERT INTO HQCFLPPDA VALUES (@p0, @p1, NULL)", x.no, brand);
            Sql("gyfront", "INSERT INTO HQCFLKHDJB VALUES (@p0, @p1, NULL)", x.no, "L" + x.no);
            Sql("gyfront", "INSERT INTO SUBCLSVENREF VALUES (@p0, NULL, @p1, @p1)", x.no, x.init);
        }
    }

    [Fact]
    public void pp_sub_lists_the_brands_whose_initial_discounts_differ_and_exports_them()
    {
        // In brand B1, principal A1 (PFLAG 'Y') has 20 and A3 has 18, so all three rows list. In
        // B2 both rows agree at 15, so none of them list.
        SubclassesOfBrand("10", "B1", ("A1", "Y", 20), ("A2", "N", 20), ("A3", "N", 18));
        SubclassesOfBrand("20", "B2", ("C1", "Y", 15), ("C2", "N", 15));
        // The export goes to the .xls path made by appending to the temp name, and only that path
        // is deleted below.
        string file = Path.GetTempFileName() + ".xls";
        List<string> listed = null;
        // SaveTo is queued before m_datasave so the save dialog receives the path.
        RunSheet("m_查询次分类初始扣率是否一致", (s, w) => listed = Column(Sheet<c__w_pp_sub>(s).dw_main, "subcls_subclsno"), SaveTo(file), Menu("m_datasave"));
        Assert.Equal(new[] { "A1", "A2", "A3" }, listed);
        string xml = File.ReadAllText(file);
        File.Delete(file);
        // The export is XML text: the HQCFLKHDJB value LA3 appears as a String cell and the
        // discount 18 as a Number with two decimals.
        Assert.Contains("<Data ss:Type=\"String\">LA3</Data>", xml);
        Assert.Contains("<Data ss:Type=\"Number\">18.00</Data>", xml);
        Assert.DoesNotContain("C1", xml);
    }

    // A department and brand is listed when any of its rows differs from the principal sub-class's initial discount,
    // not only its last row.
    [Fact]
    public void pp_sub_lists_a_brand_whose_middle_row_differs()
    {
        // Middle row S007 at 88 differs, while the last row S008 matches the principal's 90.
        SubclassesOfBrand("10", "B1", ("S006", "Y", 90), ("S007", "N", 88), ("S008", "N", 90));
        List<string> listed = null;
        RunSheet("m_查询次分类初始扣率是否一致", (s, w) => listed = Column(Sheet<c__w_pp_sub>(s).dw_main, "subcls_subclsno"));
        Assert.Equal(new[] { "S006", "S007", "S008" }, listed);
    }

    // A brand without a principal sub-class is not compared with another brand's principal; a refresh lists afresh.
    [Fact]
    public void pp_sub_compares_each_brand_with_its_own_principal_and_refreshes()
    {
        // B2 has no row with PFLAG 'Y'. If its C1 and C2 at 15 were compared with B1's principal
        // at 20, they would list, so their absence shows each brand is compared only with its own
        // principal.
        SubclassesOfBrand("10", "B1", ("A1", "Y", 20), ("A2", "N", 18));
        SubclassesOfBrand("20", "B2", ("C1", "N", 15), ("C2", "N", 15));
        var listed = new List<string>();
        Step look = (s, w) => listed.Add(string.Join(",", Column(Sheet<c__w_pp_sub>(s).dw_main, "subcls_subclsno")));
        // The same list before and after m_refresh shows the refresh replaces the rows rather than
        // appending a second copy.
        RunSheet("m_查询次分类初始扣率是否一致", look, Menu("m_refresh"), look);
        Assert.Equal(new[] { "A1,A2", "A1,A2" }, listed);
    }

    // ---- 次分类有效期报警 ----
    [Fact]
    public void subcls_date_warns_of_sub_classes_ending_within_15_days_with_their_goods_exports_and_filters()
    {
        // Built from Today, so the CANCELDATE values fall at midnight, which the exported line at
        // the end expects as 00:00:00.
        DateTime today = DateTime.Today;
        // S1 ends in 5 days and S5 in exactly 15, and both are listed. S2 ends in 30, S3 has
        // already passed, and S4 is deleted.
        Sql("gyfront", "INSERT INTO SUBCLS (SUBCLSNO, SUBCLSNAME, DELCD, CANCELDATE) VALUES ('S1', '水果', 'N', @p0), ('S2', '蔬菜', 'N', @p1), ('S3', '肉', 'N', @p2), ('S4', '鱼', 'Y', @p3), ('S5', '蛋', 'N', @p4)",
            today.AddDays(5), today.AddDays(30), today.AddDays(-3), today.AddDays(3), today.AddDays(15));
        // Goods puts 1001 and 1002 in S1 and the deleted 1003 in S2, so dw_main shows S1's two
        // goods.
        Goods();
        string file = Path.GetTempFileName();
        List<string> head = null, goods = null, filtered = null;
        RunSheet("m_次分类有效期报警", (s, w) =>
        {
            var d = Sheet<c__w_subcls_date>(s);
            head = Column(d.dw_head, "subclsno"); goods = Column(d.dw_main, "gdno");
            Assert.Equal("次分类取消日期预警(15天)", d.Title.Value);
        }, SaveTo(file + ".txt"), Menu("m_datasave"), Menu("m_filter"),
            (s, w) => { var f = Assert.IsType<c__w_filter>(s.ActiveWindow).dw_seek; f.UserEdit(1, "colname", "次分类"); f.UserEdit(1, "operator", "="); f.UserEdit(1, "fieldvalue", "S5"); },
            Click("cb_ok"), (s, w) => filtered = Column(Sheet<c__w_subcls_date>(s).dw_head, "subclsno"));
        Assert.Equal(new[] { "S1", "S5" }, head);
        // The filter, built in w_filter's dw_seek as 次分类 = S5, leaves only S5 in dw_head.
        Assert.Equal(new[] { "S5" }, filtered);
        Assert.Equal(new[] { "1001", "1002" }, goods);
        // Decoded with PBSystemFunctions.Ansi so the Chinese names compare equal; the export ran
        // before the filter, so it still holds S1.
        var lines = File.ReadAllLines(file + ".txt", Sybase.PowerBuilder.PBSystemFunctions.Ansi);
        File.Delete(file + ".txt");
        // Header and S1's row, tab-separated: the empty deptno gives the double tab, and the date
        // is written as yyyy-MM-dd HH:mm:ss.
        Assert.Equal(new[] { "subclsno\tsubclsname\tdeptno\tcanceldate", "S1\t水果\t\t" + today.AddDays(5).ToString("yyyy-MM-dd") + " 00:00:00" }, lines.Take(2));
    }

    // ---- 次分类有效时间设置 (opened by nothing: its own open, as a sheet) ----
    static Step OpenVdgddetl => (s, w) => Web.OpenSheet<c__w_vdgddetl_sub>(ref App.w_vdgddetl_sub, App.w_main_base);
    /// <summary>
    /// One sub-class S1 with INUSE 'N' and the given DELCD and cancel date, plus one bill line B1
    /// whose fifth column is 60 days before current and whose sixth column is line.
    /// </summary>
    static void CancelDates(string delcd, DateTime current, DateTime line)
    {
        Sql("gyfront", "INSERT INTO SUBCLS (SUBCLSNO, SUBCLSNAME, INUSE, DELCD, CANCELDATE) VALUES ('S1', '水果', 'N', @p0, @p1)", delcd, current);
        Sql("gyfront", "INSERT INTO VDISCDETL VALUES ('B1', 'S1', '1', 18, @p0, @p1)", current.AddDays(-60), line);
    }

    [Fact]
    public void vdgddetl_sub_refreshes_and_sets_the_ticked_sub_class_cancel_date()
    {
        CancelDates("N", new DateTime(2025, 1, 1), new DateTime(2025, 3, 1));
        // Starts at -1, so a step that never ran fails the check instead of passing as 0.
        int atOpen = -1;
        // The sheet opens empty and m_refresh loads B1; the edit then gives the line a new cancel
        // date and ticks set1 before m_modify.
        var host = program.Run(LogIn().Concat(new[] { OpenVdgddetl, (s, w) => atOpen = (int)Sheet<c__w_vdgddetl_sub>(s).dw_main.RowCount(), Menu("m_refresh"),
            (s, w) => { var d = Sheet<c__w_vdgddetl_sub>(s).dw_main; d.UserEdit(1, "vdiscdetl_canceldate", "2025-04-01"); d.UserEdit(1, "set1", "1"); },
            Menu("m_modify") }));
        Assert.Equal(0, atOpen);
        Assert.Equal(new[] { "提示: 修改完成" }, host.Shown);
        Assert.Equal(new DateTime(2025, 4, 1), Sql("gyfront", "SELECT CANCELDATE FROM SUBCLS WHERE SUBCLSNO = 'S1'"));
        // Besides copying the date, m_modify leaves S1 in use ('Y' instead of the seeded 'N').
        Assert.Equal("Y", Sql("gyfront", "SELECT INUSE FROM SUBCLS WHERE SUBCLSNO = 'S1'"));
    }

    // A ticked line's cancel date becomes its sub-class's unless the sub-class is marked deleted or the date is earlier.
    [Theory]
    [InlineData("Y", "2025-01-01", "2025-03-01", "错误: S1已标记删除，不能更改!", "2025-01-01")]
    [InlineData("N", "2025-05-01", "2025-03-01", "提示: S1要修改的取消时间比现取消时间还早，不能修改!", "2025-05-01")]
    [InlineData("N", "2025-03-01", "2025-03-01", null, "2025-03-01")]
    public void vdgddetl_sub_checks_the_cancel_date(string delcd, string current, string line, string refusal, string after)
    {
        CancelDates(delcd, DateTime.Parse(current), DateTime.Parse(line));
        // No date is edited here, so the line's own date is the one m_modify tries to apply.
        var host = program.Run(LogIn().Concat(new[] { OpenVdgddetl, Menu("m_refresh"), (s, w) => Sheet<c__w_vdgddetl_sub>(s).dw_main.UserEdit(1, "set1", "1"), Menu("m_modify") }));
        // Any refusal comes before 修改完成; in the null case the Where drops it, and an equal date is
        // accepted.
        Assert.Equal(new[] { refusal, "提示: 修改完成" }.Where(x => x != null), host.Shown);
        // A refused change leaves the current date; the accepted equal date leaves the same value.
        Assert.Equal(DateTime.Parse(after), Sql("gyfront", "SELECT CANCELDATE FROM SUBCLS WHERE SUBCLSNO = 'S1'"));
    }

    // ---- 会员号码提取 ----
    static void Members(string server, params (string card, string sex, string tel, string dept, decimal mny)[] rows)
    {
        foreach (var r in rows)
        {
            // Each member gets a VIPCARD row and one purchase on 20090610 at the given department
            // and amount, inside the June range the tests choose.
            Sql(server, "INSERT INTO VIPCARD VALUES (@p0, NULL, @p1, @p2)", r.card, r.sex, r.tel);
            Sql(server, "INSERT INTO VIPCONSHIST VALUES (@p0, 20090610, @p1, @p2)", r.card, r.dept, r.mny);
        }
    }

    [Fact]
    public void tabtest_draws_the_members_phone_numbers_dedupes_and_exports()
    {
        // Card 3 repeats card 1's phone, cards 4 and 5 have phones the draw leaves out, card 6
        // spends 50 against the minimum of 100, and card 7's department 005 is not asked for.
        Members("gyback", ("0233831100001", "M", "13900000001", "001", 200), ("0233831100002", "W", "13900000002", "002", 200),
            ("0233831100003", "M", "13900000001", "001", 150), ("0233831100004", "M", "0571888", "001", 200),
            ("0233831100005", "M", "12000000000", "001", 200), ("0233831100006", "M", "13900000006", "001", 50), ("0233831100007", "W", "13900000007", "005", 500));
        // A member on lgback is drawn along with gyback's and comes first in the result.
        Members("lgback", ("0233831200001", "W", "13800000001", "002", 300));
        // A unique name in the temp folder, so no file left by another run can be mistaken for
        // this export.
        string file = Path.Combine(Path.GetTempPath(), "tabtest" + Guid.NewGuid().ToString("N") + ".xls");
        List<string> drawn = null;
        var host = RunSheet("m_会员号码提取", Type("sle_1", "001,002"), Type("sle_2", "100"), Type("ddlb_1", "全部"), Click("rb_3"),
            Date("dp_1", new DateTime(2009, 6, 1)), Date("dp_2", new DateTime(2009, 6, 30)), Click("cb_1"),
            (s, w) => drawn = Column(Sheet<c__w_tabtest>(s).dw_hm, "hometel"), Type("sle_3", "2"), Click("cbx_4"), SaveTo(file), Click("cb_2"));
        Assert.Equal(new[] { "13800000001", "13900000001", "13900000002" }, drawn);
        string xml = File.ReadAllText(file);
        File.Delete(file);
        // Pulls every digits-only String cell from the export in order; with 2 in sle_3 and cbx_4
        // ticked, only the first two numbers are written.
        Assert.Equal(new[] { "13800000001", "13900000001" }, System.Text.RegularExpressions.Regex.Matches(xml, "<Data ss:Type=\"String\">(\\d+)</Data>").Cast<System.Text.RegularExpressions.Match>().Select(m => m.Groups[1].Value));
        // Neither the draw nor the export shows a message box.
        Assert.Empty(host.Shown);
    }

    // The export asks for its file once.
    [Fact]
    public void tabtest_export_asks_for_one_file()
    {
        Members("gyback", ("0233831100001", "M", "13900000001", "001", 200));
        string file = Path.Combine(Path.GetTempPath(), "tabtest" + Guid.NewGuid().ToString("N") + ".xls");
        // Two paths are queued, but one export takes only the first, so the second is still in
        // host.Files at the end.
        var host = RunSheet("m_会员号码提取", Type("sle_1", "001"), Type("sle_2", "100"), Type("ddlb_1", "全部"), Click("rb_3"),
            Date("dp_1", new DateTime(2009, 6, 1)), Date("dp_2", new DateTime(2009, 6, 30)), Click("cb_1"), Type("sle_3", "1"), SaveTo(file), SaveTo(file + "2"), Click("cb_2"));
        Assert.True(File.Exists(file));
        File.Delete(file);
        File.Delete(file + "2");
        Assert.Equal(new[] { file + "2" }, host.Files);
    }

    // "所有部门" appends ",001" ... ",099" to the department list (after what is there: an empty list gets a leading
    // comma, so the first department is ""), and unticked clears it; the list is split at the commas for the retrieval.
    [Theory]
    [InlineData("m_会员号码提取", "cbx_2")]
    [InlineData("m_会员单柜累计送分", "cbx_1")]
    public void all_departments_box_fills_and_clears_the_department_list(string menuItem, string box)
    {
        var texts = new List<string>();
        // Clicking the box twice ticks it, then unticks it; sle_1 starts empty, so the first text
        // begins with a comma.
        RunSheet(menuItem, Click(box), (s, w) => texts.Add(((PBSingleLineEdit)Find(s, w, "sle_1")).Text.Value), Click(box), (s, w) => texts.Add(((PBSingleLineEdit)Find(s, w, "sle_1")).Text.Value));
        // Range(1, 99) formatted as 000 gives ",001,002" and so on up to ",099".
        Assert.Equal(string.Concat(Enumerable.Range(1, 99).Select(i => "," + i.ToString("000"))), texts[0]);
        Assert.Equal("", texts[1]);
    }

    // ---- 会员单柜累计送分 ----
    [Fact]
    public void single_vipcardno_gives_points_per_counter_hides_details_exports_and_prints()
    {
        Sql("gyfront", "INSERT INTO VIPCARD VALUES ('0233831100001', '王', 'M', NULL), ('0233831100002', '李', 'W', NULL)");
        // Card 1 spends 1300 at 001 and 300 at 002 in June, plus 5000 at 003, which sle_1 leaves
        // out. Card 2 spends 2500 at 001 in June, and its 9000 in July falls after dp_2.
        Sql("gyfront", "INSERT INTO VIPCONSHIST VALUES ('0233831100001', 20090601, '001', 600), ('0233831100001', 20090602, '001', 700), ('0233831100001', 20090603, '002', 300), " +
            "('0233831100002', 20090601, '001', 2500), ('0233831100001', 20090601, '003', 5000), ('0233831100002', 20090701, '001', 9000)");
        string file = Path.GetTempFileName() + ".txt";
        List<string> points = null;
        // The printed rows show the points as whole multiples of sle_2 times sle_3: 1300 gives 1 ×
        // 100 = 100, 2500 gives 2 × 100 = 200, and 300 gives 0.
        var host = RunSheet("m_会员单柜累计送分", Type("sle_1", "001,002"), Type("sle_2", "1000"), Type("sle_3", "100"),
            Date("dp_1", new DateTime(2009, 6, 1)), Date("dp_2", new DateTime(2009, 6, 30)), Menu("m_refresh"),
            (s, w) => { var d = Sheet<c__w_single_vipcardno>(s).dw_main; points = Enumerable.Range(1, (int)d.RowCount()).Select(r => d.GetItemString(r, "compute_2").Value + "=" + d.GetItemNumber(r, "compute_4").Value).Distinct().ToList(); },
            SaveTo(file), Menu("m_datasave"), Click("cbx_2"), Menu("m_print"), Click("cb_print"));
        Assert.Equal(new[] { "0233831100001 001=100", "0233831100001 002=0", "0233831100002 001=200" }, points);
        Assert.Equal(5, File.ReadAllLines(file, Sybase.PowerBuilder.PBSystemFunctions.Ansi).Length);
        File.Delete(file);
        // The single print job is split into lines with blanks dropped; after the first two lines
        // come the three summary rows, tab-separated.
        var printed = Assert.Single(host.Printed).Split('\n').Where(l => l.Length > 0).ToArray();
        Assert.Equal(new[] { "0233831100001 001\t1300\t1\t1\t100", "0233831100001 002\t300\t0\t0\t0", "0233831100002 001\t2500\t1\t2\t200" }, printed.Skip(2));
    }

    // 查询 retrieves with no arguments: the user is asked for each one of the DataObject, and the conditions apply too.
    [Fact]
    public void single_vipcardno_query_asks_for_the_retrieval_arguments()
    {
        Sql("gyfront", "INSERT INTO VIPCARD VALUES ('0233831100001', '王', 'M', NULL), ('0233831100002', '李', 'W', NULL)");
        Sql("gyfront", "INSERT INTO VIPCONSHIST VALUES ('0233831100001', 20090601, '001', 600), ('0233831100002', 20090602, '002', 700), " +
            "('0233831100002', 20090603, '001', 800), ('0233831100001', 20090701, '001', 300), ('0233831100001', 20090604, '002', 500), ('0233831100001', 20090605, '003', 900)");
        List<string> depts = null;
        RunSheet("m_会员单柜累计送分", (s, w) =>
        {
            // Set before m_query so RetrieveArgument can answer by "name type": the begin and end
            // dates as numbers and the department list 001,003.
            Host.Arguments["al_begin number"] = "20090601"; Host.Arguments["al_end number"] = "20090630"; Host.Arguments["as_dept stringlist"] = "001,003";
        }, Menu("m_query"), (s, w) =>
        {
            // m_query opens works.c__uw_query; its dw_seek condition vipcard_vipname = 王 keeps
            // only card 1.
            var q = Assert.IsType<works.c__uw_query>(s.ActiveWindow);
            q.dw_seek.UserEdit(1, "colname", "vipcard_vipname");
            q.dw_seek.UserEdit(1, "fieldvalue", "王");
            s.Click(q.cb_ok);
        }, (s, w) => depts = Column(Sheet<c__w_single_vipcardno>(s).dw_main, "vipconshist_deptno"));
        // Card 1's rows: 001 on 0601 and 003 on 0605 pass, 002 is outside the list, and its July
        // row is outside the dates, which leaves 001 and 003.
        Assert.Equal(new[] { "001", "003" }, depts);
    }

    // ---- w_vipspcadd (opened by nothing: its own open) ----
    static Step OpenVipspcadd => (s, w) => Web.Open<computer.c__w_vipspcadd>(ref App.w_vipspcadd);
    /// <summary>
    /// Writes the import file at the fixed path c:\aa.txt, one card and tab-separated points per
    /// line, in the Ansi encoding.
    /// </summary>
    static void ImportFile(params string[] lines) => File.WriteAllLines("c:\\aa.txt", lines, Sybase.PowerBuilder.PBSystemFunctions.Ansi);

    [Fact]
    public void vipspcadd_imports_the_bonus_points_and_adds_them()
    {
        // The only working date; the SPCVIPSCORE rows checked below carry it as WORKDATE.
        Sql("gyfront", "INSERT INTO WKDATEDEF VALUES (20090615)");
        Sql("gyfront", "INSERT INTO NORMVIPSCORE VALUES ('0233831100001', 100), ('0233831100002', 0)");
        // Card 2 already has a row for the day with 5 in the fifth column, so its 20 is added to
        // make 25. Card 1 has none and ends with 50.
        Sql("gyfront", "INSERT INTO SPCVIPSCORE VALUES ('0233831100002', '03', 20090615, 0, 5, 0)");
        ImportFile("0233831100001\t50", "0233831100002\t20");
        int imported = 0;
        // cb_1 imports the file into dw_1; cb_2 adds the points once the confirmation box takes
        // Answer(1).
        var host = program.Run(LogIn().Concat(new[] { OpenVipspcadd, Click("cb_1"), (s, w) => imported = (int)((computer.c__w_vipspcadd)s.ActiveWindow).dw_1.RowCount(),
            Type("sle_1", "促销加赠积分"), Type("sle_2", "张三"), Answer(1), Click("cb_2") }));
        Assert.Equal(2, imported);
        Assert.Equal(new[] { "提示: 请仔细核对此次分是否已加过!\r\n 不要加重复了!!!是否继续??", "提示: 加分完成!" }, host.Shown);
        // 100 + 50 = 150 in NORMVIPSCORE, while SPCVIPSCORE holds only the day's bonus.
        Assert.Equal(150m, Sql("gyfront", "SELECT SCORE FROM NORMVIPSCORE WHERE VIPCARDNO = '0233831100001'"));
        Assert.Equal(50m, Sql("gyfront", "SELECT NORSCORE FROM SPCVIPSCORE WHERE VIPCARDNO = '0233831100001' AND WORKDATE = 20090615"));
        Assert.Equal(25m, Sql("gyfront", "SELECT NORSCORE FROM SPCVIPSCORE WHERE VIPCARDNO = '0233831100002'"));
        // One log row per card, tagged with the reason and operator typed into sle_1 and sle_2.
        Assert.Equal(2, Sql("gyfront", "SELECT count(*) FROM VIPSPCLOG WHERE REASONNAME = '促销加赠积分' AND OPRTNAME = '张三'"));
        // After a full run the import file is gone; the failure tests below find it still there.
        Assert.False(File.Exists("c:\\aa.txt"));
    }

    // A failed statement of a card (the score update, the score or log insert) rolls that card back, stops and keeps the file.
    [Theory]
    [InlineData(9999999999.0, "促销加赠积分")]
    [InlineData(0.0, "促销加赠积分促销加赠积分促销加赠积分促销加赠积分促销加赠积分促销加赠积分促销加赠积分")]
    public void vipspcadd_a_failed_card_is_rolled_back_and_shown(double score, string reason)
    {
        Sql("gyfront", "INSERT INTO WKDATEDEF VALUES (20090615)");
        Sql("gyfront", "INSERT INTO NORMVIPSCORE VALUES ('0233831100001', 100), ('0233831100002', 0)");
        // Card 1's seeded value is the theory's score; either the huge score or the over-long
        // reason makes one of card 1's statements fail.
        Sql("gyfront", "INSERT INTO SPCVIPSCORE VALUES ('0233831100001', '03', 20090615, 0, @p0, 0)", (decimal)score);
        ImportFile("0233831100001\t50", "0233831100002\t20");
        var host = program.Run(LogIn().Concat(new[] { OpenVipspcadd, Click("cb_1"), Type("sle_1", reason), Type("sle_2", "张三"), Answer(1), Click("cb_2") }));
        bool kept = File.Exists("c:\\aa.txt");
        File.Delete("c:\\aa.txt");
        // The message names row 1; card 2 is never reached, which is why its score stays 0 below.
        Assert.StartsWith("错误: 第1行加分失败:", host.Shown.Last());
        Assert.True(kept);
        Assert.Equal(100m, Sql("gyfront", "SELECT SCORE FROM NORMVIPSCORE WHERE VIPCARDNO = '0233831100001'"));
        // Card 1's SPCVIPSCORE keeps its seeded value, rolled back with the rest of that card.
        Assert.Equal((decimal)score, Sql("gyfront", "SELECT NORSCORE FROM SPCVIPSCORE WHERE VIPCARDNO = '0233831100001'"));
        Assert.Equal(0, Sql("gyfront", "SELECT count(*) FROM VIPSPCLOG"));
        Assert.Equal(0m, Sql("gyfront", "SELECT SCORE FROM NORMVIPSCORE WHERE VIPCARDNO = '0233831100002'"));
    }

    // The card numbers of the import must be 鲜花店 cards ("311" at 6-8); the first other one is named.
    [Theory]
    [InlineData("0233832100001,0233831200002", "提示: 第1行的卡号无效")]
    public void vipspcadd_checks_the_card_numbers(string cards, string refusal)
    {
        // Each card gets 10 points; the first has "321" at positions 6-8, where "311" is expected,
        // so it is the one named.
        ImportFile(cards.Split(',').Select(c => c + "\t10").ToArray());
        var host = program.Run(LogIn().Concat(new[] { OpenVipspcadd, Click("cb_1") }));
        File.Delete("c:\\aa.txt");
        // The Where drops a null refusal, so a case with only valid cards would expect no message.
        Assert.Equal(new[] { refusal }.Where(x => x != null), host.Shown);
    }

    // ---- w_test (opened by nothing: its own open) ----
    [Fact]
    public void w_test_sums_2008_points_per_card_and_exports()
    {
        Sql("gyback", "INSERT INTO VIPCARD VALUES ('0233831100001', '王', 'M', NULL), ('0233831100002', '李', 'W', NULL), ('0233831100003', '赵', 'W', NULL)");
        // Only 2008 rows count: card 1 sums 10 + 5.5 = 15.5 without its 2009 row, card 2 has 7,
        // and card 3's only row is from 2007, so card 3 is not listed.
        Sql("gyback", "INSERT INTO VIPSCORE VALUES ('0233831100001', 20080105, 10), ('0233831100001', 20081231, 5.5), ('0233831100001', 20090101, 100), ('0233831100002', 20080601, 7), ('0233831100003', 20070601, 9)");
        string file = Path.Combine(Path.GetTempPath(), "wtest" + Guid.NewGuid().ToString("N") + ".xls");
        List<string> scores = null;
        // w_test is opened directly with Open; cb_1 fills dw_1 and cb_2 exports to the path SaveTo
        // queued.
        program.Run(LogIn().Concat(new Step[] { (s, w) => Web.Open<c__w_test>(ref App.w_test), Click("cb_1"),
            (s, w) => { var d = App.w_test.dw_1; scores = Enumerable.Range(1, (int)d.RowCount()).Select(r => d.GetItemString(r, "vipcard_vipcardno").Value + "=" + d.GetItemNumber(r, "xhscore").Value).ToList(); },
            SaveTo(file), Click("cb_2") }));
        Assert.Equal(new[] { "0233831100001=15.5", "0233831100002=7" }, scores);
        string xml = File.ReadAllText(file);
        File.Delete(file);
        // The sum is written as a Number cell, 15.5, with no padding to two decimals.
        Assert.Contains("<Data ss:Type=\"Number\">15.5</Data>", xml);
    }
}
