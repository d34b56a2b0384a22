// Stand-in for the PowerBuilder .NET runtime: the enumerations, their value wrappers (PBIconValue ...),
// the metadata attributes of the generated classes, the event delegates, and the namespaces that
// c__m_gift_operator.cs imports without using them.
using System;

namespace Sybase.PowerBuilder
{
    public enum PBGroupType { Application, Window, Menu, Visual, PBFunction, LocalFunctionGroup }
    public enum PBEventTokens
    {
        Clicked, WM_NULL, dberror, doubleclicked, losefocus, mousemove, pbm_bnclicked,
        pbm_cbnmodified, pbm_close, pbm_closequery, pbm_dwnchanging, pbm_dwnitemchange, pbm_dwnitemvalidationerror,
        pbm_dwnkey, pbm_dwnlbuttonclk, pbm_dwnprocessenter, pbm_dwnrbuttondown, pbm_dwnrowchange, pbm_dwnrowchanging,
        pbm_dwnvscroll, pbm_enmodified, pbm_keydown, pbm_lbuttonup, pbm_open, pbm_setfocus, pbm_size, selectionchanged, timer
    }
    public enum PBFunctionType { Function, LocalFunction, External }
    public enum PBModifier { None, PUBLIC, Private, DefaultAccess }
    public enum VariableTypeKind { Instance, Variables }
    /// <summary>Error.Number is the code + 1.</summary>
    public enum RuntimeErrorCode { FunctionLoadFailed, BadFunctionSpecified, DivideByZero, ArrayBoundsExceeded = 4, ObjectNotFound }
    public enum PBDataType { String, Int, UInt, Long, ULong, Real, Double, Decimal, Boolean, Date, Time, DateTime, Blob, Any }

    public enum PBFontCharSet { ANSI, GB2312 }
    public enum PBFontPitch { Variable, Fixed }
    public enum PBFontFamily { Swiss, Modern }
    public enum PBBorderStyle { Lowered }
    public enum PBAlignment { Left, Center }
    /// <summary>
    /// Only part of PowerScript's Icon values: Exclamation! and None! are absent here.
    /// </summary>
    public enum PBIcon { Information, StopSign, Question }
    /// <summary>
    /// Only part of PowerScript's Button values: OKCancel!, RetryCancel! and AbortRetryIgnore! are
    /// absent here.
    /// </summary>
    public enum PBButton { OK, YesNo, YesNoCancel }
    public enum PBRowFocusInd { FOCUSRECT, Hand }
    public enum PBToolbarAlignment { AlignAtTop, AlignAtBottom, AlignAtLeft, AlignAtRight, Floating }
    /// <summary>
    /// Only part of PowerScript's KeyCode values: letter and digit keys and the function keys above
    /// KeyF5 are absent here.
    /// </summary>
    public enum PBKeyCode { Enter, Escape, Tab, Backspace, Delete, Up, Down, Left, Right, PageUp, PageDown, Home, End, Space, KeyF1, KeyF2, KeyF3, KeyF4, KeyF5 }
    public enum PBConvertType { XPixelsToUnits, YPixelsToUnits }
    public enum PBDWBuffer { Primary, Delete, Filter }
    public enum PBTrigEvent { Clicked }
    public enum PBSaveAsType { Text, CSV, Excel }
    public enum PBFileMode { LineMode }
    public enum PBFileAccess { Write }
    public enum PBFileLock { Shared }
    public enum PBWriteMode { Append }
    public enum PBMaskDataType { String }
    public enum PBMailLogonOption { NewSession }
    public enum PBMailReturnCode { Success, LogonFailure, UserAbort }
    public enum PBArrangeTypes { Cascade, Layer, Tile, TileHorizontal, Icons }
    /// <summary>
    /// Has no members in this stub, while PowerScript's ExceptionAction has ExceptionFail!,
    /// ExceptionIgnore!, ExceptionRetry! and ExceptionSubstituteReturnValue!.
    /// </summary>
    public enum PBExceptionAction { }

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
    public class PBFontFamilyValue : PBEnumValue<PBFontFamily> { public PBFontFamilyValue(PBFontFamily v) : base(v) { } }
    public class PBBorderStyleValue : PBEnumValue<PBBorderStyle> { public PBBorderStyleValue(PBBorderStyle v) : base(v) { } public static implicit operator PBBorderStyleValue(PBBorderStyle v) => new PBBorderStyleValue(v); }
    public class PBAlignmentValue : PBEnumValue<PBAlignment> { public PBAlignmentValue(PBAlignment v) : base(v) { } }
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
    public delegate PBLong PBM_EventHandler_ll(PBLong a, PBLong b);
    public delegate PBLong PBM_EventHandler_ii(PBInt a, PBInt b);
    public delegate PBLong PBM_EventHandler_uii(PBULong flags, PBInt x, PBInt y);
    public delegate PBLong PBM_EventHandler_key(PBKeyCodeValue key, PBULong keyflags);
    public delegate PBLong PBM_EventHandler_dwn_ldws(PBLong row, PBDWObject dwo, PBString data);
    public delegate PBLong PBM_EventHandler_dwn_iildw(PBInt xpos, PBInt ypos, PBLong row, PBDWObject dwo);
    public delegate PBLong PBM_EventHandler_dwn_error(PBLong code, PBString sqlsyntax, PBString sqlerrtext, PBDWBufferValue buffer, PBLong row);
    public delegate void PBErrorHandler_4s(PBUInt errornumber, PBString errortext, PBString errorwindowmenu, PBString errorobject, PBString errorscript, PBUInt errorline, ref PBExceptionActionValue action, ref PBAny returnvalue);

    // Metadata of the generated classes: the runtime reads only the names of [PBEvent] and [PBName]; the
    // others keep nothing of what they are given.
    [AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
    public class PBGroupAttribute : Attribute { public PBGroupAttribute(string name, PBGroupType type, string library = null, string extra = null) { } }
    /// <summary>Name, value, type triples of a class's initial property values (the generated _init applies them).</summary>
    [AttributeUsage(AttributeTargets.All)]
    public class PBFieldInfoCollectionAttribute : Attribute { public PBFieldInfoCollectionAttribute(params object[] fields) { } }
    [AttributeUsage(AttributeTargets.All, AllowMultiple = true)]
    public class PBVariableAttribute : Attribute
    {
        public VariableTypeKind VariableTypeKind; public string Name, Type; public Type PBType;   // set as named arguments
        public PBVariableAttribute() { }
        public PBVariableAttribute(VariableTypeKind kind) { }
        public PBVariableAttribute(VariableTypeKind kind, string name, object a, string scope, object init, object type, string decl) { }
        public PBVariableAttribute(string name, object a, string scope, object init, object type, PBModifier modifier, string decl) { }
        public PBVariableAttribute(VariableTypeKind kind, string name, object a, string scope, object init, object type, PBModifier modifier, string decl) { }
    }
    /// <summary>Marks the method of a PowerScript event; TriggerEvent/PostEvent find unhooked events by this name.</summary>
    [AttributeUsage(AttributeTargets.Method)]
    public class PBEventAttribute : Attribute { public string Name; public PBEventAttribute(string name) { Name = name; } }
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public class PBEventTokenAttribute : Attribute { public PBEventTokenAttribute(PBEventTokens token) { } }
    [AttributeUsage(AttributeTargets.Method)]
    public class PBFunctionAttribute : Attribute { public PBFunctionAttribute(string name, string[] arguments, PBModifier modifier, PBFunctionType type, string dll = null) { } }
    [AttributeUsage(AttributeTargets.All)] public class PBNoImplementAttribute : Attribute { }
    [AttributeUsage(AttributeTargets.All)] public class PBNameAttribute : Attribute { public string Name; public PBNameAttribute(string name) { Name = name; } }
    [AttributeUsage(AttributeTargets.Parameter)] public class PBReadOnlyAttribute : Attribute { }
}

// Namespaces exist in an assembly only through a type in them.
namespace Sybase.PowerBuilder.Reporting { class NamespaceMarker { } }
namespace Sybase.PowerBuilder.Web.UI { class NamespaceMarker { } }
namespace Sybase.PowerBuilder.ASP.Tags { class NamespaceMarker { } }
