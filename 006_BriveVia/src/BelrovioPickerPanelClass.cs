using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Licensed picker panel. SetNull and SetCustomID return VARIANTs, while InitializeListBox,
    /// Refresh and AllRefresh return nothing.
    /// </summary>
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    [ComSourceInterfaces("BriveVia.__BelrovioPickerPanel\0\0")]
    [Guid("461426ED-EE49-46EF-B6AE-6E559B4CE875")]
    public class BelrovioPickerPanelClass : _BelrovioPickerPanel, BelrovioPickerPanel, __BelrovioPickerPanel_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809398)]
        public virtual extern void InitializeListBox();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610809408)]
        public virtual extern object SetNull();
        /// <summary>
        /// The ID is passed by reference, so the caller's variable may be changed by the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610809409)]
        public virtual extern object SetCustomID([In][Out] ref int ID);
        /// <summary>
        /// Refresh and AllRefresh are separate dispatch ids, 1610809411 and 1610809412; do not
        /// merge or swap them.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809411)]
        public virtual extern void Refresh();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809412)]
        public virtual extern void AllRefresh();
    }
}
