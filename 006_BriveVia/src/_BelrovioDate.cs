namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Keep the member order as declared, because the DispIds are not contiguous
    /// (0x1b, then 0x1e onward, then 0x32).
    /// </summary>
    [ComImport, TypeLibType((short) 0x10d0), Guid("9DF1E5B5-C5E5-4305-9F2B-5D3FC69AB679")]
    public interface _BelrovioDate
    {
        /// <summary>
        /// The date string is passed [In, Out], so the control may rewrite it. Read it back after
        /// the call, not just the bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        bool IsValidFarsiDate([In, MarshalAs(UnmanagedType.BStr), Out] ref string strFarsiDate);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        bool IsNull();
        /// <summary>
        /// MaxYear and MinYear return 16-bit shorts, which fit any year value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        short MaxYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        short MinYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DayOfWeek();
        /// <summary>
        /// The year is passed as a BSTR, not a number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030032)]
        void SetOnlyYear([In, MarshalAs(UnmanagedType.BStr)] string YearSt);
    }
}
