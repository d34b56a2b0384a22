/*
 * Gives every DataWindow column, and the object behind each other "_t" name in the object list, a
 * per-row background colour: pale yellow on the current row, white on the rest. It first parses
 * the tab-separated object list to find the name ending at the first "_t", then reads that
 * object's background colour and height, with fallbacks when Describe gives "!". It then walks the
 * columns by number, modifying each one and deleting its "name_t" entry from a working copy of the
 * list. Last, it splits what remains of that list and modifies the base object of each leftover
 * "_t" name.
 */
using System;
using Sybase.PowerBuilder;
using Sybase.PowerBuilder.Web;
using PBSystemFunctions = Sybase.PowerBuilder.PBSystemFunctions;

[PBGroupAttribute("uf_setcurrow_noarrow", PBGroupType.LocalFunctionGroup, "c:\\311\\311.pbl", null )]
public class c__uf_setcurrow_noarrow : PBFunction_Object
{
  [PBFunctionAttribute("uf_setcurrow_noarrow", new string[] {"datawindow"}, PBModifier.PUBLIC, PBFunctionType.LocalFunction)]
  public static PBInt uf_setcurrow_noarrow( PBDataWindow argdw )
  {
    PBInt anycolcount = PBInt.DefaultValue; PBInt anylseg = PBInt.DefaultValue; PBInt anyrtab = PBInt.DefaultValue; PBInt anyr = PBInt.DefaultValue;
    PBInt anyrrownum = PBInt.DefaultValue; PBInt anycol = PBInt.DefaultValue; PBString astrbk = PBString.DefaultValue; PBString astrmod = PBString.DefaultValue;
    PBString astrobjs = PBString.DefaultValue; PBString astrphrs = PBString.DefaultValue; PBString astrname = PBString.DefaultValue; PBString astry = PBString.DefaultValue;
    PBString astrcol = PBString.DefaultValue; PBString astrcolh = PBString.DefaultValue; PBInt anyrpos = PBInt.DefaultValue; PBString astrfirstobj = PBString.DefaultValue;
    PBString astrdwobjs = PBString.DefaultValue;

    // Rem uf_setcurrow_noarrow...
    // Rem 為dw對象資料,設定強調(反藍)而不動底下Arrow 字眼,時間:97/12/12
    astrobjs = argdw.Describe("datawindow.objects");
    astrobjs = PBSystemFunctions.Trim(astrobjs);
    // Reads the object list again through dot notation; this copy, astrdwobjs, is the one the
    // column loop edits and the final loop splits.
    PBAny anytomain = ((PBExtObject)argdw.Object)[new PBString("datawindow"),PBBoolean.False];
    astrdwobjs = (PBString)((PBExtObject)anytomain.Value)[new PBString("objects"),PBBoolean.True];

    //CHR(9) tab
    // first object
    anyr = (PBInt)PBSystemFunctions.Pos(astrobjs,"_t");
    // anyr points two characters past the first "_t", just after the end of the name holding it.
    anyr = (PBInt)((PBLong)anyr + new PBLong(2));
    anyrpos = new PBInt(0);
    anyrtab = new PBInt(0);
    if((PBLong)anyr > new PBLong(0))
    {
      // Ends with anyrpos at the first tab if that tab comes before anyr; otherwise the search
      // start passes the last tab, Pos returns 0, and anyrpos ends at 0.
      do
      {
        // Rem 找出所有物件
        anyrtab = (PBInt)PBSystemFunctions.Pos(astrobjs,"\t",(PBLong)anyrpos + new PBLong(1));
        if((PBLong)anyrtab < (PBLong)anyr)
        {
          anyrpos = anyrtab;
          break;
        }
        anyrpos++;
      }
      while(true);
    
      // Example: for "a\tb_t\tc", anyr is 6 and anyrpos is 2, so Mid gives "\tb_t", and the loop
      // below drops the tab to leave "b_t".
      astrcol = PBSystemFunctions.Mid(astrobjs,(PBLong)anyrpos,(PBLong)anyr - (PBLong)anyrpos);
      if(PBSystemFunctions.Pos(astrcol,"\t",new PBLong(1)) > new PBLong(0))
      {
        anyr = (PBInt)PBSystemFunctions.Len(astrcol);
        anyrrownum = new PBInt(1);
        // Moves one character per pass and keeps every non-tab character; the pass count is fixed
        // by the length saved in anyr.
        do
        {
          if(PBSystemFunctions.Left(astrcol,new PBLong(1)) != ((PBString)"\t"))
          {
            astrfirstobj = astrfirstobj + PBSystemFunctions.Left(astrcol,new PBLong(1));
          }
          astrcol = PBSystemFunctions.Mid(astrcol,new PBLong(2));
          anyrrownum++;

        }
        while(!(anyrrownum > anyr));
    
      }
      astrcol = PBSystemFunctions.Trim(astrfirstobj);
      astrbk = argdw.Describe(astrcol + ".background.color");
      // Describe returns "!" for an invalid property, so a fixed colour value is used instead.
      if((astrbk == "!"))
      {
        astrbk = "81324524";
      }
      astry = argdw.Describe(astrcol + ".height");
      // With no object height, the header band height less 16 is used, turned into a string to
      // match a Describe result.
      if((astry == "!"))
      {
        anytomain = ((PBExtObject)argdw.Object)[new PBString("datawindow"),PBBoolean.False];
        anytomain = ((PBExtObject)anytomain.Value)[new PBString("header"),PBBoolean.False];
        astry = PBSystemFunctions.String((PBAny)(PBSystemFunctions.Long(((PBExtObject)anytomain.Value)[new PBString("height"),PBBoolean.True]) - new PBLong(16)));
      }
    }
    else
    {
      // Same fallbacks as above when anyr is not positive.
      astrbk = "81324524";
      anytomain = ((PBExtObject)argdw.Object)[new PBString("datawindow"),PBBoolean.False];
      anytomain = ((PBExtObject)anytomain.Value)[new PBString("header"),PBBoolean.False];
      astry = PBSystemFunctions.String((PBAny)(PBSystemFunctions.Long(((PBExtObject)anytomain.Value)[new PBString("height"),PBBoolean.True]) - new PBLong(16)));
    }


    anycolcount = PBSystemFunctions.Integer((PBAny)argdw.Describe("datawindow.column.count"));
    // With no columns, nothing is modified.
    if((anycolcount == new PBInt(0)))
    {
      return new PBInt(1);
    }

    //Rem 首先清除所有對象先備好
    for(anycol = new PBInt(1);
      anycol <= anycolcount;
      anycol++)
    {
      // Looks up the column name by its number, as "#1", "#2" and so on.
      astrname = argdw.Describe("#" + PBSystemFunctions.String((PBAny)anycol) + ".Name");
      astrphrs = astrname + ".background.mode='0'";
      astrmod = argdw.Modify(astrphrs);
      // The value is a default, a tab, then a per-row expression: the row where currentRow()
      // equals getrow() gets RGB(255,255,185) = 255 + 255*256 + 185*65536 = 12189695; other rows
      // get white, 16777215.
      astrphrs = astrname + ".background.color='536870912\tif(currentRow()=getrow()," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(185))) + "," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(255))) + ")'";
      astrmod = argdw.Modify(astrphrs);
      astrcol = astrname + "_t";
      //清除tapname
      anylseg = (PBInt)PBSystemFunctions.Pos(astrdwobjs, astrcol + "\t");

      if ((PBLong)anylseg > new PBLong(0)) {
          astrdwobjs = PBSystemFunctions.Replace(astrdwobjs, (PBLong)anylseg, PBSystemFunctions.Len(astrcol + "\t"), "");
      } else {
          anylseg = (PBInt)PBSystemFunctions.Pos(astrdwobjs, astrcol);
          if ((PBLong)anylseg > new PBLong(0)) {
              astrdwobjs = PBSystemFunctions.Replace(astrdwobjs, (PBLong)anylseg, PBSystemFunctions.Len(astrcol), "");
          }
      }
    }
    // Splits the remaining list at each tab; for each token ending in "_t", the object named
    // without that suffix gets the same mode and colour as the columns.
    do
    {
      anylseg = (PBInt)PBSystemFunctions.Pos(astrdwobjs,"\t");
      if((PBLong)anylseg > new PBLong(0))
      {
        astrcolh = PBSystemFunctions.Left(astrdwobjs,(PBLong)anylseg - new PBLong(1));
        astrdwobjs = PBSystemFunctions.Right(astrdwobjs,PBSystemFunctions.Len(astrdwobjs) - (PBLong)anylseg);
        if((PBSystemFunctions.Right(astrcolh,new PBLong(2)) == ((PBString)"_t")))
        {
          astrcolh = PBSystemFunctions.Left(astrcolh,PBSystemFunctions.Len(astrcolh) - new PBLong(2));
          astrphrs = astrcolh + ".background.mode='0'";
          astrmod = argdw.Modify(astrphrs);
          astrphrs = astrcolh + ".background.color='536870912\tif(currentRow()=getrow()," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(185))) + "," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(255))) + ")'";
          astrmod = argdw.Modify(astrphrs);
        }
      }
      else
      {
        // Fix Last One after \t
        astrcolh = astrdwobjs;
        // The text after the last tab is the final token, and emptying the list ends the loop; an
        // already empty list passes through here once as an empty token.
        astrdwobjs = "";
        if((PBSystemFunctions.Right(astrcolh,new PBLong(2)) == ((PBString)"_t")))
        {
          astrcolh = PBSystemFunctions.Left(astrcolh,PBSystemFunctions.Len(astrcolh) - new PBLong(2));
          astrphrs = astrcolh + ".background.mode='0'";
          astrmod = argdw.Modify(astrphrs);
          astrphrs = astrcolh + ".background.color='536870912\tif(currentRow()=getrow()," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(185))) + "," + PBSystemFunctions.String((PBAny)PBSystemFunctions.RGB(new PBInt(255),new PBInt(255),new PBInt(255))) + ")'";
          astrmod = argdw.Modify(astrphrs);
        }
      }
    }
    while(!(PBSystemFunctions.Len(astrdwobjs) <= new PBLong(0)));

    return new PBInt(1);
  }

  public c__uf_setcurrow_noarrow()
  {
  }

}
