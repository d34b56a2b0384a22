/*
 * Turns a DataWindow into a current-row highlighter through a run of Describe and Modify calls. It
 * first derives an object name from the first "_t" in the object list and borrows that object's
 * background colour and height, falling back to a fixed colour and the header band height minus
 * 16. It then gives each column, and the base name of every other listed object ending in "_t", a
 * background colour expression keyed on the current row. Finally it creates a rowno computed field
 * in the detail band and an empty rownotxt header text to go with it.
 */
using System;
using Sybase.PowerBuilder;
using Sybase;
[PBGroupAttribute("uf_setcurrow", (PBGroupType)5, "c:\\311\\311.pbl", (System.String)null)]
public class c__uf_setcurrow : PBFunction_Object {
  [PBFunctionAttribute("uf_setcurrow", new string[]{"datawindow"}, (PBModifier)0, (PBFunctionType)4)]
  public static PBInt  uf_setcurrow( Sybase.PowerBuilder.Web.PBDataWindow  argdw ) {
    PBInt                     ai_count = PBInt.DefaultValue;
    PBInt                     li_count = PBInt.DefaultValue;
    PBInt                     li_len = PBInt.DefaultValue;
    PBInt                     li_pos = PBInt.DefaultValue;
    PBInt                     li_start = PBInt.DefaultValue;
    PBInt                     li_startpos = PBInt.DefaultValue;
    PBString                  ls_band = PBString.DefaultValue;
    PBString                  ls_bgcolor = PBString.DefaultValue;
    PBString                  ls_modify = PBString.DefaultValue;
    PBString                  ls_objects = PBString.DefaultValue;
    PBString                  ls_objname = PBString.DefaultValue;
    PBString                  ls_pre_objects = PBString.DefaultValue;
    PBString                  ls_tmp = PBString.DefaultValue;
    PBString                  ls_totxt = PBString.DefaultValue;
    PBString                  ls_uservalue = PBString.DefaultValue;
    PBString                  lsheight = PBString.DefaultValue;
    // The object list is a tab-separated string of names; it is read once through Describe to find
    // the header and again through the Object property into ls_uservalue, which the loops below
    // consume.
    ls_objects = argdw.Describe(new PBString("datawindow.objects"));
    ls_objects = PBSystemFunctions.Trim(ls_objects);
    PBAny tmppbany70 = ((PBExtObject)argdw.Object)[new PBString("datawindow"), PBBoolean.False];
    ls_uservalue = (PBString)((PBExtObject)(System.Object)tmppbany70.Value)[new PBString("objects"), PBBoolean.True];
    // Points li_startpos just past the first "_t": for "a\tb_t\tc", Pos gives 4, so li_startpos
    // becomes 6.
    li_startpos = (PBInt)PBSystemFunctions.Pos(ls_objects, new PBString("_t"));
    li_startpos = (PBInt)((PBLong)li_startpos+(PBLong)new PBInt(2));
    if((bool)((PBLong)li_startpos>(PBLong)new PBInt(0))){
      li_start = new PBInt(0);
      li_pos = new PBInt(0);
      // Probes for a tab from li_start+1 and stops once the tab found lies before li_startpos or
      // Pos returns 0; in the example the first probe finds the tab at 2, below 6, so li_start
      // becomes 2.
      while(true){
        li_pos = (PBInt)PBSystemFunctions.Pos(ls_objects, new PBString("\t"), (PBLong)li_start+(PBLong)new PBInt(1));
        if((bool)((PBLong)li_pos<(PBLong)li_startpos)){
          li_start = li_pos;
          break;
        }
        li_start = (PBInt)((PBLong)li_start+(PBInt)(short)(1));
      }
      // Cuts from that tab to the end of the "_t" match: Mid(objects, 2, 4) gives "\tb_t".
      ls_tmp = PBSystemFunctions.Mid(ls_objects, (PBLong)li_start, (PBLong)li_startpos-(PBLong)li_start);
      if((bool)(PBSystemFunctions.Pos(ls_tmp, new PBString("\t"), (PBLong)((PBLong)new PBInt(1)))>(PBLong)new PBInt(0))){
        li_startpos = (PBInt)PBSystemFunctions.Len(ls_tmp);
        // Walks the slice one character at a time, dropping tabs and keeping the rest, which
        // yields "b_t" in the example.
        for(li_pos = new PBInt(1); (bool)((PBLong)li_pos<=(PBLong)li_startpos); li_pos=(PBInt)((PBLong)li_pos+(PBInt)(short)(1))){
          if((bool)(PBSystemFunctions.Left(ls_tmp, (PBLong)new PBInt(1))!=new PBString("\t"))){
            ls_pre_objects = (PBString)((PBString)ls_pre_objects+(PBString)PBSystemFunctions.Left(ls_tmp, (PBLong)new PBInt(1)));
          }
          ls_tmp = PBSystemFunctions.Mid(ls_tmp, (PBLong)new PBInt(2));
        }
      }
      ls_tmp = PBSystemFunctions.Trim(ls_pre_objects);
      ls_bgcolor = argdw.Describe(ls_tmp+new PBString(".background.color"));
      // Describe reports a failed lookup as "!", so a missing object or property falls back to a
      // fixed colour value.
      if((bool)(ls_bgcolor==new PBString("!"))){
        ls_bgcolor = new PBString("81324524");
      };
      lsheight = argdw.Describe(ls_tmp+new PBString(".height"));
      // If the height cannot be read, the header band height less 16 is used, turned back into a
      // string for the create text statement below.
      if((bool)(lsheight==new PBString("!"))){
        tmppbany70 = ((PBExtObject)argdw.Object)[new PBString("datawindow"), PBBoolean.False];
        tmppbany70 = ((PBExtObject)(System.Object)tmppbany70.Value)[new PBString("header"), PBBoolean.False];
        lsheight = PBSystemFunctions.String((PBAny)((PBLong)PBSystemFunctions.Long(((PBExtObject)(System.Object)tmppbany70.Value)[new PBString("height"), PBBoolean.True])-(PBLong)new PBInt(16)));
      };
    }
    else{
      ls_bgcolor = new PBString("81324524");
      tmppbany70 = ((PBExtObject)argdw.Object)[new PBString("datawindow"), PBBoolean.False];
      tmppbany70 = ((PBExtObject)(System.Object)tmppbany70.Value)[new PBString("header"), PBBoolean.False];
      lsheight = PBSystemFunctions.String((PBAny)((PBLong)PBSystemFunctions.Long(((PBExtObject)(System.Object)tmppbany70.Value)[new PBString("height"), PBBoolean.True])-(PBLong)new PBInt(16)));
    }
    // A DataWindow with no columns is left unchanged and still reports 1.
    li_count = PBSystemFunctions.Integer((PBAny)argdw.Describe(new PBString("datawindow.column.count")));
    if((bool)(li_count==new PBInt(0))){
      return new PBInt(1);
    }
    for(ai_count = new PBInt(1); (bool)((PBLong)ai_count<=(PBLong)li_count); ai_count=(PBInt)((PBLong)ai_count+(PBInt)(short)(1))){
      ls_band = argdw.Describe(new PBString("#")+PBSystemFunctions.String((PBAny)ai_count)+new PBString(".Name"));
      // Sets background.mode to 0, then a colour property written as default, tab, expression;
      // RGB(255,255,185) evaluates to 12189695 and RGB(255,255,255) to 16777215, so the current
      // row gets the first colour and every other row the second.
      ls_modify = ls_band+new PBString(".background.mode='0'");
      ls_totxt = argdw.Modify(ls_modify);
      ls_modify = ls_band+new PBString(".background.color='536870912\tif(currentRow()=getrow(),")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(185)))+new PBString(",")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(255)))+new PBString(")'");
      ls_totxt = argdw.Modify(ls_modify);
      // Removes this column's name_t from ls_uservalue, trying it with its trailing tab first so
      // the list stays tab-separated, then a bare name_t for the last entry; only the first match
      // is removed.
      ls_objname = ls_band+new PBString("_t");
      li_len = (PBInt)PBSystemFunctions.Pos(ls_uservalue, ls_objname+new PBString("\t"));
      if((bool)((PBLong)li_len>(PBLong)new PBInt(0))){
        ls_uservalue = PBSystemFunctions.Replace(ls_uservalue, (PBLong)li_len, PBSystemFunctions.Len(ls_objname+new PBString("\t")), new PBString(""));
      }
      else{
        li_len = (PBInt)PBSystemFunctions.Pos(ls_uservalue, ls_objname);
        if((bool)((PBLong)li_len>(PBLong)new PBInt(0))){
          ls_uservalue = PBSystemFunctions.Replace(ls_uservalue, (PBLong)li_len, PBSystemFunctions.Len(ls_objname), new PBString(""));
        };
      }
    };
    // Splits what remains at tabs one name at a time; the final piece, with no tab after it, is
    // handled in the else branch, which also empties the list so the break ends the loop, and an
    // empty list gets one pass that changes nothing.
    while(true){
      li_pos = (PBInt)PBSystemFunctions.Pos(ls_uservalue, new PBString("\t"));
      if((bool)((PBLong)li_pos>(PBLong)new PBInt(0))){
        ls_band = PBSystemFunctions.Left(ls_uservalue, (PBLong)((PBLong)li_pos)-(PBLong)new PBInt(1));
        ls_uservalue = PBSystemFunctions.Right(ls_uservalue, PBSystemFunctions.Len(ls_uservalue)-(PBLong)li_pos);
        // For a name like "total_t" the suffix is cut to give "total", and that object gets the
        // same current-row colour as the columns.
        if((bool)(PBSystemFunctions.Right(ls_band, (PBLong)new PBInt(2))==new PBString("_t"))){
          ls_band = PBSystemFunctions.Left(ls_band, PBSystemFunctions.Len(ls_band)-(PBLong)new PBInt(2));
          ls_modify = ls_band+new PBString(".background.mode='0'");
          ls_totxt = argdw.Modify(ls_modify);
          ls_modify = ls_band+new PBString(".background.color='536870912\tif(currentRow()=getrow(),")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(185)))+new PBString(",")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(255)))+new PBString(")'");
          ls_totxt = argdw.Modify(ls_modify);
        };
      }
      else{
        ls_band = ls_uservalue;
        ls_uservalue = new PBString("");
        if((bool)(PBSystemFunctions.Right(ls_band, (PBLong)new PBInt(2))==new PBString("_t"))){
          ls_band = PBSystemFunctions.Left(ls_band, PBSystemFunctions.Len(ls_band)-(PBLong)new PBInt(2));
          ls_modify = ls_band+new PBString(".background.mode='0'");
          ls_totxt = argdw.Modify(ls_modify);
          ls_modify = ls_band+new PBString(".background.color='536870912\tif(currentRow()=getrow(),")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(185)))+new PBString(",")+(PBString)PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255), new PBInt(255), new PBInt(255)))+new PBString(")'");
          ls_totxt = argdw.Modify(ls_modify);
        };
      }
      if((bool)(PBSystemFunctions.Len(ls_uservalue)<=(PBLong)new PBInt(0))) break;
    };
    // Creates rowno at x=0 in the detail band; its border and font height are expressions on the
    // current row, and its background reuses ls_bgcolor to match the header found above.
    ls_modify = new PBString("create compute(band=detail alignment=\"2\" expression=\"getrow()\"border=\"0\tif(getrow()=currentrow(),5,6)\" color=\"0\" x=\"0\" y=\"8\" height=\"80\" width=\"201\" format=\"[general]\"  ")+new PBString("name=rowno  font.face=\"宋体\" font.height=\"-12\tif( getrow()=currentRow(), -12, -10 )\" font.weight=\"700\"  font.family=\"0\" font.pitch=\"2\" font.charset=\"134\"   background.mode=\"2\" background.color=\"")+(PBString)ls_bgcolor+new PBString("\" )");
    ls_totxt = argdw.Modify(ls_modify);
    // Builds if(getrow()=currentrow(),"->",string(getrow())), so row 3 shows "->" while it is
    // current and "3" otherwise.
    ls_modify = new PBString("\"->\"")+new PBString(",")+new PBString("string(getrow())");
    ls_modify = new PBString("rowno.Expression='if(getrow()=currentrow(),")+(PBString)ls_modify+new PBString(")'");
    ls_totxt = argdw.Modify(ls_modify);
    // Adds an empty header text rownotxt, 201 wide like rowno, sized to lsheight and in the same
    // background colour.
    ls_modify = new PBString("create text(band=header alignment=\"2\" text=\"\"border=\"6\" color=\"0\" x=\"0\" y=\"8\" height=\"")+lsheight+new PBString("\" width=\"201\"  ")+new PBString("name=rownotxt  font.face=\"宋体\" font.height=\"-12\" font.weight=\"400\"  font.family=\"2\" font.pitch=\"2\" font.charset=\"0\" background.mode=\"2\" background.color=\"")+(PBString)ls_bgcolor+new PBString("\" )");
    ls_totxt = argdw.Modify(ls_modify);
    return new PBInt(1);
  }

  public c__uf_setcurrow () {
  }

}
