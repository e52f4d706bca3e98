namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Adding or reordering members shifts the vtable slots.
    /// </summary>
    [Guid("20FB79B0-3BCC-4717-B092-9FA65EBBAB53"), ComImport, TypeLibType((short) 0x10d0)]
    public interface _BelrovioCurrency
    {
        /// <summary>
        /// Returns a VARIANT, unlike IsNull, which returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030017)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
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
