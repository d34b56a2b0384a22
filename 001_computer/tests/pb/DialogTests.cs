using System;
using System.IO;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;
using Web = Sybase.PowerBuilder.Web.PBSystemFunctions;
using Step = System.Action<Sybase.PowerBuilder.Web.PBSession, Sybase.PowerBuilder.Web.PBWindow>;

// The dialogs' rules without a database: the application object alone, its windows opened as their callers open them.
public class DialogTests
{
    static c__computer App => c__computer.GetCurrentApplication();
    static ScriptedHost Start(params Step[] steps)
    {
        var host = new ScriptedHost(steps);
        PBSessionBase.Host = host;
        PBSession.CreateSession(typeof(c__computer));
        App.create();
        return host;
    }
    static T Active<T>(PBSession s) where T : PBWindow => Assert.IsType<T>(s.ActiveWindow);
    static string Ids(PBDataWindow dw) => string.Join(",", Enumerable.Range(1, (int)dw.RowCount()).Select(r => dw.GetItemString(r, "id").Value));
    /// <summary>Opens w_demo_filter on demo.txt (as its own open does), then plays the steps.</summary>
    static c__w_demo_filter Demo(params Step[] steps)
    {
        File.Copy(Path.Combine(PBProgram.Root, "001_computer/src/demo.txt"), "demo.txt", true);
        Start(steps);
        Web.Open<c__w_demo_filter>(ref App.w_demo_filter);
        return App.w_demo_filter;
    }
    /// <summary>Clicks the row of a column list (d_dwsort) that names the column.</summary>
    internal static void Pick(PBDataWindow list, string col) =>
        list.UserClick(Enumerable.Range(1, (int)list.RowCount()).First(r => list.GetItemString(r, "colname").Value == col), "colcname");

    // m_window's toolbar item opens w_toolbars on the frame; its buttons set the frame's toolbar and the application's.
    [Fact]
    public void toolbar_dialog_sets_alignment_visibility_tips_and_text()
    {
        Start((s, w) =>
        {
            var t = Active<c__w_toolbars>(s);
            Assert.True((bool)t.rb_top.Checked);
            Assert.Equal("隐藏", t.cb_visible.Text.Value);
            s.Click(t.rb_left); s.Click(t.cb_visible); s.Click(t.cbx_showtext); s.Click(t.cbx_showtips);
            s.Key(t, PBKeyCode.Escape);
        });
        Web.Open<c__w_main_base>(ref App.w_main_base);
        Assert.True(PBSession.CurrentSession.PickMenu(App.w_main_base, "m_toolbar"));
        Assert.False((bool)Web.IsValid(App.w_toolbars));
        Assert.Equal(PBToolbarAlignment.AlignAtLeft, App.w_main_base.ToolbarAlignment.Value);
        Assert.False((bool)App.w_main_base.ToolbarVisible);
        Assert.True((bool)App.ToolbarText);
        Assert.False((bool)App.ToolbarTips);
    }

    // w_print_setup's answer "mode&range&copies": all pages send range 0, an empty range falls back to all.
    [Theory]
    [InlineData("rb_all", "", "2", "1&0&2")]
    [InlineData("rb_range", "1,3-5", "1", "2&1,3-5&1")]
    [InlineData("rb_range", "", "1", "1&0&1")]
    [InlineData("rb_curr", "", "3", "3&&3")]
    public void print_setup_returns_mode_range_and_copies(string mode, string range, string copies, string expected)
    {
        var host = Start((s, w) =>
        {
            var p = Active<c__w_print_setup>(s);
            s.Click(PBSession.Find(p, mode));
            s.SetText(p.sle_page_range, range);
            p.em_copy.Text = copies;
            s.Click(p.cb_1);
        });
        Web.Open<c__w_print_setup>(ref App.w_print_setup);
        Assert.Equal(expected, App.message.StringParm.Value);
        Assert.Empty(host.Shown);
    }

    // Bad page-range characters and copies < 1 are refused; 放弃 answers DoubleParm -1.
    [Fact]
    public void print_setup_refuses_bad_input_and_cancels()
    {
        var host = Start((s, w) =>
        {
            var p = Active<c__w_print_setup>(s);
            s.Click(p.rb_range);
            s.SetText(p.sle_page_range, "1-3;5");
            p.em_copy.Text = "0";
            s.Fire(p.em_copy, "losefocus");
            s.Click(p.cb_2);
        });
        Web.Open<c__w_print_setup>(ref App.w_print_setup);
        Assert.Equal(new[] { "提示: 页码范围中第4位是非法字符，请修改!!!", "提示: 打印份数应该是大于或等于1的数值!!!" }, host.Shown);
        Assert.Equal(-1.0, App.message.DoubleParm.Value);
    }

    // f_dw_dberror's messages by database error code (1 = handled), f_pipeline_error's by pipeline error number.
    [Fact]
    public void dberror_and_pipeline_error_messages()
    {
        var host = Start();
        var dw = new PBDataWindow();
        for (int i = 0; i < 3; i++) dw.InsertRow(0);
        Assert.Equal(new[] { 1, 1, 1, 1, 1, 0 }, new[] { 2627, 10005, 515, 10025, 547, 999 }.Select(c => (int)c__f_dw_dberror.f_dw_dberror(c, dw, 2)));
        Assert.True((bool)dw.IsSelected(2));
        foreach (int n in new[] { -1, -3, -18, 1 }) c__f_pipeline_error.f_pipeline_error(n);
        Assert.Equal(new[] { "警告!: 对不起，编码重复，请重新录入!", "提示!: 数据库连接失败!", "提示:Primary!: 第 2 行缺少编码!",
            "提示!: 网络故障，请与数据库管理员联系!", "提示!: 此表中的数据已被用，不能被删除!", "数据管道错误: 数据管道打开失败!  错误号: -1 .",
            "数据管道错误: 目标表已经存在!  错误号: -3 .", "数据管道错误: 目标数据库是只读的!  错误号: -18 ." }, host.Shown);
    }

    // uf_setcurrow marks the current row with "->" in a new column rowno; uf_setcurrow_noarrow only colours it.
    [Fact]
    public void setcurrow_marks_the_current_row()
    {
        Start();
        var dw = new PBDataWindow { DataObject = "d_demodw" };
        var plain = new PBDataWindow { DataObject = "d_demodw" };
        for (int i = 0; i < 3; i++) { dw.InsertRow(0); plain.InsertRow(0); }
        dw.SetRow(2);
        Assert.Equal(1, (int)c__uf_setcurrow.uf_setcurrow(dw));
        Assert.Equal(1, (int)c__uf_setcurrow_noarrow.uf_setcurrow_noarrow(plain));
        Assert.Equal("1,->,3", string.Join(",", Enumerable.Range(1, 3).Select(r => dw.Describe("Evaluate('rowno'," + r + ")").Value)));
        Assert.Equal("!", plain.Describe("rowno.name").Value);
        Assert.StartsWith("536870912\tif(currentRow()=getrow(),", plain.Describe("name.background.color").Value);
    }

    // w_filter (opened on w_demo_filter's DataWindow): each condition row becomes a piece of the filter string by
    // operator and column type; several values make between (2) or in (3 or more).
    // The last row's "and " is cut off with 4 characters, so the string ends in a blank.
    [Theory]
    [InlineData("name", "=", "张伟", "( name = '张伟')", "1")]
    [InlineData("salary", "=", "3500,4100", "( salary between 3500 and 4100)", "2,4,7,9")]
    [InlineData("hired", "=", "1998-03-01", "( hired = date('1998-03-01'))", "1")]
    [InlineData("name", "like1", "张", "( name like '张%')", "1")]
    [InlineData("salary", "like3", "50", "(string(salary) like '%50%')", "5,7")]
    [InlineData("dept", "in", "销售部,财务部", "( dept in ('销售部','财务部'))", "1,3,4,7,10")]
    [InlineData("dept", "=", "销售部,财务部,储运部", "( dept in ('销售部','财务部','储运部'))", "1,3,4,6,7,8,10")]
    [InlineData("name", "isnull", "", "isnull(name) or Trim(name)=''", "")]
    [InlineData("salary", "not isnull", "", "not isnull(salary)", "1,2,3,4,5,6,7,8,9,10")]
    public void filter_string_of_w_filter(string col, string op, string value, string expected, string ids)
    {
        var demo = Demo((s, w) => Web.OpenWithParm(ref App.w_filter, Active<c__w_demo_filter>(s).dw_1), (s, w) =>
        {
            var f = Active<c__w_filter>(s);
            f.dw_seek.UserEdit(1, "colname", col);
            f.dw_seek.UserEdit(1, "operator", op);
            if (value != "") f.dw_seek.UserEdit(1, "fieldvalue", value);
            s.Click(f.cb_ok);
        });
        Assert.Equal(expected + " ", demo.dw_1.Describe("datawindow.table.filter").Value);   // 4 characters cut off "... and "
        Assert.Equal(ids, Ids(demo.dw_1));
    }

    // uw_query: its WHERE is ANDed with the SELECT's own and goes before GROUP BY / ORDER BY (here seen in the dberror
    // of a DataWindow without a connection; d_demodw has no SELECT of its own, so a column's dbname is its name).
    [Theory]
    [InlineData("", "", " WHERE (name = '张伟')  ")]
    [InlineData(" WHERE emp.id > 0", " ORDER BY emp.id", " WHERE  emp.id > 0 and ( (name = '张伟')   ) ORDER BY emp.id")]
    [InlineData("", " GROUP BY emp.id, emp.name, emp.dept, emp.salary, emp.hired", " WHERE (name = '张伟')   GROUP BY emp.id, emp.name, emp.dept, emp.salary, emp.hired")]
    public void query_where_spliced_into_the_select(string where, string tail, string expected)
    {
        const string select = "SELECT emp.id, emp.name, emp.dept, emp.salary, emp.hired FROM emp";
        string sql = null;
        Start((s, w) =>
        {
            var q = Active<works.c__uw_query>(s);
            q.dw_seek.UserEdit(1, "colname", "name");
            q.dw_seek.UserEdit(1, "fieldvalue", "张伟");
            s.Click(q.cb_ok);
        });
        var dw = new PBDataWindow { DataObject = "d_demodw" };
        dw.SetSQLSelect(select + where + tail);
        dw.DBErrorEvent += (code, text, syntax, buffer, row) => { sql = syntax.Value; return 1; };
        Web.OpenWithParm(ref App.uw_query, dw);
        Assert.Equal(select + expected, sql);
        Assert.Equal(select + where + tail, dw.GetSQLSelect().Value);
    }

    // w_dwfilter (w_demo_filter's 过滤 button, gf_filsort "filter") with vu_filtercol: char columns compare upper(col),
    // like adds %, dates date('..'), numbers bare; rows are joined by their and/or; unbalanced brackets are refused.
    [Theory]
    [InlineData("dept|=|电脑部", "( upper(dept) = '电脑部' )", "2,5,9")]
    [InlineData("name|like|张", "( upper(name) like '张%' )", "1")]
    [InlineData("salary|>=|3800", "(salary >= 3800)", "2,4,5,9")]
    [InlineData("hired|<|1997.01.01", "(hired <  date('1997.01.01'))", "2,5")]
    [InlineData("dept|=|财务部|or;salary|>|4000", "( upper(dept) = '财务部' ) or (salary > 4000)", "2,4,5,7")]
    [InlineData("dept|=|财务部|and|((;salary|>|4000", "(( upper(dept) = '财务部' ) and (salary > 4000)", "1,2,3,4,5,6,7,8,9,10")]
    public void filter_string_of_vu_filtercol(string rows, string expected, string ids)
    {
        string text = null;
        var demo = Demo(PBProgram.Click("cb_1"), (s, w) =>
        {
            var f = Active<computer.c__w_dwfilter>(s);
            var conds = rows.Split(';').Select(r => r.Split('|')).ToArray();
            for (int i = 0; i < conds.Length; i++)
            {
                Pick(f.dw_1, conds[i][0]);
                f.dw_2.UserEdit(i + 1, "operator", conds[i][1]);
                f.dw_2.UserEdit(i + 1, "coldata", conds[i][2]);
                if (conds[i].Length > 3) f.dw_2.UserEdit(i + 1, "operator1", conds[i][3]);
                if (conds[i].Length > 4) f.dw_2.UserEdit(i + 1, "le", conds[i][4]);
            }
            text = f.mle_1.Text.Value;
            s.Click(f.cb_1);
        });
        Assert.Equal(expected, text);
        Assert.Equal(ids, Ids(demo.dw_1));
        Assert.Equal(expected.StartsWith("((") ? new[] { "提示: 括号不正确，请注意检查过滤语句" } : new string[0], ((ScriptedHost)PBSessionBase.Host).Shown);
    }

    // vu_filtercol compares upper(col) of a char column with the value upper-cased too, so any case matches.
    [Fact]
    public void filter_of_vu_filtercol_matches_text_in_any_case()
    {
        string text = null;
        var demo = Demo((s, w) => Active<c__w_demo_filter>(s).dw_1.SetItem(2, "name", "Lee Wang"), PBProgram.Click("cb_1"), (s, w) =>
        {
            var f = Active<computer.c__w_dwfilter>(s);
            Pick(f.dw_1, "name");
            f.dw_2.UserEdit(1, "coldata", "Lee Wang");
            text = f.mle_1.Text.Value;
            s.Click(f.cb_1);
        });
        Assert.Equal("( upper(name) = 'LEE WANG' )", text);
        Assert.Equal("2", Ids(demo.dw_1));
    }

    // Both print previews print the pages chosen in 打印参数: the response preview all pages after its current page
    // had been chosen, the popup a page range. Their page indicator shows the current row's page.
    [Fact]
    public void print_previews_print_the_pages_chosen_in_the_options()
    {
        var pages = new System.Collections.Generic.List<string>();
        Step page = (s, w) => pages.Add(((PBEditMask)PBSession.Find(s.ActiveWindow, "em_page")).Text.Value);
        Step[] option(string mode, string range) => new[] { PBProgram.Click("cb_option"), PBProgram.Click(mode), PBProgram.Type("sle_page_range", range), PBProgram.Click("cb_1") };
        var host = Start(new[] { PBProgram.Click("cb_last"), page }.Concat(option("rb_curr", "")).Concat(option("rb_all", ""))
            .Concat(new[] { PBProgram.Click("cb_print"), PBProgram.Click("cb_next"), page }).Concat(option("rb_range", "2"))
            .Concat(new[] { PBProgram.Click("cb_print"), PBProgram.Click("cb_exit") }).ToArray());
        var dw = new PBDataWindow { DataObject = "d_demodw" };
        for (int i = 1; i <= 120; i++) dw.SetItem(dw.InsertRow(0), "id", i.ToString());
        Assert.True((bool)c__gf_dw_printpreview.gf_dw_printpreview(dw));
        c__gf_dw_printpreview_popup.gf_dw_printpreview_popup(dw);
        Assert.Equal(new[] { "3/3", "2/3" }, pages);
        Assert.Equal(new[] { "1-120 120", "51-100 50" }, host.Printed.Select(p =>   // first-last id printed, rows
        {
            var ids = p.Split('\n').Where(l => System.Text.RegularExpressions.Regex.IsMatch(l, @"^\d+\t")).Select(l => l.Split('\t')[0]).ToList();
            return ids.First() + "-" + ids.Last() + " " + ids.Count;
        }));
    }

    // w_demo_filter's 排序 (w_dwsort): the columns moved to the right make "col A,col D,..." (清空 moves them back).
    [Fact]
    public void sort_string_of_w_dwsort()
    {
        var demo = Demo(PBProgram.Click("cb_2"), (s, w) =>
        {
            var d = Active<c__w_dwsort>(s);
            Pick(d.dw_1, "name");
            s.Click(d.cb_3);
            Pick(d.dw_1, "dept");
            Pick(d.dw_1, "salary");
            d.dw_2.UserEdit(2, "sort", "降序");
            s.Click(d.cb_1);
        });
        Assert.Equal("dept A,salary D", demo.dw_1.Describe("datawindow.table.sort").Value);
        Assert.Equal("8,6,5,2,9,4,7,1,10,3", Ids(demo.dw_1));
    }

    // F3 in w_demo_filter's DataWindow opens w_dwfun: its filter, find and sort pages work on that DataWindow
    // (each page acts once it has been selected: il_page is set by the tab's selectionchanged).
    [Fact]
    public void dwfun_filters_finds_and_sorts_from_F3()
    {
        string filtered = null, found = "", sorted = null;
        Demo((s, w) => s.Key(Active<c__w_demo_filter>(s).dw_1, PBKeyCode.KeyF3), (s, w) =>
        {
            var f = Active<computer.c__w_dwfun>(s);
            var dw = App.w_demo_filter.dw_1;
            f.tab_1.SelectTab(2);
            Pick(f.dw_filter, "dept");
            f.iv_filter.UserEdit(1, "coldata", "电脑部");
            s.Click(f.cb_1);
            filtered = Ids(dw);
            f.tab_1.SelectTab(3);
            Pick(f.dw_find, "salary");
            f.iv_find.UserEdit(1, "operator", "<");
            f.iv_find.UserEdit(1, "coldata", "4200");
            for (int i = 0; i < 3; i++) { s.Click(f.cb_1); found += dw.GetSelectedRow(0) + " "; }
            f.tab_1.SelectTab(1);
            Pick(f.dw_sorts, "salary");
            f.dw_sortc.UserEdit(1, "sort", "降序");
            s.Click(f.cb_1);
            sorted = Ids(dw);
            s.Click(f.cb_3);
        });
        Assert.Equal("2,5,9", filtered);
        Assert.Equal("1 3 1 ", found);
        Assert.Equal("5,2,9", sorted);
        Assert.False((bool)Web.IsValid(App.w_dwfun));
    }

    // f_error_trap opens the error window on a failed transaction: its details, err_info.txt, print, e-mail,
    // app_ini.txt (double-click), 继续.
    [Fact]
    public void error_trap_writes_err_info_and_prints_mails_and_continues()
    {
        File.Delete("err_info.txt"); File.Delete("app_ini.txt");
        var host = Start((s, w) =>
        {
            var e = Active<c__w_error_trap>(s);
            Assert.Equal("2627", e.dw_error.GetItemString(1, "SQLDBCA_error").Value);
            Assert.Equal("posadmin", e.dw_error.GetItemString(1, "database_error").Value);
            s.Click(e.cb_print); s.Click(e.cb_1);
            s.Fire(e, "doubleclicked", new PBULong(0), new PBInt(0), new PBInt(0));
            s.Click(e.cb_continue);
        });
        var t = new PBTransaction { SQLCode = -1, SQLDBCode = 2627, SQLErrText = "duplicate key", Database = "POSADMIN", ServerName = "gyfront" };
        Assert.Equal(1, (int)c__f_error_trap.f_error_trap(ref t));
        Assert.False((bool)Web.IsValid(App.w_error_trap));
        string info = File.ReadAllText("err_info.txt", Sybase.PowerBuilder.PBSystemFunctions.Ansi);
        Assert.Contains(" 数据库错误信息 : duplicate key  译文: 您新增的记录已存在，插入失败!", info);
        Assert.Contains("       服务器名 : GYFRONT", info);
        Assert.Contains("duplicate key", Assert.Single(host.Printed));
        Assert.Equal(info.Trim(), Assert.Single(host.Mailed).Trim());
        Assert.Equal("邮件发送: 邮件发送成功!", Assert.Single(host.Shown));
        Assert.Contains("    sqlca.LogPass : ********", File.ReadAllText("app_ini.txt", Sybase.PowerBuilder.PBSystemFunctions.Ansi));
    }
}
