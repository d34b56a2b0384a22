using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;

// The program's own functions, run on the runtime stand-in.
public class DbPassTests
{
    // SYSTEMINFO.LOGPASS is 3-digit groups plus one last character; each group + key (all 0) mod 256.
    [Theory]
    [InlineData("256300255Q", "000044255Q")]
    [InlineData("12345", "1235")]
    public void f_get_dbpass_new_decodes_the_groups_and_keeps_the_last_char(string stored, string expected)
    {
        PBString s = new PBString(stored);
        Assert.Equal(expected, (string)c__f_get_dbpass_new.f_get_dbpass_new(ref s));
    }
}

public class FrameMenuTests
{
    // The frame w_main_base builds its menu m_gift_main, which the sheets reach as app.m_gift_main.
    static c__computer OpenFrame()
    {
        PBSession.CreateSession(typeof(c__computer));
        c__computer app = c__computer.GetCurrentApplication();
        app.create();
        Sybase.PowerBuilder.Web.PBSystemFunctions.Open<c__w_main_base>(ref app.w_main_base);
        return app;
    }

    static string Shown(c__m_gift_main m) =>
        string.Join(",", typeof(c__m_gift_main.c__m_operate).GetFields()
            .Where(f => (bool)((PBMenu)f.GetValue(m.m_operate)).ToolbarItemVisible).Select(f => f.Name));

    [Fact]
    public void a_sheet_shows_the_toolbar_items_of_its_codes_on_its_own_menu()
    {
        c__computer app = OpenFrame();
        Assert.IsType<c__m_gift_main>(app.w_main_base.MenuID);
        Sybase.PowerBuilder.Web.PBSystemFunctions.OpenSheet<c__w_vdgddetl_sub>(ref app.w_vdgddetl_sub, app.w_main_base);
        Assert.Same(app.w_vdgddetl_sub.MenuID, app.m_gift_main);
        Assert.Equal("m_refresh,m_filter,m_modify", Shown(app.m_gift_main));
    }
}
