using System;
using System.Collections.Generic;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;
using static PBProgram;
using Web = Sybase.PowerBuilder.Web.PBSystemFunctions;
using Step = System.Action<Sybase.PowerBuilder.Web.PBSession, Sybase.PowerBuilder.Web.PBWindow>;

// The dialogs as the logged-in user opens them from a sheet's menu, w_main's buttons, f_error_trap.
public class DialogSheetTests : IClassFixture<PBProgram>
{
    readonly PBProgram program;
    public DialogSheetTests(PBProgram p)
    {
        program = p;
        Sql("gyfront", "DELETE FROM GOODS");
        Sql("gyfront", "DELETE FROM SUBCLS");
        Sql("gyfront", "INSERT INTO GOODS (GDNO, GDNAME, DELCD, VIPSCORE) VALUES ('1001', '苹果', 'N', 1.5), ('1002', '梨', 'N', 2), ('1003', '红苹果', 'N', 0.5), ('1004', '香蕉', 'N', 2.5)");
    }
    static c__computer App => c__computer.GetCurrentApplication();
    static T Active<T>(PBSession s) where T : PBWindow => Assert.IsType<T>(s.ActiveWindow);
    static string Column(PBDataWindow dw, string col) => string.Join(",", Enumerable.Range(1, (int)dw.RowCount()).Select(r => dw.GetItemString(r, col).Value));
    /// <summary>Logs in, opens the goods sheet (a w_basewin_base sheet) from the menu and plays the steps.</summary>
    ScriptedHost Goods(params Step[] steps) => program.Run(LogIn().Append(Menu("m_单品积分系数修正")).Concat(steps));
    static Step OnGoods(Action<c__dw_goods_vipscore> a) => (s, w) => a((c__dw_goods_vipscore)s.Windows.First(x => x is c__dw_goods_vipscore));

    // 条件查询 (m_query): the conditions become a WHERE, ANDed with the sheet's own and spliced in before its
    // ORDER BY; dw_main is retrieved with it and keeps its old SELECT.
    [Fact]
    public void query_retrieves_the_sheet_with_the_conditions()
    {
        string rows = null, sql = null, old = null;
        Goods(OnGoods(g => old = g.dw_main.GetSQLSelect().Value), Menu("m_query"), (s, w) =>
        {
            var q = Active<works.c__uw_query>(s);
            q.dw_seek.UserEdit(1, "colname", "品名");
            q.dw_seek.UserEdit(1, "operator", "包含");
            q.dw_seek.UserEdit(1, "fieldvalue", "苹果");
            s.Click(q.cb_insert);
            q.dw_seek.UserEdit(2, "colname", "vipscore");
            q.dw_seek.UserEdit(2, "fieldvalue", "1,2");
            s.Click(q.cb_ok);
        }, OnGoods(g => { rows = Column(g.dw_main, "gdno"); sql = g.dw_main.GetSQLSelect().Value; }));
        Assert.Equal("1001", rows);
        Assert.Equal(old, sql);
    }

    // 过滤 (m_filter) on a w_basewin_base2 sheet opens w_filter on its list (w_subcls_date: dw_head).
    [Fact]
    public void filter_of_a_base2_sheet_filters_its_list()
    {
        DateTime today = DateTime.Today;
        Sql("gyfront", "INSERT INTO SUBCLS (SUBCLSNO, SUBCLSNAME, DELCD, CANCELDATE) VALUES ('S1', '水果', 'N', @p0), ('S2', '蔬菜', 'N', @p1), ('S3', '肉', 'N', @p2)",
            today.AddDays(5), today.AddDays(10), today.AddDays(12));
        string rows = null;
        program.Run(LogIn().Append(Menu("m_次分类有效期报警")).Append(Menu("m_filter")).Append((s, w) =>
        {
            var f = Active<c__w_filter>(s);
            f.dw_seek.UserEdit(1, "colname", "canceldate");
            f.dw_seek.UserEdit(1, "operator", ">");
            f.dw_seek.UserEdit(1, "fieldvalue", today.AddDays(8).ToString("yyyy-MM-dd"));
            s.Click(f.cb_ok);
        }).Append((s, w) => rows = Column(Active<c__w_subcls_date>(s).dw_head, "subclsno")));
        Assert.Equal("S2,S3", rows);
    }

    // On a w_basewin_base sheet 过滤 opens w_dwfilter, 排序 w_dwsort (gf_filsort); gf_filsort "find" opens
    // w_dwfind, whose 查找 selects the next row that meets the condition.
    [Fact]
    public void filter_sort_and_find_of_a_base_sheet()
    {
        var seen = new List<string>();
        Goods(Menu("m_sort"), (s, w) =>
        {
            var d = Active<c__w_dwsort>(s);
            DialogTests.Pick(d.dw_1, "vipscore");
            d.dw_2.UserEdit(1, "sort", "降序");
            s.Click(d.cb_1);
        }, OnGoods(g => seen.Add(Column(g.dw_main, "gdno"))), Menu("m_filter"), (s, w) =>
        {
            var f = Active<computer.c__w_dwfilter>(s);
            DialogTests.Pick(f.dw_1, "vipscore");
            f.dw_2.UserEdit(1, "operator", ">=");
            f.dw_2.UserEdit(1, "coldata", "1.5");
            s.Click(f.cb_1);
        }, OnGoods(g =>
        {
            seen.Add(Column(g.dw_main, "gdno"));
            c__gf_filsort.gf_filsort(g.dw_main, "find");
        }), (s, w) =>
        {
            var f = Active<c__w_dwfind>(s);
            DialogTests.Pick(f.dw_find1, "gdname");
            f.dw_find.UserEdit(1, "operator", "<>");
            f.dw_find.UserEdit(1, "coldata", "梨");
            var dw = App.w_dwfind.idw_dw;
            for (int i = 0; i < 3; i++) { s.Click(f.cb_1); seen.Add(dw.GetRow() + ":" + dw.GetSelectedRow(0)); }
            s.Click(f.cb_3);
        });
        Assert.Equal(new[] { "1004,1002,1001,1003", "1004,1002,1001", "1:1", "3:3", "1:1" }, seen);
    }

    // 打印 (m_print) opens the print preview on the sheet's rows; 打印 prints them and closes it.
    [Fact]
    public void print_of_a_sheet_previews_and_prints_its_rows()
    {
        string title = null;
        var host = Goods(Menu("m_print"), (s, w) =>
        {
            var p = Active<c__w_dw_print_preview>(s);
            title = p.Title.Value + " " + p.em_page.Text.Value;
            s.Click(p.cb_print);
        }, (s, w) => Active<c__dw_goods_vipscore>(s));
        Assert.Equal("  预览 1/1", title);
        var printed = Assert.Single(host.Printed);
        Assert.Contains("1001\t苹果\t1.50", printed);
        Assert.Contains("1004\t香蕉\t2.50", printed);
    }

    // w_main on the ODBC demo database; its response preview pages, zooms, shows rulers, zooms the font,
    // takes print options from w_print_setup and prints them; the popup preview pages and prints and stays open.
    [Fact]
    public void main_previews_pages_zooms_and_prints_the_demo_database()
    {
        for (int n = 1; n <= 120; n++)
            Sql("demo", "INSERT INTO employee VALUES (@p0, @p1, @p2, @p3, @p4)", n, "Employee " + n, 100 + n % 5 * 100, 2000 + n * 37.5m, new DateTime(1990, 1, 1).AddDays(n * 61));
        var seen = new List<string>();
        Step page = (s, w) => seen.Add(((PBEditMask)PBSession.Find(s.ActiveWindow, "em_page")).Text.Value);
        var host = program.Run(LogIn().Append((s, w) => Web.Open<c__w_main>(ref App.w_main)).Concat(new Step[]
        {
            (s, w) => seen.Add(Active<c__w_main>(s).dw_test.RowCount().ToString()), Click("cb_1"),
            (s, w) => seen.Add(s.ActiveWindow.Title.Value), page, Click("cb_next"), page, Click("cb_last"), page, Click("cb_prior"), page,
            (s, w) =>
            {
                var p = Active<c__w_dw_print_preview>(s);
                s.SetText(p.ddlb_pre, "50%");
                s.Click(p.cbx_rule);
                s.Click(p.cb_1);
                seen.Add(p.dw_print.Describe("datawindow.print.preview.zoom datawindow.print.preview.rulers datawindow.zoom").Value.Replace("\n", " "));
            },
            Click("cb_printer"), Click("cb_option"), Click("rb_range"), Type("sle_page_range", "2"), (s, w) => App.w_print_setup.em_copy.Text = "2", Click("cb_1"),
            Click("cb_print"), Click("cb_2"), page, Click("cb_last"), page, Click("cb_print"), Click("cb_exit"),
            (s, w) => Web.Close(App.w_main),
        }));
        Assert.Equal(new[] { "120", "职员名单  预览", "1/3", "2/3", "3/3", "2/3", "50 No 95", "1/3", "3/3" }, seen);
        Assert.Equal("Print: Print Success", Assert.Single(host.Shown));
        Assert.Equal(2, host.Printed.Count);
        var lines = host.Printed[0].Split('\n');
        Assert.Equal(2, lines.Count(l => l.StartsWith("51\tEmployee 51\t")));
        Assert.DoesNotContain(lines, l => l.StartsWith("50\t") || l.StartsWith("101\t"));
        Assert.Equal(120, host.Printed[1].Split('\n').Count(l => l.Contains("\tEmployee ")));
    }

    // 关闭 on the error window closes the database connection and ends the program.
    [Fact]
    public void error_trap_exit_ends_the_program()
    {
        var host = program.Run(LogIn().Append((s, w) =>
        {
            App.sqlca.SQLCode = -1; App.sqlca.SQLDBCode = 10004; App.sqlca.SQLErrText = "no server";
            c__f_error_trap.f_error_trap(ref App.sqlca);
        }).Append((s, w) =>
        {
            Assert.Contains("译文: 请检查数据库是否正常工作!", Active<c__w_error_trap>(s).dw_error.GetItemString(1, "SQLTEXT_error").Value);
            s.Click(App.w_error_trap.cb_exit);
        }));
        Assert.Null(host.OpenAtEnd);
        Assert.Empty(PBSession.CurrentSession.Windows);
    }
}
