namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 0x10d0 marks a hidden, dual, dispatchable interface, so both the vtable order
    /// and the DispIds must match the type library.
    /// </summary>
    [ComImport, Guid("0B2BE0D7-34F5-4EDB-B458-2C90A15FFC1F"), TypeLibType((short) 0x10d0)]
    public interface _BelrovioAccountPicker
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000d)]
        void ShowInitially();
        /// <summary>
        /// Both where-clause strings are [In, Out] BSTRs. The control can replace them, so callers
        /// must read them back after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000f)]
        void GetWhereClause([In] int AccountID, [In] int ClassID, [In, MarshalAs(UnmanagedType.BStr)] string ViewMinor, [In, MarshalAs(UnmanagedType.BStr), Out] ref string WhereClauseOfTree, [In, MarshalAs(UnmanagedType.BStr), Out] ref string WhereClauseOfList);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030013)]
        void ShowInitiallyWithCaption([MarshalAs(UnmanagedType.BStr), In, Out] ref string FrameCaption);
    }
}
