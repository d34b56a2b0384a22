using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace PBWebApp
{
    public class Global : WebGlobal {
        ///<summary>
        ///Initializes a new instance of the "Global" class.
        ///</summary>
        public Global() 
	#region Constructor
        {
        }
        #endregion
    }
}
