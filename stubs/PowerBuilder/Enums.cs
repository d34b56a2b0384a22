// Stand-in for the PowerBuilder .NET runtime: the enumerations, their value wrappers (PBIconValue ...),
// the metadata attributes of the generated classes, the event delegates, and the namespaces that
// c__m_gift_operator.cs imports without using them.
using System;

namespace Sybase.PowerBuilder
{
    public enum PBGroupType { Application, Window, Menu, Visual, PBFunction, LocalFunctionGroup }
    public enum PBEventTokens
    {
        CREATE, Clicked, RETURN, WINDOW, WM_NULL, dberror, doubleclicked, losefocus, mousemove, pbm_bnclicked,
        pbm_cbnmodified, pbm_close, pbm_closequery, pbm_dwnchanging, pbm_dwnitemchange, pbm_dwnitemvalidationerror,
        pbm_dwnkey, pbm_dwnlbuttonclk, pbm_dwnprocessenter, pbm_dwnrbuttondown, pbm_dwnrowchange, pbm_dwnrowchanging,
        pbm_dwnvscroll, pbm_enmodified, pbm_keydown, pbm_open, pbm_setfocus, pbm_size, selectionchanged, timer
    }
    public enum PBFunctionType { Function, LocalFunction, External }
    public enum PBModifier { None, PUBLIC, Private, DefaultAccess }
    public enum VariableTypeKind { Instance, Variables }
    public enum RuntimeErrorCode { FunctionLoadFailed, BadFunctionSpecified, DivideByZero, NullObjectReference, ArrayBoundsExceeded, ObjectNotFound, EventNotFound }
    public enum PBDataType { String, Int, UInt, Long, ULong, Real, Double, Decimal, Boolean, Date, Time, DateTime, Blob, Any }

    public enum PBFontCharSet { ANSI, GB2312 }
    public enum PBFontPitch { Variable, Fixed }
    public enum PBFontFamily { Swiss, Modern }
    public enum PBBorderStyle { Lowered }
    public enum PBAlignment { Left, Center }
    public enum PBIcon { Information, StopSign, Exclamation, Question, None }
    public enum PBButton { OK, OKCancel, YesNo, YesNoCancel, RetryCancel, AbortRetryIgnore }
    public enum PBRowFocusInd { Off, FOCUSRECT, Hand }
    public enum PBToolbarAlignment { AlignAtTop, AlignAtBottom, AlignAtLeft, AlignAtRight, Floating }
    public enum PBKeyCode { Enter, Escape, Tab, Backspace, Delete, Up, Down, Left, Right, PageUp, PageDown, Home, End, Space, KeyF1, KeyF2, KeyF3, KeyF4, KeyF5 }
    public enum PBConvertType { XPixelsToUnits, YPixelsToUnits, XUnitsToPixels, YUnitsToPixels }
    public enum PBDWBuffer { Primary, Delete, Filter }
    public enum PBTrigEvent { Clicked }
    public enum PBSaveAsType { Text, CSV, Excel }
    public enum PBFileMode { LineMode, StreamMode }
    public enum PBFileAccess { Read, Write }
    public enum PBFileLock { LockReadWrite, LockRead, LockWrite, Shared }
    public enum PBWriteMode { Append, Replace }
    public enum PBMaskDataType { String }
    public enum PBMailLogonOption { NewSession }
    public enum PBMailReturnCode { Success, Failure, LogonFailure, UserAbort }
    public enum PBArrangeTypes { Cascade, Layer, Tile, TileHorizontal, Icons }
    public enum PBExceptionAction { ExceptionFail, ExceptionIgnore, ExceptionRetry, ExceptionSubstituteReturnValue }

    /// <summary>A PowerScript enumerated value (PBIconValue, PBKeyCodeValue ...): the enum member, comparable with ==.</summary>
    public class PBEnumValue<E> where E : struct
    {
        public readonly E Value;
        public PBEnumValue(E v) { Value = v; }
        public static PBBoolean operator ==(PBEnumValue<E> a, PBEnumValue<E> b) =>
            (object)a == null || (object)b == null ? PBBoolean.NullValue : (PBBoolean)a.Value.Equals(b.Value);
        public static PBBoolean operator !=(PBEnumValue<E> a, PBEnumValue<E> b) => !(a == b);
        public override bool Equals(object o) => o is PBEnumValue<E> e && e.Value.Equals(Value);
        public override int GetHashCode() => Value.GetHashCode();
        public override string ToString() => Value + "!";
    }
    public class PBFontCharSetValue : PBEnumValue<PBFontCharSet> { public PBFontCharSetValue(PBFontCharSet v) : base(v) { } public static implicit operator PBFontCharSetValue(PBFontCharSet v) => new PBFontCharSetValue(v); }
    public class PBFontPitchValue : PBEnumValue<PBFontPitch> { public PBFontPitchValue(PBFontPitch v) : base(v) { } public static implicit operator PBFontPitchValue(PBFontPitch v) => new PBFontPitchValue(v); }
    public class PBFontFamilyValue : PBEnumValue<PBFontFamily> { public PBFontFamilyValue(PBFontFamily v) : base(v) { } public static implicit operator PBFontFamilyValue(PBFontFamily v) => new PBFontFamilyValue(v); }
    public class PBBorderStyleValue : PBEnumValue<PBBorderStyle> { public PBBorderStyleValue(PBBorderStyle v) : base(v) { } public static implicit operator PBBorderStyleValue(PBBorderStyle v) => new PBBorderStyleValue(v); }
    public class PBAlignmentValue : PBEnumValue<PBAlignment> { public PBAlignmentValue(PBAlignment v) : base(v) { } public static implicit operator PBAlignmentValue(PBAlignment v) => new PBAlignmentValue(v); }
    public class PBIconValue : PBEnumValue<PBIcon> { public PBIconValue(PBIcon v) : base(v) { } }
    public class PBButtonValue : PBEnumValue<PBButton> { public PBButtonValue(PBButton v) : base(v) { } }
    public class PBRowFocusIndValue : PBEnumValue<PBRowFocusInd> { public PBRowFocusIndValue(PBRowFocusInd v) : base(v) { } }
    public class PBToolbarAlignmentValue : PBEnumValue<PBToolbarAlignment> { public PBToolbarAlignmentValue(PBToolbarAlignment v) : base(v) { } }
    public class PBKeyCodeValue : PBEnumValue<PBKeyCode> { public PBKeyCodeValue(PBKeyCode v) : base(v) { } }
    public class PBConvertTypeValue : PBEnumValue<PBConvertType> { public PBConvertTypeValue(PBConvertType v) : base(v) { } }
    public class PBDWBufferValue : PBEnumValue<PBDWBuffer> { public PBDWBufferValue(PBDWBuffer v) : base(v) { } }
    public class PBTrigEventValue : PBEnumValue<PBTrigEvent> { public PBTrigEventValue(PBTrigEvent v) : base(v) { } public static implicit operator PBTrigEventValue(PBTrigEvent v) => new PBTrigEventValue(v); }
    public class PBSaveAsTypeValue : PBEnumValue<PBSaveAsType> { public PBSaveAsTypeValue(PBSaveAsType v) : base(v) { } }
    public class PBFileModeValue : PBEnumValue<PBFileMode> { public PBFileModeValue(PBFileMode v) : base(v) { } }
    public class PBFileAccessValue : PBEnumValue<PBFileAccess> { public PBFileAccessValue(PBFileAccess v) : base(v) { } }
    public class PBFileLockValue : PBEnumValue<PBFileLock> { public PBFileLockValue(PBFileLock v) : base(v) { } }
    public class PBWriteModeValue : PBEnumValue<PBWriteMode> { public PBWriteModeValue(PBWriteMode v) : base(v) { } }
    public class PBMaskDataTypeValue : PBEnumValue<PBMaskDataType> { public PBMaskDataTypeValue(PBMaskDataType v) : base(v) { } }
    public class PBMailLogonOptionValue : PBEnumValue<PBMailLogonOption> { public PBMailLogonOptionValue(PBMailLogonOption v) : base(v) { } }
    public class PBMailReturnCodeValue : PBEnumValue<PBMailReturnCode> { public PBMailReturnCodeValue(PBMailReturnCode v) : base(v) { } }
    public class PBArrangeTypesValue : PBEnumValue<PBArrangeTypes> { public PBArrangeTypesValue(PBArrangeTypes v) : base(v) { } }
    public class PBExceptionActionValue : PBEnumValue<PBExceptionAction> { public PBExceptionActionValue(PBExceptionAction v) : base(v) { } }

    // Event delegates, named after their signatures.
    public delegate PBLong PBM_EventHandler();
    public delegate PBLong PBM_EventHandler_l(PBLong a);
    public delegate PBLong PBM_EventHandler_i(PBInt a);
    public delegate PBLong PBM_EventHandler_ll(PBLong a, PBLong b);
    public delegate PBLong PBM_EventHandler_ii(PBInt a, PBInt b);
    public delegate PBLong PBM_EventHandler_uii(PBULong flags, PBInt x, PBInt y);
    public delegate PBLong PBM_EventHandler_key(PBKeyCodeValue key, PBULong keyflags);
    public delegate PBLong PBM_EventHandler_dwn_ldws(PBLong row, PBDWObject dwo, PBString data);
    public delegate PBLong PBM_EventHandler_dwn_iildw(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo);
    public delegate PBLong PBM_EventHandler_dwn_error(PBLong code, PBString sqlsyntax, PBString sqlerrtext, PBDWBufferValue buffer, PBLong row);
    public delegate void PBErrorHandler_4s(PBUInt errornumber, PBString errortext, PBString errorwindowmenu, PBString errorobject, PBString errorscript, PBUInt errorline, ref PBExceptionActionValue action, ref PBAny returnvalue);

    // Metadata of the generated classes: kept, read by the runtime only where noted.
    [AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
    public class PBGroupAttribute : Attribute
    {
        public string Name, Library, Extra; public PBGroupType GroupType;
        public PBGroupAttribute(string name, PBGroupType type, string library = null, string extra = null) { Name = name; GroupType = type; Library = library; Extra = extra; }
    }
    /// <summary>Name, value, type triples of a class's initial property values (the generated _init applies them).</summary>
    [AttributeUsage(AttributeTargets.All)]
    public class PBFieldInfoCollectionAttribute : Attribute
    {
        public object[] Fields;
        public PBFieldInfoCollectionAttribute(params object[] fields) { Fields = fields; }
    }
    [AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
    public class PBVariableAttribute : Attribute
    {
        public VariableTypeKind VariableTypeKind; public string Name, Type, Declaration; public Type PBType; public object InitialValue; public PBModifier Modifier;
        public PBVariableAttribute() { }
        public PBVariableAttribute(VariableTypeKind kind) { VariableTypeKind = kind; }
        public PBVariableAttribute(VariableTypeKind kind, string name, object a, string scope, object init, object type, string decl)
            : this(kind, name, a, scope, init, type, PBModifier.None, decl) { }
        public PBVariableAttribute(string name, object a, string scope, object init, object type, PBModifier modifier, string decl)
            : this(VariableTypeKind.Instance, name, a, scope, init, type, modifier, decl) { }
        public PBVariableAttribute(VariableTypeKind kind, string name, object a, string scope, object init, object type, PBModifier modifier, string decl)
        { VariableTypeKind = kind; Name = name; InitialValue = init; PBType = type as Type; Modifier = modifier; Declaration = decl; }
    }
    /// <summary>Marks the method of a PowerScript event; TriggerEvent/PostEvent find unhooked events by this name.</summary>
    [AttributeUsage(AttributeTargets.Method)]
    public class PBEventAttribute : Attribute { public string Name; public PBEventAttribute(string name) { Name = name; } }
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public class PBEventTokenAttribute : Attribute { public PBEventTokens Token; public PBEventTokenAttribute(PBEventTokens token) { Token = token; } }
    [AttributeUsage(AttributeTargets.Method)]
    public class PBFunctionAttribute : Attribute
    {
        public string Name, Dll; public string[] Arguments; public PBModifier Modifier; public PBFunctionType FunctionType;
        public PBFunctionAttribute(string name, string[] arguments, PBModifier modifier, PBFunctionType type, string dll = null)
        { Name = name; Arguments = arguments; Modifier = modifier; FunctionType = type; Dll = dll; }
    }
    [AttributeUsage(AttributeTargets.All)] public class PBNoImplementAttribute : Attribute { }
    [AttributeUsage(AttributeTargets.All)] public class PBNameAttribute : Attribute { public string Name; public PBNameAttribute(string name) { Name = name; } }
    [AttributeUsage(AttributeTargets.Parameter)] public class PBReadOnlyAttribute : Attribute { }
}

// Namespaces exist in an assembly only through a type in them.
namespace Sybase.PowerBuilder.Reporting { class NamespaceMarker { } }
namespace Sybase.PowerBuilder.Web.UI { class NamespaceMarker { } }
namespace Sybase.PowerBuilder.ASP.Tags { class NamespaceMarker { } }
