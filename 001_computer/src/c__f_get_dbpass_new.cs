/*
 * Decodes a digit-encoded password. The input is read as groups of three decimal digits followed
 * by one final character. Each group is shifted by an entry of a 24-element key and wrapped below
 * 256. The shifted groups are joined and the final character is appended unchanged. Key entries
 * repeat every 24 groups.
 */
using System;
using Sybase.PowerBuilder;

[PBGroupAttribute( "f_get_dbpass_new", PBGroupType.PBFunction, @"c:\311\311.pbl", null )]
public  class c__f_get_dbpass_new : PBFunction_Object
{
	[PBFunctionAttribute( "f_get_dbpass_new", new string[] { "ref string" }, 0, PBFunctionType.LocalFunction )]
	public static PBString f_get_dbpass_new ( ref PBString ps_oldpsw ) 
	#region f_get_dbpass_new
	{
		#region ' 局部变量定义 '
		PBLong l_i = PBLong.DefaultValue;
		PBLong l_pos = PBLong.DefaultValue;
		PBLong l_len = PBLong.DefaultValue;
		PBString ps_key = PBString.DefaultValue;
		PBString ps_decryptkey = PBString.DefaultValue;
		PBString l_char = PBString.DefaultValue;
		PBString ls_front = PBString.DefaultValue;
		PBString ls_back = PBString.DefaultValue;
		PBBoundedLongArray key;
		key = new PBBoundedLongArray( new PBArray.ArrayBounds( new int[] { 1, 24 } ) );
		// ll_wm refers to the same array as key, and AssignFrom fills it with the 24 entries from
		// __key_Values.
		PBBoundedLongArray ll_wm = key;
		PBArray.ArrayBounds __key_Bounds = new PBArray.ArrayBounds( new int[] { 1, 24 } );
		PBLong[] __key_Values = { (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0, (PBLong)0 };
		ll_wm.AssignFrom( new PBBoundedLongArray( __key_Bounds, __key_Values ) );
		#endregion

		#region ' 实现代码段 '
		// The last character belongs to no group, so only LenA - 1 characters are split into
		// triples. Any one or two digits left after the last full triple are dropped by the loop
		// bound. An empty input gives -1, so the loop never runs.
		l_len = PBSystemFunctions.LenA( ps_oldpsw ) - (PBLong)1;
		ls_back = PBSystemFunctions.RightA( ps_oldpsw, (PBLong)1 );
		ps_decryptkey = (PBString)"";
		for ( l_pos = (PBLong)1;
			l_pos <= (PBLong)( (PBDouble)l_len / (PBDouble)3 );
			l_pos += (PBLong)1 )
		{
			// Mod gives 0 for the 24th, 48th and later groups, which must map to index 24 because
			// the key array is bounded 1 to 24.
			if ( (PBDouble)PBSystemFunctions.Mod( (PBDouble)l_pos, (PBDouble)24 ) == (PBDouble)0 )
			{
				l_i = (PBLong)24;
			}
			else
			{
				l_i = (PBLong)PBSystemFunctions.Mod( (PBDouble)l_pos, (PBDouble)24 );
			}
			l_char = PBSystemFunctions.MidA( ps_oldpsw, ( l_pos - (PBLong)1 ) * (PBLong)3 + (PBLong)1, (PBLong)3 );
			if ( (PBLong)ll_wm[l_i] + (PBLong)PBSystemFunctions.Integer( l_char ) >= (PBLong)256 )
			{
				// Adding 1000 forces a four-digit number, so characters 2 to 4 give a zero-padded
				// triple. For example, with key entry 10 and group "250": 260 reaches 256, so 1000
				// - 256 + 260 = 1004 and the group becomes "004".
				ls_front = PBSystemFunctions.MidA( PBSystemFunctions.Trim( PBSystemFunctions.String( (PBLong)1000 - (PBLong)256 + (PBLong)ll_wm[l_i] + (PBLong)PBSystemFunctions.Integer( l_char ) ) ), (PBLong)2, (PBLong)3 );
			}
			else
			{
				// Below 256 no wrap is needed: key entry 10 and group "045" give 1000 + 55 = 1055,
				// so the group becomes "055".
				ls_front = PBSystemFunctions.MidA( PBSystemFunctions.Trim( PBSystemFunctions.String( (PBLong)1000 + (PBLong)ll_wm[l_i] + (PBLong)PBSystemFunctions.Integer( l_char ) ) ), (PBLong)2, (PBLong)3 );
			}
			ps_decryptkey += ls_front;
		}
		ps_decryptkey += ls_back;
		return ps_decryptkey;
		#endregion

	}
	#endregion
}
