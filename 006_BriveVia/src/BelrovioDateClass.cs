using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Licensed control for entering Persian-calendar dates; it cannot be created without a
    /// license.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    [Guid("144DD4EC-FAEE-4BCC-B0FD-42A6E7FEFF32")]
    [ComSourceInterfaces("BriveVia.__BelrovioDate\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BelrovioDateClass : _BelrovioDate, BelrovioDate, __BelrovioDate_Event
    {
        /// <summary>
        /// The date string is passed by reference, so the control may rewrite the caller's string
        /// during validation.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern bool IsValidFarsiDate([In][Out][MarshalAs(UnmanagedType.BStr)] ref string strFarsiDate);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool IsNull();
        /// <summary>
        /// MaxYear and MinYear are shorts, so the year range reported fits within 16 bits.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern short MaxYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern short MinYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DayOfWeek();
        /// <summary>
        /// SetOnlyYear takes the year as a string rather than a number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809394)]
        public virtual extern void SetOnlyYear([In][MarshalAs(UnmanagedType.BStr)] string YearSt);
    }
}
