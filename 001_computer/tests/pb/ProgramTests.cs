using System.Linq;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using Xunit;

// The program's own functions, run on the runtime stand-in.
public class DbPassTests
{
    // P1: SYSTEMINFO.LOGPASS is 3-digit groups plus one last character; each group + key (all 0) mod 256.
    [Theory]
    [InlineData("065066067Z", "065066067Z")]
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
    // P3: the frame w_main_base builds its menu m_gift_main, which the sheets reach as app.m_gift_main.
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

    [Theory]
    [InlineData("sx", "m_refresh")]
    [InlineData("sx,gl,qr,px,dc", "m_refresh,m_filter,m_confirm,m_sort,m_datasave")]
    [InlineData("sx,xg,gl", "m_refresh,m_filter,m_modify")]
    [InlineData("sx,dc,dy", "m_refresh,m_print,m_datasave")]
    [InlineData("tc", "m_exit")]
    public void mf_toolbar_shows_the_items_of_the_codes_and_hides_the_others(string codes, string shown)
    {
        c__computer app = OpenFrame();
        Assert.IsType<c__m_gift_main>(app.w_main_base.MenuID);
        app.m_gift_main.mf_toolbar(new PBString("sx,gl,qr,px,dc,dy,xg,tc"));
        app.m_gift_main.mf_toolbar(new PBString(codes));
        Assert.Equal(shown, Shown(app.m_gift_main));
    }

    [Fact]
    public void a_sheet_menu_leaves_the_frame_menu_global_alone()
    {
        c__computer app = OpenFrame();
        c__m_gift_main frame = app.m_gift_main;
        Assert.Same(app.w_main_base.MenuID, frame);
        object op = PBSession.CurrentSession.CreateInstance(typeof(c__m_gift_operator));
        Assert.Same(frame, app.m_gift_main);
        Assert.Same(op, app.m_gift_operator);
    }
}
