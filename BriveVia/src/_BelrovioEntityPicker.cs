/*
 * Declares a dual COM interface whose form id, form type id and connection string are properties
 * kept in the control, with SetNull as its only method. Every get, set and call is forwarded by
 * the runtime to the control.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Single-member dual interface. Its one DispId, 0x6003001b, must match the control's type
    /// library.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("BF30F591-6F6A-4325-A5C3-9109ECADF382"), ComImport]
    public interface _BelrovioEntityPicker
    {
        /// <summary>
        /// FormID and FormTypeID are 32-bit ints with DispIds 0x68030002 and 0x68030001, which
        /// descend in declaration order.
        /// </summary>
        [DispId(0x68030002)]
        int FormID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        int FormTypeID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        /// <summary>
        /// The connection string uses DispId 0x68030000, as it does in the account picker
        /// interface, and crosses as a BSTR.
        /// </summary>
        [DispId(0x68030000)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// Returns a VARIANT, so callers receive object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
    }
}
