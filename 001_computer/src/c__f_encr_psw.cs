/*
 * Turns a plain password into its stored form by passing it to the database procedure ENCR_PASSWD.
 * The call runs through the application's front transaction and reads the procedure's output back
 * as a string. The procedure is executed and fetched on the current session, then closed before
 * the value is returned.
 */
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.DB;
using PBSession = Sybase.PowerBuilder.Web.PBSession;

[PBGroupAttribute( "f_encr_psw", PBGroupType.PBFunction, @"c:\311\311.pbl", null )]
public  class c__f_encr_psw : PBFunction_Object
{
    [PBFunctionAttribute( "f_encr_psw", new string[] { "string" }, 0, PBFunctionType.LocalFunction )]
    public static PBString f_encr_psw ( PBString psw ) 
    #region f_encr_psw
    {
        #region ' 局部变量定义 '
        PBString l_return = PBString.DefaultValue;
        DBProc sp = null;
        IPBValue[] l_values;
        #endregion

        #region ' 实现代码段 '
        // The procedure text is split around the @psw placeholder so that psw is bound as the
        // single input value. @encrpsw is the output parameter that the fetches read back.
        sp = new DBProc( "__DBVARPrefix_getpass", new string[] { "execute  ENCR_PASSWD    @psw = ", ",   @encrpsw = null output    " }, new IPBValue[] { psw }, c__computer.GetCurrentApplication().front );
        if ( (object)sp == null )
            sp = new DBProc( "__DBVARPrefix_getpass", new string[] { "execute  ENCR_PASSWD    @psw = ", ",   @encrpsw = null output    " }, new IPBValue[] { psw }, c__computer.GetCurrentApplication().front );
        else
            sp.InputVars = new IPBValue[] { psw };
        PBSQL.Execute( PBSession.CurrentSession.rtthis, sp );
        // Each fetch overwrites l_return, so l_return holds the most recently fetched value at all
        // times.
        while ( c__computer.GetCurrentApplication().front.SQLCode == (PBLong)0 )
        {
            l_values = new IPBValue[] { l_return };
            PBSQL.Fetch( PBSession.CurrentSession.rtthis, sp, new DBStatement( new DBOutputVarInfo[] { new DBOutputVarInfo( false ) }, DBFetchDirection.Next ), new PBDataType[] { PBDataType.String }, l_values );
            l_return = (PBString)l_values[0];
        }
        l_values = new IPBValue[] { l_return };
        PBSQL.Fetch( PBSession.CurrentSession.rtthis, sp, new DBStatement( new DBOutputVarInfo[] { new DBOutputVarInfo( false ) }, DBFetchDirection.Next ), new PBDataType[] { PBDataType.String }, l_values );
        l_return = (PBString)l_values[0];
        // Closing ends the procedure on the front transaction before the fetched string is
        // returned.
        PBSQL.Close( PBSession.CurrentSession.rtthis, sp );
        return l_return;
        #endregion

    }
    #endregion
}
