namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Its DispIds jump from 0x08 to 0x0e, so don't renumber them into sequence.
    /// </summary>
    [Guid("2AA37080-4616-444E-9F95-940F50AA2B6E"), TypeLibType((short) 0x10d0), ComImport]
    public interface _BelrovioMultiSelect
    {
        /// <summary>
        /// The id is passed by reference, so the control may modify inID. The bool reports whether
        /// the add happened.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030008)]
        bool AddID([In, Out] ref int inID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000e)]
        bool IsFull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000f)]
        bool FillList();
        /// <summary>
        /// Unlike the other controls' SetNull, this one returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030010)]
        bool SetNull();
    }
}
