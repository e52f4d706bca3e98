/*
 * Declares a dual COM interface for an edit-style control. The text and selection properties
 * mirror an edit box, Value carries the content as a VARIANT, and SetNull, IsNull and getText work
 * on the same control state. Nothing is held on the managed side: every get, set and call is
 * forwarded by the runtime into the control.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Adding or reordering members shifts the vtable slots.
    /// </summary>
    [Guid("20FB79B0-3BCC-4717-B092-9FA65EBBAB53"), ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioCurrency
    {
        /// <summary>
        /// RightToLeft and Enabled are bools, which a COM interface marshals as VARIANT_BOOL by
        /// default.
        /// </summary>
        [DispId(0x68030009)]
        bool RightToLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] set; }
        [DispId(0x68030008)]
        bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] set; }
        /// <summary>
        /// SelStart and SelLength are 32-bit ints. Nothing here clamps a negative or over-long
        /// value, so the control alone decides what it accepts.
        /// </summary>
        [DispId(0x68030007)]
        int SelStart { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] set; }
        [DispId(0x68030006)]
        int SelLength { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] set; }
        [DispId(0x68030005)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] set; }
        /// <summary>
        /// Value is a VARIANT (UnmanagedType.Struct), so reading it yields an object whose runtime
        /// type depends on what the control stored, and it must be tested before a cast. Text,
        /// declared just above, is always a string.
        /// </summary>
        [DispId(0x68030004)]
        object Value { [return: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] get; [param: In, MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        bool Locked { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] set; }
        /// <summary>
        /// Alignment is a 16-bit short, and the control defines which values it allows.
        /// </summary>
        [DispId(0x68030002)]
        short Alignment { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        string SelText { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        /// <summary>
        /// FontSize is a 32-bit float, so a size such as 8.25 is held exactly, while 10.1 becomes
        /// the nearest single, about 10.1000004.
        /// </summary>
        [DispId(0x68030000)]
        float FontSize { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// Returns a VARIANT, unlike IsNull, which returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030017)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        /// <summary>
        /// The three methods follow all ten properties in the vtable, with DispIds 0x60030017,
        /// 0x60030018 and 0x60030019 in declaration order.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        bool IsNull();
        /// <summary>
        /// The lowercase name must stay as it is, because dispatch-by-name lookups use the type
        /// library spelling.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string getText();
    }
}
