/*
 * Declares the dual COM interface _BelrovioHelpMessage, with the same GUID as the
 * BelrovioHelpMessage coclass interface, so an object created through that coclass can be used
 * through these members. Early-bound calls go through vtable slots, which follow declaration
 * order, so reordering members breaks them even when the DispIds stay the same.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface with a single method at DispId 0x60030004.
    /// </summary>
    [Guid("F09A42C9-3549-402C-B5C1-6D9C2C76936D"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), ComImport]
    public interface _BelrovioHelpMessage
    {
        /// <summary>
        /// x is a float, so it crosses as a 4-byte single; changing it to double would change the
        /// vtable signature.
        /// </summary>
        [DispId(0x68030002)]
        float x { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        float Y { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        /// <summary>
        /// Message has the lowest DispId here, and its value crosses as a BSTR in both directions.
        /// </summary>
        [DispId(0x68030000)]
        string Message { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// The result of Display comes back as a VARIANT, so callers receive object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030004)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Display();
    }
}
