/*
 * Declares a hidden COM dispatch interface for a text-entry control. Through it, managed code
 * reads and writes the control's text, selection, value, formatting and state, and calls its
 * null-handling and text methods. Every accessor and method carries InternalCall with Runtime
 * code, so the COM interop layer supplies the call and routes it to the COM object by the listed
 * DispId. Strings cross as BSTRs and Value as a VARIANT.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// The Hidden flag keeps the interface out of type-library browsers. The Guid must equal an
    /// interface ID the COM object accepts in QueryInterface, or casts to this interface fail.
    /// </summary>
    [ComImport]
    [Guid("F91BD2C3-2F23-40AC-BC35-16C5EF7AEFD4")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface BelrovioCurrency___v0
    {
        /// <summary>
        /// Property DispIds descend from 1745027081 here to 1745027072 at FontSize, and each getter
        /// and setter shares its property's DispId. Changing any value breaks dispatch to the
        /// matching COM member.
        /// </summary>
        [DispId(1745027081)]
        bool RightToLeft
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            get;
            // [param: In] makes the new value flow from caller to callee only, so nothing is
            // copied back after the set.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            [param: In]
            set;
        }
        [DispId(1745027080)]
        bool Enabled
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
        /// SelStart and SelLength are plain ints with no range check on this side, so any bound is
        /// enforced inside the COM object.
        /// </summary>
        [DispId(1745027079)]
        int SelStart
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
        int SelLength
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            [param: In]
            set;
        }
        [DispId(1745027077)]
        string Text
        {
            // The returned BSTR is converted to a managed string, and the marshaler frees the
            // native BSTR.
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
        [DispId(1745027076)]
        object Value
        {
            // UnmanagedType.Struct on an object means a VARIANT, so the getter can return any
            // automation type. VT_EMPTY arrives as null and VT_NULL as DBNull.Value.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            // On set, the boxed value becomes a VARIANT chosen by its runtime type: a decimal
            // becomes VT_DECIMAL and a string VT_BSTR.
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745027075)]
        bool Locked
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            [param: In]
            set;
        }
        [DispId(1745027074)]
        short Alignment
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
        string SelText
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
        /// FontSize crosses as a 32-bit float with no conversion.
        /// </summary>
        [DispId(1745027072)]
        float FontSize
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
        /// SetNull returns a VARIANT rather than void, converted the same way as the Value getter.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        bool IsNull();
        /// <summary>
        /// getText is a method separate from the Text property, with its own DispId, and its BSTR
        /// result is marshaled the same way.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getText();
    }
}
