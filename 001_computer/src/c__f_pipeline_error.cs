/*
 * Shows a message box for a data pipeline error, choosing the text from its negative error number
 * and appending the number itself. A value of 1 shows nothing. Every other value, whether it has
 * text or not, produces a box, so the caller can pass the pipeline's return code straight in.
 */
using System;
using Sybase.PowerBuilder;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroupAttribute( "f_pipeline_error", PBGroupType.PBFunction, @"c:\311\error.pbl", null )]
public  class c__f_pipeline_error : PBFunction_Object
{
	[PBFunctionAttribute( "f_pipeline_error", new string[] { "integer" }, 0, PBFunctionType.LocalFunction )]
	public static void f_pipeline_error ( PBInt ai_error_no ) 
	#region f_pipeline_error
	{
		#region 局部变量定义
		PBString ls_message = PBString.DefaultValue;
		#endregion

		#region 实现代码段
		// Each recognised code from -1 to -18 picks its own text; -11 and -14 have no branch and
		// fall through like unknown codes.
		if ( ai_error_no == (PBInt)( -1 ) )
		{
			ls_message = (PBString)"数据管道打开失败!";
		}
		else if ( ai_error_no == (PBInt)( -2 ) )
		{
			ls_message = (PBString)"列太多!";
		}
		else if ( ai_error_no == (PBInt)( -3 ) )
		{
			ls_message = (PBString)"目标表已经存在!";
		}
		else if ( ai_error_no == (PBInt)( -4 ) )
		{
			ls_message = (PBString)"源表不存在!";
		}
		else if ( ai_error_no == (PBInt)( -5 ) )
		{
			ls_message = (PBString)"连接错误!";
		}
		else if ( ai_error_no == (PBInt)( -6 ) )
		{
			ls_message = (PBString)"错误的检索变元!";
		}
		else if ( ai_error_no == (PBInt)( -7 ) )
		{
			ls_message = (PBString)"列不匹配!";
		}
		else if ( ai_error_no == (PBInt)( -8 ) )
		{
			ls_message = (PBString)"源数据库中有致命的SQL错误!";
		}
		else if ( ai_error_no == (PBInt)( -9 ) )
		{
			ls_message = (PBString)"目数据库标中有致命的SQL错误!";
		}
		else if ( ai_error_no == (PBInt)( -10 ) )
		{
			ls_message = (PBString)"超出了最大的错误数!";
		}
		else if ( ai_error_no == (PBInt)( -12 ) )
		{
			ls_message = (PBString)"表语法错!";
		}
		else if ( ai_error_no == (PBInt)( -13 ) )
		{
			ls_message = (PBString)"没有提供必需的键标!";
		}
		else if ( ai_error_no == (PBInt)( -15 ) )
		{
			ls_message = (PBString)"管道操作已经进行!";
		}
		else if ( ai_error_no == (PBInt)( -16 ) )
		{
			ls_message = (PBString)"源数据库中有错误!";
		}
		else if ( ai_error_no == (PBInt)( -17 ) )
		{
			ls_message = (PBString)"目标数据库中有错误!";
		}
		else if ( ai_error_no == (PBInt)( -18 ) )
		{
			ls_message = (PBString)"目标数据库是只读的!";
		}
		// Any value other than 1 shows the box, including 0, positive numbers and unlisted codes.
		// For those, ls_message keeps its default value, so only the appended error number
		// identifies the problem.
		if ( ai_error_no != (PBInt)1 )
		{
			PBSystemFunctions.MessageBox( (PBString)"数据管道错误", ls_message + (PBString)"  错误号: " + Sybase.PowerBuilder.PBSystemFunctions.String( ai_error_no ) + (PBString)" ." );
		}
		#endregion

	}
	#endregion
}
