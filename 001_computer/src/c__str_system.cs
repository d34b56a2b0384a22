/*
 * Holds ten named values as a PowerBuilder structure and converts them between three forms: the
 * managed class, a one-based PowerBuilder any-array, and two flat structs laid out for native
 * calls. The explicit operator and ToUnboundedAnyArray read and write the array in the same field
 * order, so positions 1 to 10 mean the same member in both directions. The ANSI and Unicode
 * structs differ only in how their strings are marshalled, and each converts implicitly to and
 * from the managed class field by field. Adding or reordering a member means changing every
 * conversion here in step.
 */
using System;
using Sybase.PowerBuilder;
using Sybase;
using System.Runtime.InteropServices;
using ST=Sybase.PowerBuilder;

[PBGroupAttribute("str_system", (PBGroupType)6, "c:\\311\\311.pbl", (System.String)null)]
public class c__str_system : PBStructure {
    public ST.PBString systemname = PBString.DefaultValue;
    public ST.PBString ver = PBString.DefaultValue;
    public ST.PBString userid = PBString.DefaultValue;
    public ST.PBString username = PBString.DefaultValue;
    public ST.PBString psw = PBString.DefaultValue;
    public ST.PBString gdno = PBString.DefaultValue;
    public ST.PBString gdname = PBString.DefaultValue;
    public ST.PBString stat = PBString.DefaultValue;
    public ST.PBString stat2 = PBString.DefaultValue;
    /// <summary>
    /// The only numeric member; it is a PBLong here and a 32-bit int in both native structs.
    /// </summary>
    public ST.PBLong orderno = PBLong.DefaultValue;
    /// <summary>
    /// base.Clone supplies the copy object, then each of the ten fields is assigned from this
    /// instance, so the assignment list has to mirror the field list.
    /// </summary>
    public override System.Object Clone() {
        c__str_system copyOb = (c__str_system)base.Clone();
        copyOb.systemname = this.systemname;
        copyOb.ver = this.ver;
        copyOb.userid = this.userid;
        copyOb.username = this.username;
        copyOb.psw = this.psw;
        copyOb.gdno = this.gdno;
        copyOb.gdname = this.gdname;
        copyOb.stat = this.stat;
        copyOb.stat2 = this.stat2;
        copyOb.orderno = this.orderno;
        return copyOb;
    }

    /// <summary>
    /// Accepts either form a PBAny can carry: an unbounded array is unpacked by one-based index, 1
    /// into systemname through 10 into orderno, matching the order ToUnboundedAnyArray writes;
    /// anything else is cast straight to the structure, so a non-null value of another type raises
    /// InvalidCastException.
    /// </summary>
    public static explicit operator c__str_system(PBAny v) {
        if (v.Value is PBUnboundedArray) {
            PBUnboundedArray ao = (PBUnboundedArray)(PBArray)v;
            c__str_system structVal = new c__str_system();
            structVal.systemname = (PBString)(PBAny)((PBArray)ao)[(PBInt)1];
            structVal.ver = (PBString)(PBAny)((PBArray)ao)[(PBInt)2];
            structVal.userid = (PBString)(PBAny)((PBArray)ao)[(PBInt)3];
            structVal.username = (PBString)(PBAny)((PBArray)ao)[(PBInt)4];
            structVal.psw = (PBString)(PBAny)((PBArray)ao)[(PBInt)5];
            structVal.gdno = (PBString)(PBAny)((PBArray)ao)[(PBInt)6];
            structVal.gdname = (PBString)(PBAny)((PBArray)ao)[(PBInt)7];
            structVal.stat = (PBString)(PBAny)((PBArray)ao)[(PBInt)8];
            structVal.stat2 = (PBString)(PBAny)((PBArray)ao)[(PBInt)9];
            structVal.orderno = (PBLong)(PBAny)((PBArray)ao)[(PBInt)10];
            return structVal;
        }
        else {
            return (c__str_system)v.Value;
        }
    }

    /// <summary>
    /// Wraps each field in a PBAny and appends it in declaration order, giving a ten-element array
    /// that the explicit operator reads back at positions 1 to 10.
    /// </summary>
    public override PBUnboundedAnyArray ToUnboundedAnyArray() {
        PBUnboundedAnyArray Result = new PBUnboundedAnyArray();
        Result.Add(new PBAny(this.systemname));
        Result.Add(new PBAny(this.ver));
        Result.Add(new PBAny(this.userid));
        Result.Add(new PBAny(this.username));
        Result.Add(new PBAny(this.psw));
        Result.Add(new PBAny(this.gdno));
        Result.Add(new PBAny(this.gdname));
        Result.Add(new PBAny(this.stat));
        Result.Add(new PBAny(this.stat2));
        Result.Add(new PBAny(this.orderno));
        return Result;
    }

}

/// <summary>
/// Sequential layout with Pack=1 keeps the members in declaration order with no padding; with no
/// CharSet given the default is ANSI, so each string field is marshalled as a pointer to an ANSI
/// string.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack=1)]
public struct c__str_system_ansi {
    public string systemname;
    public string ver;
    public string userid;
    public string username;
    public string psw;
    public string gdno;
    public string gdname;
    public string stat;
    public string stat2;
    public int orderno;
    /// <summary>
    /// Copies member by member, turning each PBString into a .NET string and the PBLong into an
    /// int.
    /// </summary>
    public static implicit operator c__str_system_ansi(c__str_system other) {
        return new c__str_system_ansi() {
            systemname = (string)other.systemname, 
            ver = (string)other.ver, 
            userid = (string)other.userid, 
            username = (string)other.username, 
            psw = (string)other.psw, 
            gdno = (string)other.gdno, 
            gdname = (string)other.gdname, 
            stat = (string)other.stat, 
            stat2 = (string)other.stat2, 
            orderno = (int)other.orderno, 
        };
    }

    /// <summary>
    /// Builds a fresh managed structure from the flat struct, wrapping each value back into its
    /// PowerBuilder type.
    /// </summary>
    public static implicit operator c__str_system(c__str_system_ansi other) {
        c__str_system tmp = new c__str_system();
        tmp.systemname = (PBString)other.systemname;
        tmp.ver = (PBString)other.ver;
        tmp.userid = (PBString)other.userid;
        tmp.username = (PBString)other.username;
        tmp.psw = (PBString)other.psw;
        tmp.gdno = (PBString)other.gdno;
        tmp.gdname = (PBString)other.gdname;
        tmp.stat = (PBString)other.stat;
        tmp.stat2 = (PBString)other.stat2;
        tmp.orderno = (PBLong)other.orderno;
        return tmp;
    }

}

/// <summary>
/// Same layout and conversions as the ANSI struct, but CharSet.Unicode marshals the string fields
/// as UTF-16 strings.
/// </summary>
[StructLayout(LayoutKind.Sequential, Pack=1, CharSet=CharSet.Unicode)]
public struct c__str_system_unicode {
    public string systemname;
    public string ver;
    public string userid;
    public string username;
    public string psw;
    public string gdno;
    public string gdname;
    public string stat;
    public string stat2;
    public int orderno;
    public static implicit operator c__str_system_unicode(c__str_system other) {
        return new c__str_system_unicode() {
            systemname = (string)other.systemname, 
            ver = (string)other.ver, 
            userid = (string)other.userid, 
            username = (string)other.username, 
            psw = (string)other.psw, 
            gdno = (string)other.gdno, 
            gdname = (string)other.gdname, 
            stat = (string)other.stat, 
            stat2 = (string)other.stat2, 
            orderno = (int)other.orderno, 
        };
    }

    public static implicit operator c__str_system(c__str_system_unicode other) {
        c__str_system tmp = new c__str_system();
        tmp.systemname = (PBString)other.systemname;
        tmp.ver = (PBString)other.ver;
        tmp.userid = (PBString)other.userid;
        tmp.username = (PBString)other.username;
        tmp.psw = (PBString)other.psw;
        tmp.gdno = (PBString)other.gdno;
        tmp.gdname = (PBString)other.gdname;
        tmp.stat = (PBString)other.stat;
        tmp.stat2 = (PBString)other.stat2;
        tmp.orderno = (PBLong)other.orderno;
        return tmp;
    }

}
