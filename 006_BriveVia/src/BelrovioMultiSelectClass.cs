using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Licensed multi-select list; AddID, IsFull, FillList and SetNull each report their outcome as
    /// a bool.
    /// </summary>
    [ComImport]
    [Guid("802EF445-81CD-4345-9E97-39B3B31ABC42")]
    [ComSourceInterfaces("BriveVia.__BelrovioMultiSelect\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    public class BelrovioMultiSelectClass : _BelrovioMultiSelect, BelrovioMultiSelect, __BelrovioMultiSelect_Event
    {
        /// <summary>
        /// The ID is passed by reference, so the control may write back to the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809352)]
        public virtual extern bool AddID([In][Out] ref int inID);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809358)]
        public virtual extern bool IsFull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809359)]
        public virtual extern bool FillList();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809360)]
        public virtual extern bool SetNull();
    }
}
