/*
 * Loads score rows from a fixed text file into a DataWindow, checks each row's card number, and on
 * confirmation adds each row's score to the database. The import button clears dw_1 and refills it
 * from c:\aa.txt. The confirm button then reads dw_1 row by row and writes to SPCVIPSCORE,
 * VIPSPCLOG and NORMVIPSCORE, committing after each row. The buttons share state only through the
 * parent window's fields dw_1, sle_1 and sle_2, which they reach by casting Parent. The create
 * event must build the child controls before any handler can use them, and destroy releases them
 * through the current session.
 */
using System;
using System.ComponentModel;
using System.Data;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;

namespace computer
{
    #region Window - w_vipspcadd

    [PBFieldInfoCollection(new object[] {"Width",3031,typeof(PBInt), "Height",1844,typeof(PBInt), "TitleBar",true,typeof(PBBoolean), "Title","Untitled",typeof(PBString), "ControlMenu",true,typeof(PBBoolean), "MinBox",true,typeof(PBBoolean), "BackColor",67108864,typeof(PBLong), "Icon","AppIcon!",typeof(PBString), "Center",true,typeof(PBBoolean)})]
    [PBGroup("w_vipspcadd",PBGroupType.Window,"c:\\311\\311.pbl",null)]
    public partial class c__w_vipspcadd : Sybase.PowerBuilder.Web.PBWindow
    {
        #region Constructor

        // Child control fields start as null and are filled by create; handlers that cast Parent
        // and use them rely on create having run.
        public c__st_2 st_2=null;

        public c__cb_2 cb_2=null;

        public c__cb_1 cb_1=null;

        public c__sle_2 sle_2=null;

        public c__st_1 st_1=null;

        public c__sle_1 sle_1=null;

        // Holds the imported rows that both buttons read by the column names vipcardno and score.
        public c__dw_1 dw_1=null;

        public c__w_vipspcadd()
        {
            _init();
        }
        #endregion

        #region Event mappings

        // Runs when the window opens and passes dw_1 to a shared helper; the handler always
        // returns 0.
        [PBEvent("open")]
        [PBEventToken(PBEventTokens.pbm_open)]
        public override Sybase.PowerBuilder.PBLong open()
        {
            //Set current row.
            c__uf_setcurrow.uf_setcurrow(dw_1);
            return new PBLong(0);
        }


        [PBEvent("create")]
        public override void create()
        {
            // Each control is made through CreateInstance with this window as owner, so its Parent
            // cast back to c__w_vipspcadd in the button handlers resolves to this window.
            this.st_2=(c__st_2)CreateInstance(this,"c__st_2");
            this.cb_2=(c__cb_2)CreateInstance(this,"c__cb_2");
            this.cb_1=(c__cb_1)CreateInstance(this,"c__cb_1");
            this.sle_2=(c__sle_2)CreateInstance(this,"c__sle_2");
            this.st_1=(c__st_1)CreateInstance(this,"c__st_1");
            this.sle_1=(c__sle_1)CreateInstance(this,"c__sle_1");
            this.dw_1=(c__dw_1)CreateInstance(this,"c__dw_1");
            // Registers all seven controls as the window's Control array with bounds 1 to 7; the
            // order here matches the order of the field assignments above.
            Control.AssignFrom(new PBBoundedArray(typeof(PBDragObject),new Sybase.PowerBuilder.PBArray.ArrayBounds(new int[] {1,7}),new PBDragObject[] { st_2, cb_2, cb_1, sle_2, st_1, sle_1, dw_1}));
        }

        // Releases each child control through the current session, the counterpart to the
        // instances made in create.
        [PBEvent("destroy")]
        public override void destroy()
        {
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_2);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_2);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.cb_1);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sle_2);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.st_1);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.sle_1);
            ((IPBSession)Sybase.PowerBuilder.Web.PBSession.CurrentSession).DestroyObject(this.dw_1);
        }

        #endregion

        #region Child Class
        
        #region c__st_2 class

        // Static label whose text names the import path c:\aa.txt, the same path the import and
        // confirm buttons use.
        [PBFieldInfoCollection(new object[] {"X",1623,typeof(PBInt), "Y",1616,typeof(PBInt), "Width",603,typeof(PBInt), "Height",76,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "TextColor",134217856,typeof(PBLong), "BackColor",67108864,typeof(PBLong), "Text","导入文件c:\\aa.txt",typeof(PBString), "FocusRectangle",false,typeof(PBBoolean)})]
        public class c__st_2 : Sybase.PowerBuilder.Web.PBStaticText
        {
            private void _init()
            {
                this.X=(PBInt)1623;
                this.Y=(PBInt)1616;
                this.Width=(PBInt)603;
                this.Height=(PBInt)76;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.TextColor=(PBLong)134217856;
                this.BackColor=(PBLong)67108864;
                this.Text=(PBString)"导入文件c:\\aa.txt";
                this.FocusRectangle=(PBBoolean)false;
                this.ID="st_2";
                // Called last so the framework sees the properties set above.
                OnInitialUpdate();
            }

            public c__st_2()
            {
                _init();
            }
        }
        #endregion

        #region c__cb_2 class

        // Confirm button: its clicked handler writes every row in dw_1 to the database.
        [PBFieldInfoCollection(new object[] {"X",2263,typeof(PBInt), "Y",1476,typeof(PBInt), "Width",457,typeof(PBInt), "Height",120,typeof(PBInt), "TabOrder",30,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "Text","确定",typeof(PBString), "FlatStyle",true,typeof(PBBoolean)})]
        public class c__cb_2 : Sybase.PowerBuilder.Web.PBCommandButton
        {
            [PBEventToken(PBEventTokens.pbm_bnclicked)]
            [PBEvent("clicked")]
            public override Sybase.PowerBuilder.PBLong clicked()
            {
                // The locals start at their PowerBuilder default values; ll_CurDate and
                // li_RecordCount are overwritten from each row's queries before they are used.
                PBInt li_Answer=PBInt.DefaultValue;
                PBString ls_msg=PBString.DefaultValue;
                PBString ls_subno=PBString.DefaultValue;
                PBDouble ld_score=PBDouble.DefaultValue;
                PBLong ll_CurDate=PBLong.DefaultValue;
                // li is the counter for both loops and is read again after the second loop to tell
                // whether that loop ended early.
                PBInt li=PBInt.DefaultValue;
                PBInt li_RecordCount=PBInt.DefaultValue;
                // These one-element arrays receive the output columns of the embedded SELECT
                // statements.
                IPBValue[] lv_WorkDate;
                IPBValue[] lv_RecordCount;

                // Asks the user to confirm that these points have not been added already. Button 2
                // (No) is the default, and a No answer returns 2, which ends the handler before
                // anything is read or written.
                if ((bool)((li_Answer=Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox((PBString)"提示",(PBString)"请仔细核对此次分是否已加过!\r\n 不要加重复了!!!是否继续??",new PBIconValue(PBIcon.Question),new PBButtonValue(PBButton.YesNo),(PBInt)2))==(PBInt)2))
                {
                    return (PBLong)(0);
                }
                // First pass validates every row before any database work, so one bad card number
                // anywhere means no row is written.
                for(li=(PBInt)1; (bool)(li <= (PBInt)((c__w_vipspcadd)Parent).dw_1.RowCount()); li+=(PBInt)(short)(1))
                {
                    // Mid is 1-based, so this takes characters 6 to 8; for a card "12345311xx" it
                    // yields "311". A card shorter than six characters yields an empty string and
                    // fails the check.
                    ls_subno=Sybase.PowerBuilder.PBSystemFunctions.Mid(((c__w_vipspcadd)Parent).dw_1.GetItemString((PBLong)li,(PBString)"vipcardno"),(PBLong)(6),(PBLong)(3));
                    if ((bool)(ls_subno!=(PBString)"311"))
                    {
                        // Reports the first failing row number, for example row 4, and stops
                        // without touching the database.
                        Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox((PBString)"提示",(PBString)"第"+Sybase.PowerBuilder.PBSystemFunctions.String((PBAny)li)+(PBString)"行的卡号无效");
                        return (PBLong)(0);
                    }
                }
                // Second pass processes each row in order, and each row is committed on its own
                // when all its statements succeed.
                for(li=(PBInt)1; (bool)(li <= (PBInt)((c__w_vipspcadd)Parent).dw_1.RowCount()); li+=(PBInt)(short)(1))
                {
                    ls_msg=((c__w_vipspcadd)Parent).dw_1.GetItemString((PBLong)li,(PBString)"vipcardno");
                    // The score is read as a decimal and held as a double for binding into the
                    // statements below.
                    ld_score=(PBDouble)((c__w_vipspcadd)Parent).dw_1.GetItemDecimal((PBLong)li,(PBString)"score");
                    // Wraps the variable in an array so the SELECT can write its result; the value
                    // is read back into ll_CurDate on the next line.
                    lv_WorkDate=new IPBValue[]{ll_CurDate};
                    // Reads WORKDATE from WKDATEDEF as a long. This is run again for every row, so
                    // all writes for a row use the work date current at that moment.
                    Sybase.PowerBuilder.DB.PBSQL.Select(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new Sybase.PowerBuilder.DB.DBStatement(new string[]{"select WORKDATE  from WKDATEDEF    "},(IPBValue[])null),new Sybase.PowerBuilder.DB.DBOutputVarInfo[]{new Sybase.PowerBuilder.DB.DBOutputVarInfo(false)}),(IPBValue[])null,lv_WorkDate,new PBDataType[]{PBDataType.Long},c__computer.GetCurrentApplication().front);
                    ll_CurDate=(PBLong)lv_WorkDate[0];
                    lv_RecordCount=new IPBValue[]{li_RecordCount};
                    // The string pieces are joined with the bound values ls_msg and ll_CurDate
                    // between them, counting SPCVIPSCORE rows for this card with set '03' on the
                    // current work date.
                    Sybase.PowerBuilder.DB.PBSQL.Select(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new Sybase.PowerBuilder.DB.DBStatement(new string[]{"select count (*) from SPCVIPSCORE    WHERE (SPCVIPSCORE.VIPCARDNO = ",")AND    (SPCVIPSCORE.VIPSETNO ='03')AND    (SPCVIPSCORE.WORKDATE = ",")   "},new IPBValue[]{ls_msg,ll_CurDate}),new Sybase.PowerBuilder.DB.DBOutputVarInfo[]{new Sybase.PowerBuilder.DB.DBOutputVarInfo(false)}),new IPBValue[]{ls_msg,ll_CurDate},lv_RecordCount,new PBDataType[]{PBDataType.Int},c__computer.GetCurrentApplication().front);
                    li_RecordCount=(PBInt)lv_RecordCount[0];
                    // The count decides between insert and update. If the same card appears twice
                    // in the file on the same date, the first row inserts and the second row adds
                    // to that row's NORSCORE.
                    if ((bool)(li_RecordCount==(PBInt)0))
                    {
                        // Creates the row with NORSCORE set to the score and CONSMNY and CURMNY
                        // set to 0.
                        Sybase.PowerBuilder.DB.PBSQL.Insert(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new string[]{"insert INTO SPCVIPSCORE    (VIPCARDNO,   VIPSETNO,   WORKDATE,   CONSMNY,   NORSCORE,   CURMNY)VALUES    (",",  '03',   ",",   0,   ",",   0)   "},new IPBValue[]{ls_msg,ll_CurDate,ld_score}),new IPBValue[]{ls_msg,ll_CurDate,ld_score},c__computer.GetCurrentApplication().front);
                    }
                    else
                    {
                        // Adds the score to the existing NORSCORE rather than replacing it.
                        Sybase.PowerBuilder.DB.PBSQL.Update(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new string[]{"update SPCVIPSCORE    SET NORSCORE = NORSCORE + ","    WHERE (SPCVIPSCORE.VIPCARDNO = ",")   AND (SPCVIPSCORE.VIPSETNO ='03')   AND (SPCVIPSCORE.WORKDATE = ",")   "},new IPBValue[]{ld_score,ls_msg,ll_CurDate}),new IPBValue[]{ld_score,ls_msg,ll_CurDate},c__computer.GetCurrentApplication().front);
                    }
                    // A nonzero SQLCode from the insert or update leaves the loop with li still
                    // pointing at the failing row, which the check after the loop relies on.
                    if ((bool)(c__computer.GetCurrentApplication().front.SQLCode!=(PBLong)0))
                    {
                        break;
                    }
                    // Logs the addition with the reason text from sle_1 and the operator text from
                    // sle_2. OPRTDATE is filled by the database's getdate().
                    Sybase.PowerBuilder.DB.PBSQL.Insert(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new string[]{"insert INTO VIPSPCLOG    (VIPCARDNO,   WORKDATE,   ADDSCORE,   REASONNAME,   OPRTNAME,   OPRTDATE)   VALUES (   ",",   ",",   ",",   ",",   ",",   getdate ())   "},new IPBValue[]{ls_msg,ll_CurDate,ld_score,((c__w_vipspcadd)Parent).sle_1.Text,((c__w_vipspcadd)Parent).sle_2.Text}),new IPBValue[]{ls_msg,ll_CurDate,ld_score,((c__w_vipspcadd)Parent).sle_1.Text,((c__w_vipspcadd)Parent).sle_2.Text},c__computer.GetCurrentApplication().front);
                    if ((bool)(c__computer.GetCurrentApplication().front.SQLCode!=(PBLong)0))
                    {
                        break;
                    }
                    // Adds the same score to the card's running total in NORMVIPSCORE.
                    Sybase.PowerBuilder.DB.PBSQL.Update(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,new Sybase.PowerBuilder.DB.DBStatement(new string[]{"update NORMVIPSCORE    SET SCORE = SCORE + ","    WHERE NORMVIPSCORE.VIPCARDNO = ","    "},new IPBValue[]{ld_score,ls_msg}),new IPBValue[]{ld_score,ls_msg},c__computer.GetCurrentApplication().front);
                    if ((bool)(c__computer.GetCurrentApplication().front.SQLCode==(PBLong)0))
                    {
                        // Committing per row means earlier rows stay saved if a later one fails.
                        // For example, with 5 rows and a failure at row 3's log insert, rows 1 and
                        // 2 stay committed and only row 3's uncommitted changes are rolled back
                        // below.
                        Sybase.PowerBuilder.DB.PBSQL.Commit(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,c__computer.GetCurrentApplication().front);
                    }
                    else
                    {
                        break;
                    }
                }
                // A full run leaves li at RowCount plus 1, so li being within range means a break
                // happened. With 3 rows and a failure at row 2, li is 2, which is at most 3, so
                // the error path runs.
                if ((bool)(li <= (PBInt)((c__w_vipspcadd)Parent).dw_1.RowCount()))
                {
                    // The message includes the failing row number and the transaction's SQLErrText
                    // from the failed statement.
                    Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox((PBString)"错误",(PBString)"第"+Sybase.PowerBuilder.PBSystemFunctions.String((PBAny)li)+(PBString)"行加分失败:"+c__computer.GetCurrentApplication().front.SQLErrText,new PBIconValue(PBIcon.StopSign));
                    // Rolls back only the failing row's uncommitted statements, because earlier
                    // rows were already committed.
                    Sybase.PowerBuilder.DB.PBSQL.Rollback(((PBSessionBase)Sybase.PowerBuilder.Web.PBSession.CurrentSession).rtthis,c__computer.GetCurrentApplication().front);
                    return (PBLong)(0);
                }
                // This is also reached when dw_1 has no rows, since both loops then skip and li is
                // 1, which is greater than 0.
                Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox((PBString)"提示",(PBString)"加分完成!");
                // The import file is deleted only after every row has succeeded; on the error path
                // it is left in place.
                Sybase.PowerBuilder.Web.PBSystemFunctions.FileDelete((PBString)"c:\\aa.txt");
                return (PBLong)(0);
            }

            private void _init()
            {
                this.X=(PBInt)2263;
                this.Y=(PBInt)1476;
                this.Width=(PBInt)457;
                this.Height=(PBInt)120;
                this.TabOrder=(PBInt)30;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.Text=(PBString)"确定";
                this.FlatStyle=(PBBoolean)true;
                this.ID="cb_2";
                // Wires the clicked override to the button's click event; without this line the
                // handler would not run.
                this.ClickedEvent+=new PBM_EventHandler(this.clicked);
                OnInitialUpdate();
            }

            public c__cb_2()
            {
                _init();
            }
        }
        #endregion

        #region c__cb_1 class

        // Import button: its handler loads the file into dw_1 and checks card numbers.
        [PBFieldInfoCollection(new object[] {"X",1769,typeof(PBInt), "Y",1472,typeof(PBInt), "Width",457,typeof(PBInt), "Height",124,typeof(PBInt), "TabOrder",30,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "Text","导入...",typeof(PBString), "FlatStyle",true,typeof(PBBoolean)})]
        public class c__cb_1 : Sybase.PowerBuilder.Web.PBCommandButton
        {
            // Clears dw_1 before importing so rows from an earlier import are not kept and added
            // twice. It then applies the same check on characters 6 to 8 as the confirm button.
            [PBEvent("clicked")]
            [PBEventToken(PBEventTokens.pbm_bnclicked)]
            public override Sybase.PowerBuilder.PBLong clicked()
            {
                PBString ls_subno=PBString.DefaultValue;
                PBInt li=PBInt.DefaultValue;

                ((c__w_vipspcadd)Parent).dw_1.Reset();
                ((c__w_vipspcadd)Parent).dw_1.ImportFile((PBString)"c:\\aa.txt",new PBAny[0]);
                // The check here only warns. Rows stay loaded even if one is invalid, and the
                // confirm button repeats the check before writing.
                for(li=(PBInt)1; (bool)(li <= (PBInt)((c__w_vipspcadd)Parent).dw_1.RowCount()); li+=(PBInt)(short)(1))
                {
                    // This uses the same Mid(…,6,3) rule as the confirm button, so both buttons
                    // accept the same card numbers.
                    ls_subno=Sybase.PowerBuilder.PBSystemFunctions.Mid(((c__w_vipspcadd)Parent).dw_1.GetItemString((PBLong)li,(PBString)"vipcardno"),(PBLong)(6),(PBLong)(3));
                    if ((bool)(ls_subno!=(PBString)"311"))
                    {
                        // Stops at the first invalid row; rows after it are not checked here.
                        Sybase.PowerBuilder.Web.PBSystemFunctions.MessageBox((PBString)"提示",(PBString)"第"+Sybase.PowerBuilder.PBSystemFunctions.String((PBAny)li)+(PBString)"行的卡号无效");
                        return (PBLong)(0);
                    }
                }
                // Returns 0 whether or not the file imported any rows.
                return (PBLong)(0);
            }

            private void _init()
            {
                this.X=(PBInt)1769;
                this.Y=(PBInt)1472;
                this.Width=(PBInt)457;
                this.Height=(PBInt)124;
                this.TabOrder=(PBInt)30;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.Text=(PBString)"导入...";
                this.FlatStyle=(PBBoolean)true;
                this.ID="cb_1";
                // Event wiring works the same way as on the confirm button; without it clicks
                // would do nothing.
                this.ClickedEvent+=new PBM_EventHandler(this.clicked);
                OnInitialUpdate();
            }

            public c__cb_1()
            {
                _init();
            }
        }
        #endregion

        #region c__sle_2 class

        // Editable field whose text is bound into each log row as OPRTNAME. It has a preset
        // default value.
        [PBFieldInfoCollection(new object[] {"X",946,typeof(PBInt), "Y",1468,typeof(PBInt), "Width",293,typeof(PBInt), "Height",112,typeof(PBInt), "TabOrder",30,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "TextColor",33554432,typeof(PBLong), "Text","张三",typeof(PBString)})]
        public class c__sle_2 : Sybase.PowerBuilder.Web.PBSingleLineEdit
        {
            private void _init()
            {
                this.X=(PBInt)946;
                this.Y=(PBInt)1468;
                this.Width=(PBInt)293;
                this.Height=(PBInt)112;
                this.TabOrder=(PBInt)30;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.TextColor=(PBLong)33554432;
                // This default is saved in the log as the operator unless the user changes the
                // field before confirming.
                this.Text=(PBString)"张三";
                this.BorderStyle=new PBBorderStyleValue(PBBorderStyle.Lowered);
                this.ID="sle_2";
                OnInitialUpdate();
            }

            public c__sle_2()
            {
                _init();
            }
        }
        #endregion

        #region c__st_1 class

        // Label placed beside sle_2.
        [PBFieldInfoCollection(new object[] {"X",677,typeof(PBInt), "Y",1484,typeof(PBInt), "Width",297,typeof(PBInt), "Height",76,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "TextColor",33554432,typeof(PBLong), "BackColor",67108864,typeof(PBLong), "Text","加分人:",typeof(PBString), "FocusRectangle",false,typeof(PBBoolean)})]
        public class c__st_1 : Sybase.PowerBuilder.Web.PBStaticText
        {
            private void _init()
            {
                this.X=(PBInt)677;
                this.Y=(PBInt)1484;
                this.Width=(PBInt)297;
                this.Height=(PBInt)76;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.TextColor=(PBLong)33554432;
                this.BackColor=(PBLong)67108864;
                this.Text=(PBString)"加分人:";
                this.FocusRectangle=(PBBoolean)false;
                this.ID="st_1";
                OnInitialUpdate();
            }

            public c__st_1()
            {
                _init();
            }
        }
        #endregion

        #region c__sle_1 class

        // Read-only field whose text is bound into each log row as REASONNAME.
        [PBFieldInfoCollection(new object[] {"X",9,typeof(PBInt), "Y",1476,typeof(PBInt), "Width",640,typeof(PBInt), "Height",104,typeof(PBInt), "TabOrder",20,typeof(PBInt), "TextSize",-12,typeof(PBInt), "Weight",400,typeof(PBInt), "FaceName","Tahoma",typeof(PBString), "TextColor",33554432,typeof(PBLong), "Text","促销加赠积分",typeof(PBString), "DisplayOnly",true,typeof(PBBoolean)})]
        public class c__sle_1 : Sybase.PowerBuilder.Web.PBSingleLineEdit
        {
            private void _init()
            {
                this.X=(PBInt)9;
                this.Y=(PBInt)1476;
                this.Width=(PBInt)640;
                this.Height=(PBInt)104;
                this.TabOrder=(PBInt)20;
                this.TextSize=(PBInt)(-12);
                this.Weight=(PBInt)400;
                this.FontCharSet=new PBFontCharSetValue(PBFontCharSet.ANSI);
                this.FontPitch=new PBFontPitchValue(PBFontPitch.Variable);
                this.FontFamily=new PBFontFamilyValue(PBFontFamily.Swiss);
                this.FaceName=(PBString)"Tahoma";
                this.TextColor=(PBLong)33554432;
                this.Text=(PBString)"促销加赠积分";
                // DisplayOnly keeps the reason fixed at its preset text, so every log row gets the
                // same REASONNAME.
                this.DisplayOnly=(PBBoolean)true;
                this.BorderStyle=new PBBorderStyleValue(PBBorderStyle.Lowered);
                this.ID="sle_1";
                OnInitialUpdate();
            }

            public c__sle_1()
            {
                _init();
            }
        }
        #endregion

        #region c__dw_1 class

        // Grid that holds the imported rows. Its columns come from the DataObject set below.
        [PBFieldInfoCollection(new object[] {"Width",3013,typeof(PBInt), "Height",1460,typeof(PBInt), "TabOrder",10,typeof(PBInt), "Title","none",typeof(PBString), "DataObject","dw_vipspcadd",typeof(PBString), "HScrollBar",true,typeof(PBBoolean), "VScrollBar",true,typeof(PBBoolean), "Border",false,typeof(PBBoolean), "LiveScroll",true,typeof(PBBoolean)})]
        public class c__dw_1 : Sybase.PowerBuilder.Web.PBDataWindow
        {
            private void _init()
            {
                this.Width=(PBInt)3013;
                this.Height=(PBInt)1460;
                this.TabOrder=(PBInt)10;
                this.Title=(PBString)"none";
                // The dw_vipspcadd definition must supply the vipcardno string column and the
                // score decimal column that both handlers read.
                this.DataObject=(PBString)"dw_vipspcadd";
                this.HScrollBar=(PBBoolean)true;
                this.VScrollBar=(PBBoolean)true;
                this.Border=(PBBoolean)false;
                this.LiveScroll=(PBBoolean)true;
                this.ID="dw_1";
                OnInitialUpdate();
            }

            public c__dw_1()
            {
                _init();
            }
        }
        #endregion
        #endregion
    }
    #endregion
}
