/*
 * Wraps a licensed ActiveX multi-select list whose data settings are plain forwarded strings: a
 * connection string, two view names, and where and order-by clauses. AddID, IsFull, FillList and
 * SetNull act on the control, while IDs and IsNull read its state back. Every member dispatches by
 * id through the runtime with no managed logic. Nothing here enforces an order, such as setting
 * the clauses before calling FillList.
 */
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
        /// IDs crosses as a BSTR in both directions; its format is produced and parsed only by the
        /// control.
        /// </summary>
        [DispId(1745027079)]
        public virtual extern string IDs
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// IsNull is a get-only property here, unlike the date and currency wrappers where it is a
        /// method, so it is read without parentheses and cannot be assigned.
        /// </summary>
        [DispId(1745027078)]
        public virtual extern bool IsNull
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            get;
        }
        /// <summary>
        /// OrderByClause, WhereClause, ViewMajor and ViewMinor are passed to the control as BSTRs
        /// unchanged; nothing on the managed side checks their text.
        /// </summary>
        [DispId(1745027077)]
        public virtual extern string OrderByClause
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        [DispId(1745027076)]
        public virtual extern string ViewMajor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        [DispId(1745027075)]
        public virtual extern string ViewMinor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// OLEConnectionString is a read-write BSTR handed over exactly as set.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern string OLEConnectionString
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Enabled is a VARIANT_BOOL, with true sent as -1 and false as 0.
        /// </summary>
        [DispId(1745027073)]
        public virtual extern bool Enabled
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [param: In]
            set;
        }
        [DispId(1745027072)]
        public virtual extern string WhereClause
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// The ID is passed by reference, so the control may write back to the caller's variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809352)]
        public virtual extern bool AddID([In][Out] ref int inID);
        /// <summary>
        /// IsFull takes no arguments, and its VARIANT_BOOL result is decided entirely by the
        /// control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809358)]
        public virtual extern bool IsFull();
        /// <summary>
        /// FillList reports its outcome as a bool, so a false result does not throw. A failure the
        /// control reports as an error HRESULT still surfaces as a COMException.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809359)]
        public virtual extern bool FillList();
        /// <summary>
        /// SetNull returns bool here. The date wrapper's SetNull is void, and the currency,
        /// entity-picker and panel versions return VARIANTs.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809360)]
        public virtual extern bool SetNull();
    }
}
