/*
 * Provides the ASP.NET entry page for the web-deployed PowerBuilder application. The base page
 * prepares the c__computer session and exposes the placeholder that windows render into. The
 * derived page turns on AJAX mode and exposes its top update panel.
 */
using System.Web.UI;
using System.Web.UI.WebControls;
namespace PBWebApp
{
    using Sybase.PowerBuilder;
    using Sybase.PowerBuilder.Web;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;

    public class _Default_Sy : PBMainPage
    {
        public PlaceHolder mainWindow;

        protected override PBSession CreateSession()
        {
            // InitSession sets the library list and main assembly, so it runs before CreateSession
            // builds the session from c__computer.
            c__computer.InitSession();
            return PBSession.CreateSession(typeof(c__computer));
        }

        public override PlaceHolder GetPlaceHolder()
        {
            return this.mainWindow;
        }
    }
}

namespace PBWebApp
{
    using Sybase.PowerBuilder;
    using Sybase.PowerBuilder.Web;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;

    public class _Default : _Default_Sy
    {
        public UpdatePanel upTop;

        protected override bool IsAjaxPage()
        {
            return true;
        }

        public override UpdatePanel GetTopUpdatePanel()
        {
            return this.upTop;
        }
    }
}
