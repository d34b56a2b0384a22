/*
 * Opens a filter, sort or find window on a DataWindow, choosing the window by a keyword string.
 * The window receives the DataWindow as its parameter and works on it directly. f_filsort handles
 * only "filter" and "sort", while gf_filsort also handles "find". Any other keyword, including an
 * empty string, opens nothing.
 */
using Sybase.PowerBuilder;
using PBDataWindow = Sybase.PowerBuilder.Web.PBDataWindow;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;
using computer;

[PBGroupAttribute( "gf_filsort", PBGroupType.PBFunction, @"c:\311\filter.pbl", null )]
public  class c__gf_filsort : PBFunction_Object {
    [PBFunctionAttribute( "f_filsort", new string[] { "datawindow", "string" }, 0, PBFunctionType.LocalFunction )]
    public static void f_filsort ( PBDataWindow adw_dw, PBString as_parm ) 
#region f_filsort
    {
        #region ' 实现代码段 '
        if ( as_parm == (PBString)"filter" )
        {
            // Each window is held in a field on the current application and passed by ref, so
            // OpenWithParm stores the opened window in that field.
            PBSystemFunctions.OpenWithParm<c__w_dwfilter>( ref c__computer.GetCurrentApplication().w_dwfilter, (PBPowerObject)adw_dw );
        }
        else if ( as_parm == (PBString)"sort" )
        {
            PBSystemFunctions.OpenWithParm<c__w_dwsort>( ref c__computer.GetCurrentApplication().w_dwsort, (PBPowerObject)adw_dw );
        }
        #endregion

    }
    #endregion

    /// <summary>
    /// This uses the same dispatch as f_filsort with an added "find" branch. Callers that need the
    /// find window must use this function rather than f_filsort.
    /// </summary>
    [PBFunctionAttribute( "gf_filsort", new string[] { "datawindow", "string" }, 0, PBFunctionType.LocalFunction )]
    public static void gf_filsort ( PBDataWindow adw_dw, PBString as_parm ) 
#region gf_filsort
    {
        #region ' 实现代码段 '
        if ( as_parm == (PBString)"filter" )
        {
            PBSystemFunctions.OpenWithParm<c__w_dwfilter>( ref c__computer.GetCurrentApplication().w_dwfilter, (PBPowerObject)adw_dw );
        }
        else if ( as_parm == (PBString)"sort" )
        {
            PBSystemFunctions.OpenWithParm<c__w_dwsort>( ref c__computer.GetCurrentApplication().w_dwsort, (PBPowerObject)adw_dw );
        }
        else if ( as_parm == (PBString)"find" )
        {
            PBSystemFunctions.OpenWithParm<c__w_dwfind>( ref c__computer.GetCurrentApplication().w_dwfind, (PBPowerObject)adw_dw );
        }
        #endregion

    }
    #endregion
}
