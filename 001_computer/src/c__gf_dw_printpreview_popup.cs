/*
 * Opens the popup print-preview window with the given DataWindow as its parameter. Unlike
 * gf_dw_printpreview, it reads no value back from the application message and returns nothing.
 */
using Sybase.PowerBuilder;
using PBDataWindow = Sybase.PowerBuilder.Web.PBDataWindow;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroupAttribute( "gf_dw_printpreview_popup", PBGroupType.PBFunction, @"c:\311\printview.pbl", null )]
public  class c__gf_dw_printpreview_popup : PBFunction_Object {
    [PBFunctionAttribute( "gf_dw_printpreview_popup", new string[] { "datawindow" }, 0, PBFunctionType.LocalFunction )]
    public static void gf_dw_printpreview_popup ( PBDataWindow adw_data ) 
#region gf_dw_printpreview_popup
    {
        #region 实现代码段
        PBSystemFunctions.OpenWithParm<c__w_dw_print_preview_popup>( ref c__computer.GetCurrentApplication().w_dw_print_preview_popup, (PBPowerObject)adw_data );
        #endregion

    }
    #endregion
}
