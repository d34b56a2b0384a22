// Stand-in for the PowerBuilder .NET runtime: the PowerScript value types (PBString, PBBoolean, the
// numbers, dates, PBBlob, PBAny). Every value can be null; operations on null give null, comparisons
// with null give a null PBBoolean, which is not true. Widening conversions are implicit (int -> PBInt ->
// PBLong -> PBDouble, PBUInt -> PBLong, PBDecimal -> PBDouble; so mixed arithmetic picks the wider type),
// narrowing ones explicit; a real assigned to an integer type is rounded, as PowerScript does.
using System;
using System.Globalization;

namespace Sybase.PowerBuilder
{
    /// <summary>Any PowerScript value: its null flag and its CLR value (null when null).</summary>
    public interface IPBValue { bool Null { get; } object Value { get; } }

    public struct PBBoolean : IPBValue
    {
        bool v, nul;
        public PBBoolean(bool b) { v = b; nul = false; }
        public PBBoolean(PBBoolean b) { this = b; }
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBBoolean DefaultValue => default;
        public static PBBoolean NullValue => new PBBoolean { nul = true };
        public static readonly PBBoolean True = new PBBoolean(true), False = new PBBoolean(false);
        internal static PBBoolean Of(bool isNull, bool b) => isNull ? NullValue : new PBBoolean(b);
        public static implicit operator PBBoolean(bool b) => new PBBoolean(b);
        public static explicit operator bool(PBBoolean b) => !b.nul && b.v;
        public static bool operator true(PBBoolean b) => !b.nul && b.v;
        public static bool operator false(PBBoolean b) => !b.nul && !b.v;
        public static PBBoolean operator !(PBBoolean b) => Of(b.nul, !b.v);
        public static PBBoolean operator &(PBBoolean a, PBBoolean b) =>
            (!a.nul && !a.v) || (!b.nul && !b.v) ? False : Of(a.nul || b.nul, true);
        public static PBBoolean operator |(PBBoolean a, PBBoolean b) =>
            (!a.nul && a.v) || (!b.nul && b.v) ? True : Of(a.nul || b.nul, false);
        public static PBBoolean operator ==(PBBoolean a, PBBoolean b) => Of(a.nul || b.nul, a.v == b.v);
        public static PBBoolean operator !=(PBBoolean a, PBBoolean b) => Of(a.nul || b.nul, a.v != b.v);
        public override bool Equals(object o) => o is PBBoolean b && b.nul == nul && b.v == v;
        public override int GetHashCode() => nul ? -1 : v ? 1 : 0;
        public override string ToString() => nul ? null : v ? "true" : "false";
    }

    public struct PBString : IPBValue
    {
        string s; bool nul;
        public PBString(string x) { s = x; nul = x == null; }
        public string Value => nul ? null : s ?? "";
        public bool Null => nul;
        object IPBValue.Value => Value;
        public int Length => nul ? 0 : Value.Length;
        public static PBString DefaultValue => default;
        public static PBString NullValue => new PBString(null);
        public void SetNull() => this = NullValue;
        public static implicit operator PBString(string x) => new PBString(x);
        public static explicit operator string(PBString x) => x.Value;
        public static PBString operator +(PBString a, PBString b) => a.nul || b.nul ? NullValue : new PBString(a.Value + b.Value);
        public static PBBoolean operator ==(PBString a, PBString b) => PBBoolean.Of(a.nul || b.nul, a.Value == b.Value);
        public static PBBoolean operator !=(PBString a, PBString b) => PBBoolean.Of(a.nul || b.nul, a.Value != b.Value);
        public override bool Equals(object o) => o is PBString p && p.nul == nul && p.Value == Value;
        public override int GetHashCode() => Value?.GetHashCode() ?? 0;
        public override string ToString() => Value;
    }

    /// <summary>Shared by the number types: rounding to an integer, the divide-by-zero error.</summary>
    static class Num
    {
        public static long RoundL(double d) => (long)Math.Round(d, MidpointRounding.AwayFromZero);
        public static void DivZero(double d) { if (d == 0) PBRuntimeError.Throw(RuntimeErrorCode.DivideByZero, new object[0]); }
    }

    /// <summary>
    /// PBInt has no division operator here, while PowerScript divides integers (and raises a
    /// divide-by-zero error for a zero divisor).
    /// </summary>
    public struct PBInt : IPBValue
    {
        short v; bool nul;
        public PBInt(int x) { v = unchecked((short)x); nul = false; }
        public short Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBInt DefaultValue => default;
        public static PBInt NullValue => new PBInt { nul = true };
        static PBInt R(bool n, int x) => n ? NullValue : new PBInt(x);
        public static implicit operator PBInt(int x) => new PBInt(x);
        public static explicit operator PBInt(long x) => new PBInt((int)x);
        public static explicit operator PBInt(double x) => new PBInt((int)Num.RoundL(x));
        public static explicit operator PBInt(PBLong x) => R(x.Null, x.Value);
        public static explicit operator PBInt(PBDouble x) => R(x.Null, (int)Num.RoundL(x.Value));
        public static explicit operator int(PBInt x) => x.v;
        public static explicit operator long(PBInt x) => x.v;
        public static PBInt operator +(PBInt a, PBInt b) => R(a.nul || b.nul, a.v + b.v);
        public static PBInt operator -(PBInt a, PBInt b) => R(a.nul || b.nul, a.v - b.v);
        public static PBInt operator *(PBInt a, PBInt b) => R(a.nul || b.nul, a.v * b.v);
        public static PBInt operator ++(PBInt a) => R(a.nul, a.v + 1);
        public static PBInt operator --(PBInt a) => R(a.nul, a.v - 1);
        public static PBBoolean operator ==(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v == b.v);
        public static PBBoolean operator !=(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v != b.v);
        public static PBBoolean operator <(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v < b.v);
        public static PBBoolean operator >(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v > b.v);
        public static PBBoolean operator <=(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v <= b.v);
        public static PBBoolean operator >=(PBInt a, PBInt b) => PBBoolean.Of(a.nul || b.nul, a.v >= b.v);
        public PBBoolean LE(PBLong b) => (PBLong)this <= b; public PBBoolean GT(PBLong b) => (PBLong)this > b;
        public override bool Equals(object o) => o is PBInt p && p.nul == nul && p.v == v;
        public override int GetHashCode() => v;
        public override string ToString() => nul ? null : v.ToString(CultureInfo.InvariantCulture);
    }

    /// <summary>
    /// This stub's PBUInt carries only conversions, with no arithmetic or comparison operators and
    /// no implicit conversion from int. In PowerScript, unsigned integers take the arithmetic and
    /// relational operators like the other numbers.
    /// </summary>
    public struct PBUInt : IPBValue
    {
        ushort v; bool nul;
        public PBUInt(int x) { v = unchecked((ushort)x); nul = false; }
        public ushort Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBUInt NullValue => new PBUInt { nul = true };
        static PBUInt R(bool n, long x) => n ? NullValue : new PBUInt((int)x);
        public static explicit operator PBUInt(int x) => new PBUInt(x);
        public static explicit operator PBUInt(PBInt x) => R(x.Null, x.Value);
        public static explicit operator PBUInt(PBLong x) => R(x.Null, x.Value);
        public override bool Equals(object o) => o is PBUInt p && p.nul == nul && p.v == v;
        public override int GetHashCode() => v;
        public override string ToString() => nul ? null : v.ToString(CultureInfo.InvariantCulture);
    }

    public struct PBLong : IPBValue
    {
        int v; bool nul;
        public PBLong(int x) { v = x; nul = false; }
        public PBLong(long x) { v = unchecked((int)x); nul = false; }
        public int Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBLong DefaultValue => default;
        public static PBLong NullValue => new PBLong { nul = true };
        static PBLong R(bool n, long x) => n ? NullValue : new PBLong(x);
        public static implicit operator PBLong(int x) => new PBLong(x);
        public static implicit operator PBLong(PBInt x) => R(x.Null, x.Value);
        public static implicit operator PBLong(PBUInt x) => R(x.Null, x.Value);
        public static explicit operator PBLong(long x) => new PBLong(x);
        public static explicit operator PBLong(double x) => new PBLong(Num.RoundL(x));
        public static explicit operator PBLong(PBULong x) => R(x.Null, x.Value);
        public static explicit operator PBLong(PBDouble x) => R(x.Null, Num.RoundL(x.Value));
        public static explicit operator int(PBLong x) => x.v;
        public static explicit operator long(PBLong x) => x.v;
        public static PBLong operator +(PBLong a, PBLong b) => R(a.nul || b.nul, (long)a.v + b.v);
        public static PBLong operator -(PBLong a, PBLong b) => R(a.nul || b.nul, (long)a.v - b.v);
        public static PBLong operator *(PBLong a, PBLong b) => R(a.nul || b.nul, (long)a.v * b.v);
        public static PBLong operator ++(PBLong a) => R(a.nul, a.v + 1L);
        public static PBBoolean operator ==(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v == b.v);
        public static PBBoolean operator !=(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v != b.v);
        public static PBBoolean operator <(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v < b.v);
        public static PBBoolean operator >(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v > b.v);
        public static PBBoolean operator <=(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v <= b.v);
        public static PBBoolean operator >=(PBLong a, PBLong b) => PBBoolean.Of(a.nul || b.nul, a.v >= b.v);
        public PBBoolean LT(PBLong b) => this < b; public PBBoolean LE(PBLong b) => this <= b;
        public PBBoolean GT(PBLong b) => this > b;
        public override bool Equals(object o) => o is PBLong p && p.nul == nul && p.v == v;
        public override int GetHashCode() => v;
        public override string ToString() => nul ? null : v.ToString(CultureInfo.InvariantCulture);
    }

    /// <summary>
    /// PBULong here likewise has only conversions and equality by Equals. PowerScript applies
    /// arithmetic and relational operators to unsigned longs as well.
    /// </summary>
    public struct PBULong : IPBValue
    {
        uint v; bool nul;
        public PBULong(long x) { v = unchecked((uint)x); nul = false; }
        public uint Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBULong DefaultValue => default;
        public static PBULong NullValue => new PBULong { nul = true };
        static PBULong R(bool n, long x) => n ? NullValue : new PBULong(x);
        public static explicit operator PBULong(long x) => new PBULong(x);
        public static explicit operator PBULong(PBInt x) => R(x.Null, x.Value);
        public static explicit operator PBULong(PBLong x) => R(x.Null, x.Value);
        public static explicit operator uint(PBULong x) => x.v;
        public override bool Equals(object o) => o is PBULong p && p.nul == nul && p.v == v;
        public override int GetHashCode() => (int)v;
        public override string ToString() => nul ? null : v.ToString(CultureInfo.InvariantCulture);
    }

    /// <summary>
    /// PBDecimal in this stub supports only = and &lt;&gt;, with no arithmetic and no ordering
    /// operators. PowerScript decimals take +, -, *, / and the relational operators.
    /// </summary>
    public struct PBDecimal : IPBValue
    {
        decimal v; bool nul;
        public PBDecimal(decimal x) { v = x; nul = false; }
        public decimal Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBDecimal NullValue => new PBDecimal { nul = true };
        public void AssignFrom(PBDecimal o) => this = o;
        public static implicit operator PBDecimal(decimal x) => new PBDecimal(x);
        public static PBBoolean operator ==(PBDecimal a, PBDecimal b) => PBBoolean.Of(a.nul || b.nul, a.v == b.v);
        public static PBBoolean operator !=(PBDecimal a, PBDecimal b) => PBBoolean.Of(a.nul || b.nul, a.v != b.v);
        public override bool Equals(object o) => o is PBDecimal p && p.nul == nul && p.v == v;
        public override int GetHashCode() => v.GetHashCode();
        public override string ToString() => nul ? null : v.ToString(CultureInfo.InvariantCulture);
    }

    /// <summary>
    /// PBDouble here defines only subtraction, division, = and &lt;&gt;. PowerScript also adds,
    /// multiplies and orders doubles.
    /// </summary>
    public struct PBDouble : IPBValue
    {
        double v; bool nul;
        public PBDouble(double x) { v = x; nul = false; }
        public double Value => v;
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)v;
        public static PBDouble DefaultValue => default;
        public static PBDouble NullValue => new PBDouble { nul = true };
        static PBDouble R(bool n, double x) => n ? NullValue : new PBDouble(x);
        public static implicit operator PBDouble(double x) => new PBDouble(x);
        public static implicit operator PBDouble(PBInt x) => R(x.Null, x.Value);
        public static implicit operator PBDouble(PBLong x) => R(x.Null, x.Value);
        public static implicit operator PBDouble(PBDecimal x) => R(x.Null, (double)x.Value);
        public static PBDouble operator -(PBDouble a, PBDouble b) => R(a.nul || b.nul, a.v - b.v);
        public static PBDouble operator /(PBDouble a, PBDouble b) { if (!b.nul) Num.DivZero(b.v); return R(a.nul || b.nul, a.v / b.v); }
        public static PBBoolean operator ==(PBDouble a, PBDouble b) => PBBoolean.Of(a.nul || b.nul, a.v == b.v);
        public static PBBoolean operator !=(PBDouble a, PBDouble b) => PBBoolean.Of(a.nul || b.nul, a.v != b.v);
        public override bool Equals(object o) => o is PBDouble p && p.nul == nul && p.v == v;
        public override int GetHashCode() => v.GetHashCode();
        public override string ToString() => nul ? null : v.ToString("G15", CultureInfo.InvariantCulture);
    }

    /// <summary>Date, time and datetime share one shape: a CLR DateTime (default 1900-01-01 00:00:00) and a null flag.</summary>
    public struct PBDateTime : IPBValue
    {
        internal static readonly DateTime Base = new DateTime(1900, 1, 1);
        long t; bool nul;   // ticks after Base, so that default(PBDateTime) is 1900-01-01
        public PBDateTime(DateTime d) { t = (d - Base).Ticks; nul = false; }
        public PBDateTime(PBDate d, PBTime tm) { this = d.Null || tm.Null ? NullValue : new PBDateTime(d.Value.Date + tm.Value.TimeOfDay); }
        public DateTime Value => Base.AddTicks(t);
        public bool Null => nul;
        object IPBValue.Value => nul ? null : (object)Value;
        public static PBDateTime DefaultValue => default;
        public static PBDateTime NullValue => new PBDateTime { nul = true };
        public static implicit operator PBDateTime(DateTime d) => new PBDateTime(d);
        /// <summary>
        /// PBDateTime here has only &lt; and &gt;, with no =, &lt;&gt;, &lt;= or &gt;= operators.
        /// PowerScript compares datetimes with all the relational operators.
        /// </summary>
        public static PBBoolean operator <(PBDateTime a, PBDateTime b) => PBBoolean.Of(a.nul || b.nul, a.t < b.t);
        public static PBBoolean operator >(PBDateTime a, PBDateTime b) => PBBoolean.Of(a.nul || b.nul, a.t > b.t);
        public override bool Equals(object o) => o is PBDateTime d && d.nul == nul && d.t == t;
        public override int GetHashCode() => t.GetHashCode();
        public override string ToString() => nul ? null : PBFormat.Format(Value, "yyyy-mm-dd hh:mm:ss");
    }

    /// <summary>
    /// PBDate in this stub has no comparison operators, only Equals. PowerScript compares dates
    /// with the relational operators.
    /// </summary>
    public struct PBDate : IPBValue
    {
        PBDateTime d;
        public PBDate(DateTime x) { d = new PBDateTime(x.Date); }
        public PBDate(int y, int m, int day) { d = new PBDateTime(new DateTime(y, m, day)); }
        public DateTime Value => d.Value;
        public bool Null => d.Null;
        object IPBValue.Value => Null ? null : (object)Value;
        public static PBDate NullValue => new PBDate { d = PBDateTime.NullValue };
        public static implicit operator PBDate(DateTime x) => new PBDate(x);
        public static explicit operator PBDate(PBDateTime x) => x.Null ? NullValue : new PBDate(x.Value);
        public override bool Equals(object o) => o is PBDate x && d.Equals(x.d);
        public override int GetHashCode() => d.GetHashCode();
        public override string ToString() => Null ? null : PBFormat.Format(Value, "yyyy-mm-dd");
    }

    /// <summary>
    /// PBTime has no comparison operators in this stub either, while PowerScript compares times
    /// with them.
    /// </summary>
    public struct PBTime : IPBValue
    {
        PBDateTime d;
        public PBTime(TimeSpan x) { d = new PBDateTime(PBDateTime.Base + x); }
        public PBTime(DateTime x) : this(x.TimeOfDay) { }
        public DateTime Value => d.Value;
        public bool Null => d.Null;
        object IPBValue.Value => Null ? null : (object)Value.TimeOfDay;
        public static PBTime NullValue => new PBTime { d = PBDateTime.NullValue };
        public static explicit operator PBTime(PBDateTime x) => x.Null ? NullValue : new PBTime(x.Value);
        public override bool Equals(object o) => o is PBTime x && d.Equals(x.d);
        public override int GetHashCode() => d.GetHashCode();
        public override string ToString() => Null ? null : PBFormat.Format(Value, "hh:mm:ss");
    }

    public struct PBBlob : IPBValue
    {
        byte[] b; bool nul;
        public PBBlob(byte[] x) { b = x; nul = x == null; }
        public byte[] Value => nul ? null : b ?? new byte[0];
        public bool Null => nul;
        object IPBValue.Value => Value;
        public static PBBlob DefaultValue => default;
        /// <summary>The blob itself (the length argument -1 means all of it).</summary>
        public PBBlob ToPBBlob(int length) => length < 0 || nul ? this : new PBBlob(System.Linq.Enumerable.ToArray(System.Linq.Enumerable.Take(Value, length)));
        public override string ToString() => nul ? null : PBSystemFunctions.Ansi.GetString(Value);
    }

    /// <summary>A value of any type: Value holds the PB value (PBString, PBInt, ...), an object, an array or null.</summary>
    public struct PBAny : IPBValue
    {
        object v;
        public PBAny(object x) { v = x is PBAny a ? a.v : x; }
        public object Value => v;
        public bool Null => v == null || (v is IPBValue p && p.Null);
        object IPBValue.Value => v;
        public static implicit operator PBAny(int x) => new PBAny(new PBLong(x));
        public static implicit operator PBAny(string x) => new PBAny(new PBString(x));
        public static implicit operator PBAny(PBString x) => new PBAny(x);
        public static implicit operator PBAny(PBInt x) => new PBAny(x);
        public static implicit operator PBAny(PBLong x) => new PBAny(x);
        public static implicit operator PBAny(PBDouble x) => new PBAny(x);
        public static implicit operator PBAny(PBDate x) => new PBAny(x);
        public static implicit operator PBAny(PBTime x) => new PBAny(x);
        public static implicit operator PBAny(PBDateTime x) => new PBAny(x);
        public static implicit operator PBAny(PBPowerObject x) => new PBAny(x);
        public static implicit operator PBAny(PBArray x) => new PBAny(x);
        public static implicit operator PBString(PBAny a) => PBValues.ToPBString(a.v);
        public static explicit operator PBLong(PBAny a) => (PBLong)PBValues.FromObject(a.v, PBDataType.Long);
        public static explicit operator PBArray(PBAny a) => (PBArray)a.v;
        public static PBString operator +(PBAny a, PBString b) => (PBString)a + b;
        public static PBString operator +(PBString a, PBAny b) => a + (PBString)b;
        public static PBBoolean operator ==(PBAny a, PBAny b) => PBValues.Compare(a.v, b.v, c => c == 0);
        public static PBBoolean operator !=(PBAny a, PBAny b) => PBValues.Compare(a.v, b.v, c => c != 0);
        public static PBBoolean operator ==(PBAny a, PBString b) => a == (PBAny)b;
        public static PBBoolean operator !=(PBAny a, PBString b) => a != (PBAny)b;
        public static PBBoolean operator ==(PBAny a, PBInt b) => a == (PBAny)b;
        public static PBBoolean operator !=(PBAny a, PBInt b) => a != (PBAny)b;
        public static PBBoolean operator ==(PBAny a, int b) => a == (PBAny)b;
        public static PBBoolean operator !=(PBAny a, int b) => a != (PBAny)b;
        public override bool Equals(object o) => o is PBAny a && Equals(a.v, v);
        public override int GetHashCode() => v?.GetHashCode() ?? 0;
        public override string ToString() => PBValues.ToPBString(v).Value;
    }

    /// <summary>Conversions between CLR values and PB values and their order, used by PBAny, the DataWindow and the SQL layer.</summary>
    public static class PBValues
    {
        public static bool IsNull(object o) => o == null || o is DBNull || (o is IPBValue p && p.Null);
        public static object Unwrap(object o) => o is PBAny a ? Unwrap(a.Value) : o is IPBValue p ? p.Value : o is DBNull ? null : o;
        public static double ToDouble(object o)
        {
            o = Unwrap(o);
            if (o is string s) return double.TryParse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : 0;
            if (o is bool b) return b ? 1 : 0;
            if (o is TimeSpan) return 0;
            return o == null || o is DateTime ? 0 : Convert.ToDouble(o, CultureInfo.InvariantCulture);
        }
        public static decimal ToDecimal(object o)
        {
            o = Unwrap(o);
            if (o is string s) return decimal.TryParse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : 0;
            return o is decimal m ? m : (decimal)ToDouble(o);
        }
        public static PBString ToPBString(object o)
        {
            if (o is PBString ps) return ps;
            if (IsNull(o)) return PBString.NullValue;
            if (o is PBAny a) return ToPBString(a.Value);
            if (o is PBDate || o is PBTime || o is PBDateTime) return o.ToString();
            o = Unwrap(o);
            if (o is DateTime dt) return PBFormat.Format(dt, dt.TimeOfDay == TimeSpan.Zero ? "yyyy-mm-dd" : "yyyy-mm-dd hh:mm:ss");
            if (o is TimeSpan ts) return PBFormat.Format(PBDateTime.Base + ts, "hh:mm:ss");
            if (o is IFormattable f) return f.ToString(null, CultureInfo.InvariantCulture);
            return o.ToString();
        }
        public static PBDateTime ToDateTime(object o)
        {
            if (IsNull(o)) return PBDateTime.NullValue;
            if (o is PBTime t) return new PBDateTime(t.Value);
            o = Unwrap(o);
            if (o is DateTime d) return d;
            if (o is TimeSpan ts) return PBDateTime.Base + ts;
            return PBFormat.ParseDateTime(o.ToString(), out var r) ? r : PBDateTime.NullValue;
        }
        /// <summary>Compares two values as PowerScript does (Order); null gives null.</summary>
        public static PBBoolean Compare(object a, object b, Func<int, bool> test) => IsNull(a) || IsNull(b) ? PBBoolean.NullValue : test(Order(a, b));
        /// <summary>The order of two values that are not null (the one rule of PowerScript comparisons, DataWindow
        /// expressions and Sort): as text (ordinal) when either is a string, by time when either is a date or time,
        /// as numbers when both are numbers or booleans; other values are only equal (0) or not (1).</summary>
        public static int Order(object a, object b)
        {
            a = Unwrap(a); b = Unwrap(b);
            if (a is string || b is string) return string.CompareOrdinal(ToPBString(a).Value, ToPBString(b).Value);
            if (a is DateTime || b is DateTime || a is TimeSpan || b is TimeSpan) return Time(a).CompareTo(Time(b));
            if (IsNumber(a) && IsNumber(b)) return ToDouble(a).CompareTo(ToDouble(b));
            return Equals(a, b) ? 0 : 1;
        }
        static DateTime Time(object o) { var d = ToDateTime(o); return d.Null ? DateTime.MinValue : d.Value; }
        static bool IsNumber(object o) => o is bool || o is short || o is ushort || o is int || o is uint || o is long || o is double || o is decimal || o is float;
        public static PBDataType DataTypeOf(Type t) =>
            t == typeof(PBInt) ? PBDataType.Int : t == typeof(PBUInt) ? PBDataType.UInt : t == typeof(PBLong) ? PBDataType.Long
            : t == typeof(PBULong) ? PBDataType.ULong : t == typeof(PBDouble) ? PBDataType.Double : t == typeof(PBDecimal) ? PBDataType.Decimal
            : t == typeof(PBBoolean) ? PBDataType.Boolean : t == typeof(PBDate) ? PBDataType.Date : t == typeof(PBTime) ? PBDataType.Time
            : t == typeof(PBDateTime) ? PBDataType.DateTime : t == typeof(PBBlob) ? PBDataType.Blob : t == typeof(PBAny) ? PBDataType.Any : PBDataType.String;
        /// <summary>A PB value of the given type from a CLR value (DBNull/null give a null of that type).</summary>
        public static IPBValue FromObject(object o, PBDataType type)
        {
            bool n = IsNull(o);
            switch (type)
            {
                case PBDataType.Int: return n ? PBInt.NullValue : (PBInt)ToDouble(o);
                case PBDataType.UInt: return n ? PBUInt.NullValue : (PBUInt)(PBLong)ToDouble(o);
                case PBDataType.Long: return n ? PBLong.NullValue : (PBLong)ToDouble(o);
                case PBDataType.ULong: return n ? PBULong.NullValue : (PBULong)(long)ToDouble(o);
                case PBDataType.Real:
                case PBDataType.Double: return n ? PBDouble.NullValue : (PBDouble)ToDouble(o);
                case PBDataType.Decimal: return n ? PBDecimal.NullValue : (PBDecimal)ToDecimal(o);
                case PBDataType.Boolean: return n ? PBBoolean.NullValue : (PBBoolean)(ToDouble(o) != 0);
                case PBDataType.Date: return (PBDate)ToDateTime(o);
                case PBDataType.Time: return (PBTime)ToDateTime(o);
                case PBDataType.DateTime: return ToDateTime(o);
                case PBDataType.Blob: return n ? new PBBlob(null) : new PBBlob(Unwrap(o) as byte[]);
                case PBDataType.Any: return new PBAny(o is DBNull ? null : o);
                default: return ToPBString(o);
            }
        }
    }
}
