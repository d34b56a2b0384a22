/*
 * Opens the print-preview window on a DataWindow, passing it as the window's parameter. It then
 * reads the application's message LongParm and returns true only when that value equals 1.
 */
using Sybase.PowerBuilder;
using PBDataWindow = Sybase.PowerBuilder.Web.PBDataWindow;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroupAttribute( "gf_dw_printpreview", PBGroupType.PBFunction, @"c:\311\printview.pbl", null )]
public  class c__gf_dw_printpreview : PBFunction_Object {
    [PBFunctionAttribute( "gf_dw_printpreview", new string[] { "datawindow" }, 0, PBFunctionType.LocalFunction )]
    public static PBBoolean gf_dw_printpreview ( PBDataWindow adw_data ) 
    #region gf_dw_printpreview
    {
        #region ' 局部变量定义 '
        PBInt l_parm = PBInt.DefaultValue;
        #endregion

        #region ' 实现代码段 '
        PBSystemFunctions.OpenWithParm<c__w_dw_print_preview>( ref c__computer.GetCurrentApplication().w_dw_print_preview, (PBPowerObject)adw_data );
        // LongParm is read as soon as OpenWithParm returns and is narrowed to PBInt. Any value
        // other than 1, including 0, makes the function return false.
        l_parm = (PBInt)c__computer.GetCurrentApplication().message.LongParm;
        if ( (PBBoolean)( (PBLong)l_parm == (PBLong)1 ) )
        {
            return (PBBoolean)true;
        }
        else
        {
            return (PBBoolean)false;
        }
        #endregion

    }
    #endregion
}
