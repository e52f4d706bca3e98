namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Single-member dual interface. Its one DispId, 0x6003001b, must match the control's type
    /// library.
    /// </summary>
    [TypeLibType((short) 0x10d0), Guid("BF30F591-6F6A-4325-A5C3-9109ECADF382"), ComImport]
    public interface _BelrovioEntityPicker
    {
        /// <summary>
        /// Returns a VARIANT, so callers receive object.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
    }
}
