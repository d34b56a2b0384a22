/*
 * Maps a database error code reported for a DataWindow to a message box, and for some codes moves
 * the cursor. It returns 1 for the five codes it recognises and 0 for any other code, leaving
 * those to the caller. Only the duplicate-code and missing-code cases touch the DataWindow, using
 * the row passed in.
 */
using System;
using Sybase.PowerBuilder;
using PBDataWindow = Sybase.PowerBuilder.Web.PBDataWindow;
using PBDragObject = Sybase.PowerBuilder.Web.PBDragObject;
using PBSystemFunctions = Sybase.PowerBuilder.Web.PBSystemFunctions;

[PBGroupAttribute( "f_dw_dberror", PBGroupType.PBFunction, @"c:\311\error.pbl", null )]
public  class c__f_dw_dberror : PBFunction_Object
{
	[PBFunctionAttribute( "f_dw_dberror", new string[] { "long", "datawindow", "long" }, 0, PBFunctionType.LocalFunction )]
	public static PBInt f_dw_dberror ( PBLong al_sqldbcode, PBDataWindow adw_dw, PBLong al_row ) 
	#region f_dw_dberror
	{
		#region 实现代码段
		if ( al_sqldbcode == (PBLong)2627 )
		{
			PBSystemFunctions.MessageBox( (PBString)"警告!", (PBString)"对不起，编码重复，请重新录入!", new PBIconValue(PBIcon.StopSign) );
			// Clearing every selection with row 0 first means that only the offending row stays
			// highlighted after the scroll and reselect below.
			adw_dw.SelectRow( (PBLong)0, false );
			adw_dw.ScrollToRow( al_row );
			adw_dw.SelectRow( al_row, true );
			return 1;
		}
		else if ( al_sqldbcode == (PBLong)10005 )
		{
			PBSystemFunctions.MessageBox( (PBString)"提示!", (PBString)"数据库连接失败!" );
			return 1;
		}
		else if ( al_sqldbcode == (PBLong)515 )
		{
			// The row number is built into the message text. Focus then moves to the DataWindow,
			// so the SetRow that follows makes that row the current one.
			PBSystemFunctions.MessageBox( (PBString)"提示:Primary!", (PBString)"第 " + Sybase.PowerBuilder.PBSystemFunctions.String( al_row ) + (PBString)" 行缺少编码!" );
			((PBDragObject)adw_dw).SetFocus();
			adw_dw.SetRow( al_row );
			return 1;
		}
		else if ( al_sqldbcode == (PBLong)10025 )
		{
			PBSystemFunctions.MessageBox( (PBString)"提示!", (PBString)"网络故障，请与数据库管理员联系!" );
			return 1;
		}
		else if ( al_sqldbcode == (PBLong)547 )
		{
			PBSystemFunctions.MessageBox( (PBString)"提示!", (PBString)"此表中的数据已被用，不能被删除!" );
			return 1;
		}
		// Any other code, including 0, reaches here with no message shown.
		return 0;
		#endregion

	}
	#endregion
}
