using System.Collections.Generic;
using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;
using static PBProgram;
using Step = System.Action<Sybase.PowerBuilder.Web.PBSession, Sybase.PowerBuilder.Web.PBWindow>;

// The start, the login w_logo1 and the frame's menu, through the program as the host starts it.
public class LoginTests : IClassFixture<PBProgram>
{
    readonly PBProgram program;
    public LoginTests(PBProgram p) { program = p; }
    static c__computer App => c__computer.GetCurrentApplication();
    const string Unreachable = "Data Source=127.0.0.1,9;Connect Timeout=3;User ID={LogID};Password={LogPass}";

    // front, back, lgfront, lgback connect (SYSTEMINFO password through the CurveParser stand-in); w_logo1 shows version and name.
    [Fact]
    public void start_connects_the_four_servers_and_opens_the_login()
    {
        string shown = null;
        var host = program.Run(new Step[] { (s, w) =>
        {
            Assert.All(new[] { App.front, App.back, App.lgfront, App.lgback }, t => Assert.Equal(0, t.SQLCode.Value));
            shown = App.w_logo1.st_5.Text.Value + " " + App.w_logo1.st_3.Text.Value;
        } });
        Assert.Equal("BETE0.1 电脑部应用系统", shown);
        Assert.Equal(new[] { "w_logo1" }, host.OpenAtEnd);
        Assert.Empty(host.Shown);
    }

    // front unreachable: its message with the error text, then Halt (no window opens).
    [Fact]
    public void front_unreachable_shows_the_error_and_halts()
    {
        var host = program.Run(new Step[0], cs => cs["gyfront"] = Unreachable);
        Assert.StartsWith("错误: front连接失败:", Assert.Single(host.Shown));
        Assert.True(host.Shown[0].Length > "错误: front连接失败:".Length);
        Assert.Null(host.OpenAtEnd);
    }

    // lgfront unreachable: two messages, then the login opens all the same.
    [Fact]
    public void lgfront_unreachable_tells_and_goes_on()
    {
        var host = program.Run(new Step[0], cs => cs["lgfront"] = Unreachable);
        Assert.Equal(2, host.Shown.Count);
        Assert.StartsWith("错误: lgfront连接失败:", host.Shown[0]);
        Assert.Equal("提示: 由于lgfront连接失败，会员号码功能不可用！", host.Shown[1]);
        Assert.Equal(new[] { "w_logo1" }, host.OpenAtEnd);
    }

    // 确定 with the password of a department-168 user opens the frame and closes the login.
    [Fact]
    public void login_opens_the_frame_and_closes_the_login()
    {
        var host = program.Run(LogIn().Append((s, w) => Assert.Equal(UserName, App.str_sys.username.Value)));
        Assert.Empty(host.Shown);
        Assert.Equal(new[] { "w_main_base" }, host.OpenAtEnd);
    }

    // A wrong password: the warning, focus back on the user name, the login stays.
    [Fact]
    public void wrong_password_warns_and_stays()
    {
        var host = program.Run(LogIn(User, "wrong").Append((s, w) => Assert.Same(App.w_logo1.sle_1, w.Focused)));
        Assert.Equal(new[] { "警告: 用户名或密码错误!" }, host.Shown);
        Assert.Equal(new[] { "w_logo1" }, host.OpenAtEnd);
    }

    // A user of another department is refused.
    [Fact]
    public void other_department_is_refused()
    {
        var host = program.Run(LogIn(OtherDept));
        Assert.Equal(new[] { "提示: 你无权使用此系统!" }, host.Shown);
        Assert.Equal(new[] { "w_logo1" }, host.OpenAtEnd);
    }

    // 取消 closes the login, and with it the application.
    [Fact]
    public void cancel_closes_the_login()
    {
        var host = program.Run(new[] { Click("cb_2") });
        Assert.Empty(host.Shown);
        Assert.Null(host.OpenAtEnd);
    }

    // Enter in the user name moves to the password; Enter there logs in.
    [Fact]
    public void enter_moves_to_the_password_then_logs_in()
    {
        var host = program.Run(new[] {
            Type("sle_1", User), Key("sle_1", PBKeyCode.Enter), (s, w) => Assert.Same(App.w_logo1.sle_2, w.Focused),
            Type("sle_2", Password), Key("sle_2", PBKeyCode.Enter) });
        Assert.Equal(new[] { "w_main_base" }, host.OpenAtEnd);
    }

    // The frame's menu opens each sheet, the toolbar dialog; m_exit closes the active sheet, m_quit the frame.
    [Fact]
    public void the_menu_reaches_the_sheets_and_quits()
    {
        var sheets = new Dictionary<string, string> {
            ["m_单品积分系数修正"] = "dw_goods_vipscore", ["m_未生效倒扣率查询"] = "dw_subdisc", ["m_查询次分类初始扣率是否一致"] = "w_pp_sub",
            ["m_次分类有效期报警"] = "w_subcls_date", ["m_会员号码提取"] = "w_tabtest", ["m_会员单柜累计送分"] = "w_single_vipcardno" };
        var opened = new List<string>();
        var steps = LogIn().Concat(sheets.Keys.Select(item => Menu(item) + ((s, w) => opened.Add(s.ActiveWindow.ClassName().Value))))
            .Concat(new[] { Menu("m_toolbar"), (s, w) => { opened.Add(w.ClassName().Value); s.Click(Find(s, w, "cb_2")); },
                Menu("m_exit"), (s, w) => opened.Add(App.w_main_base.GetActiveSheet().ClassName().Value), Menu("m_quit") });
        var host = program.Run(steps);
        Assert.Equal(sheets.Values.Concat(new[] { "w_toolbars", "w_tabtest" }), opened);
        Assert.Null(host.OpenAtEnd);
    }
}
