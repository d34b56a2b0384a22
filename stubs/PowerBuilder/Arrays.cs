// Stand-in for the PowerBuilder .NET runtime: PowerScript arrays. One-dimensional, indexed from the
// lower bound (1 unless the bounds say otherwise). A bounded array has a fixed size and throws
// ArrayBoundsExceeded outside it; an unbounded one grows when written past its end (Extend does the same
// and returns the index). Elements are stored as objects and converted to the element type on the way in.
using System;
using System.Collections;
using System.Collections.Generic;

namespace Sybase.PowerBuilder
{
    public abstract class PBArray : IEnumerable
    {
        public class ArrayBounds
        {
            public readonly int[] Bounds;   // lower, upper pairs
            public ArrayBounds(int[] bounds) { Bounds = bounds; }
        }

        protected readonly List<object> items = new List<object>();
        public readonly Type ElementType;
        public readonly int Lower = 1;
        public readonly bool Bounded;
        readonly object defaultValue;

        /// <summary>An array of the element type: bounded when there are bounds, with the values in its first elements.</summary>
        protected PBArray(Type elementType, ArrayBounds bounds = null, object defaultValue = null, Array values = null)
        {
            ElementType = elementType;
            this.defaultValue = defaultValue ?? (elementType.IsValueType ? Activator.CreateInstance(elementType) : null);
            if (bounds != null && bounds.Bounds.Length >= 2)
            {
                Bounded = true; Lower = bounds.Bounds[0];
                for (int i = Lower; i <= bounds.Bounds[1]; i++) items.Add(this.defaultValue);
            }
            for (int i = 0; values != null && i < values.Length && i < Count; i++) items[i] = Coerce(values.GetValue(i), elementType);
        }

        public int Count => items.Count;
        public int UpperBound => Lower + items.Count - 1;
        public object this[PBLong index] { get => Get(index.Value); set => Set(index.Value, value); }

        protected object Get(int i)
        {
            if (i < Lower || i > UpperBound) PBRuntimeError.Throw(RuntimeErrorCode.ArrayBoundsExceeded, new object[] { i });
            return items[i - Lower];
        }
        protected void Set(int i, object v)
        {
            if (i < Lower || (Bounded && i > UpperBound)) PBRuntimeError.Throw(RuntimeErrorCode.ArrayBoundsExceeded, new object[] { i });
            Extend(i);
            items[i - Lower] = Coerce(v, ElementType);
        }
        /// <summary>Grows an unbounded array to reach index n; returns n.</summary>
        public int Extend(PBLong n)
        {
            while (!Bounded && UpperBound < n.Value) items.Add(defaultValue);
            return n.Value;
        }
        public void AssignFrom(PBArray source)
        {
            if (Bounded) for (int i = 0; i < items.Count; i++) items[i] = i < source.Count ? Coerce(source.items[i], ElementType) : defaultValue;
            else { items.Clear(); foreach (var o in source.items) items.Add(Coerce(o, ElementType)); }
        }
        public void Add(object v) => Set(UpperBound + 1, v);
        public IEnumerator GetEnumerator() => items.GetEnumerator();

        /// <summary>Converts a value to an element type (PB value types by PBValues, objects as they are).</summary>
        public static object Coerce(object v, Type t)
        {
            if (t == typeof(object) || t.IsInstanceOfType(v)) return v;
            if (t == typeof(PBAny)) return new PBAny(v);
            if (v is PBAny a) v = a.Value;
            if (t.IsInstanceOfType(v) || !typeof(IPBValue).IsAssignableFrom(t)) return v;
            return PBValues.FromObject(v, PBValues.DataTypeOf(t));
        }
    }

    public class PBBoundedArray : PBArray
    {
        public PBBoundedArray(Type elementType, ArrayBounds bounds, Array values) : base(elementType, bounds, values: values) { }
    }
    public class PBUnboundedArray : PBArray
    {
        public PBUnboundedArray(Type elementType, object defaultValue = null) : base(elementType, null, defaultValue) { }
    }
    public class PBBoundedLongArray : PBArray
    {
        public PBBoundedLongArray(ArrayBounds bounds) : base(typeof(PBLong), bounds) { }
        public PBBoundedLongArray(ArrayBounds bounds, PBLong[] values) : base(typeof(PBLong), bounds, values: values) { }
        public new PBLong this[PBLong i] { get => (PBLong)Get(i.Value); set => Set(i.Value, value); }
    }
    public class PBBoundedStringArray : PBArray
    {
        public PBBoundedStringArray(ArrayBounds bounds, PBString[] values) : base(typeof(PBString), bounds, values: values) { }
    }
    public class PBUnboundedStringArray : PBUnboundedArray
    {
        public PBUnboundedStringArray() : base(typeof(PBString)) { }
        public PBUnboundedStringArray(PBString defaultValue) : base(typeof(PBString), defaultValue) { }
        public new PBString this[PBLong i] { get => (PBString)Get(i.Value); set => Set(i.Value, value); }
    }
    public class PBUnboundedLongArray : PBUnboundedArray
    {
        public PBUnboundedLongArray() : base(typeof(PBLong)) { }
        public PBUnboundedLongArray(PBLong value) : this() { Add(value); }
        public PBUnboundedLongArray(PBAny value) : this() { Add(value); }
        public PBUnboundedLongArray(PBLong[] values) : this() { foreach (var v in values) Add(v); }
        public new PBLong this[PBLong i] { get => (PBLong)Get(i.Value); set => Set(i.Value, value); }
    }
    public class PBUnboundedAnyArray : PBUnboundedArray
    {
        public PBUnboundedAnyArray() : base(typeof(PBAny)) { }
        public new PBAny this[PBLong i] { get => (PBAny)Get(i.Value); set => Set(i.Value, value); }
    }
}
