/*
 * Two empty page subclasses that take all behaviour from the PowerBuilder open-file and
 * upload-file pages.
 */
using Sybase;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
namespace PBWebApp {
    public class PBOpenFilePage : OpenFilePage {
    }
}

namespace PBWebApp {
    public class PBUploadFilePage : UploadFilePage {
    }
}
