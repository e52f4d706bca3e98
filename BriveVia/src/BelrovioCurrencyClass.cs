/*
 * Wraps an ActiveX currency-entry control as a COM import class. Constructing it creates the
 * control registered under its CLSID. Each extern member has no managed body: the runtime forwards
 * the call to the control by its dispatch id. The properties carry text, selection, value, layout
 * and lock state, and the three methods clear, test and read the value. Strings cross as BSTRs,
 * Value and SetNull's result cross as VARIANTs, and bools cross as VARIANT_BOOLs, so every
 * conversion happens in the interop marshaller and none happens here.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// The Guid is the CLSID used when the class is constructed, so changing it makes creation
    /// target another class or an unregistered one, which fails with a COMException.
    /// ComSourceInterfaces names the event interface as a \0-separated list ending in \0\0, and the
    /// runtime uses it to connect managed event handlers to the control.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ComSourceInterfaces("BriveVia.__BelrovioCurrency\0\0")]
    [Guid("8D534787-E46A-4158-842C-665F6DCB78F4")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BelrovioCurrencyClass : _BelrovioCurrency, BelrovioCurrency, __BelrovioCurrency_Event
    {
        /// <summary>
        /// The property and both of its accessors must carry the same dispatch id; a getter and
        /// setter with different ids would read one control member and write another.
        /// </summary>
        [DispId(1745027081)]
        public virtual extern bool RightToLeft
        {
            // The getter has no managed body; the runtime makes the dispatch call and converts the
            // returned VARIANT_BOOL so that any nonzero value becomes true.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            get;
            // [param: In] marks the value as flowing only into the control, so nothing is copied
            // back to the caller after the set.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            [param: In]
            set;
        }
        /// <summary>
        /// Enabled is sent as a VARIANT_BOOL: true goes out as -1 and false as 0.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern bool Enabled
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            [param: In]
            set;
        }
        /// <summary>
        /// SelStart and SelLength are 32-bit ints passed through unchanged; no range check happens
        /// on the managed side, so a start or length beyond the text reaches the control as given.
        /// </summary>
        [DispId(1745027079)]
        public virtual extern int SelStart
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            [param: In]
            set;
        }
        [DispId(1745027078)]
        public virtual extern int SelLength
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            [param: In]
            set;
        }
        /// <summary>
        /// Text and SelText are marshalled as BSTRs, so each get builds a new managed string from
        /// the control's buffer, and each set hands the control a BSTR that the marshaller frees
        /// after the call.
        /// </summary>
        [DispId(1745027077)]
        public virtual extern string Text
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Value travels as a VARIANT, so the managed type read back follows the variant type the
        /// control returns: a VT_CY arrives as decimal and VT_EMPTY as null. Setting a plain
        /// decimal sends VT_DECIMAL. Wrapping it in CurrencyWrapper sends VT_CY instead, an int64
        /// scaled by 10000, so 12.5 is stored as 125000.
        /// </summary>
        [DispId(1745027076)]
        public virtual extern object Value
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// Locked is a VARIANT_BOOL like Enabled, with its own dispatch id, so the two flags are
        /// set independently.
        /// </summary>
        [DispId(1745027075)]
        public virtual extern bool Locked
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            [param: In]
            set;
        }
        /// <summary>
        /// Alignment is a 16-bit short, so only -32768 to 32767 can be passed; the meaning of each
        /// value is not defined on the managed side.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern short Alignment
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [param: In]
            set;
        }
        [DispId(1745027073)]
        public virtual extern string SelText
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// FontSize is a 4-byte float, so a size such as 8.25 is exact, but a value needing more
        /// than about seven significant digits is rounded before the control sees it.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern float FontSize
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [param: In]
            set;
        }
        /// <summary>
        /// Returns a VARIANT marshalled as object, not void, so callers get whatever the control
        /// hands back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object SetNull();
        /// <summary>
        /// Dispatch ids here must stay identical to those on BelrovioCurrency___v0, or calls reach
        /// the wrong member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern bool IsNull();
        /// <summary>
        /// Lowercase name kept as published; renaming it does not matter for dispatch, but the
        /// DispId must not change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getText();
    }
}
