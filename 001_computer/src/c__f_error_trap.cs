/*
 * Opens the error-trap window with the given transaction as its parameter, and returns 1 whatever
 * happens in that window.
 */
using Sybase.PowerBuilder;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroupAttribute( "f_error_trap", PBGroupType.PBFunction, @"c:\311\error.pbl", null )]
public  class c__f_error_trap : PBFunction_Object
{
        [PBFunctionAttribute( "f_error_trap", new string[] { "ref transaction" }, 0, PBFunctionType.LocalFunction )]
	public static PBInt f_error_trap<T0>( ref T0 asql_ ) where T0 : PBTransaction 
	#region f_error_trap
	{
		#region 实现代码段
		PBSystemFunctions.OpenWithParm<c__w_error_trap>( ref c__computer.GetCurrentApplication().w_error_trap, (PBPowerObject)asql_ );
		return 1;
		#endregion

	}
	#endregion
}
