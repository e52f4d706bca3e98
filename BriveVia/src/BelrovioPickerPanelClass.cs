/*
 * Wraps a licensed ActiveX picker panel. Every member forwards through the runtime to the control
 * by dispatch id. The class has no fields, so a value read back is whatever the control holds, not
 * a cached copy of what was set. Most properties are read-write ints, strings and bools, plus two
 * OLE_COLOR colors and a StdFont. UserName, SysUserName, PositionName and UserTitle are the four
 * get-only members. InitializeListBox, Refresh and AllRefresh are void calls into the control,
 * while SetNull and SetCustomID return VARIANTs, and SetCustomID can also write back to the
 * caller's int.
 */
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
        /// <summary>
        /// UserName is get-only, so managed code can read it but not assign it; each read marshals
        /// a new string from the control's BSTR.
        /// </summary>
        [DispId(1745027099)]
        public virtual extern string UserName
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027099)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        /// <summary>
        /// userID is a read-write int. Its lowercase first letter does not affect the call, because
        /// dispatch goes by the id and not the name.
        /// </summary>
        [DispId(1745027098)]
        public virtual extern int userID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027098)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027098)]
            [param: In]
            set;
        }
        /// <summary>
        /// SysUserName is get-only and comes back as a newly marshalled BSTR on each read.
        /// </summary>
        [DispId(1745027097)]
        public virtual extern string SysUserName
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027097)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        /// <summary>
        /// PositionName is get-only and returned as a VARIANT, so its managed type follows what the
        /// control returns. A VT_BSTR arrives as string, VT_EMPTY as null and VT_NULL as
        /// DBNull.Value, so a direct cast to string fails in the last case.
        /// </summary>
        [DispId(1745027096)]
        public virtual extern object PositionName
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027096)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
        }
        /// <summary>
        /// UserTitle is get-only like UserName and has no setter to dispatch to.
        /// </summary>
        [DispId(1745027095)]
        public virtual extern string UserTitle
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027095)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        /// <summary>
        /// SelectedButton is a 16-bit short; no button values are defined on the managed side.
        /// </summary>
        [DispId(1745027094)]
        public virtual extern short SelectedButton
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027094)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027094)]
            [param: In]
            set;
        }
        /// <summary>
        /// ViewMajor is a read-write BSTR passed to the control unchanged.
        /// </summary>
        [DispId(1745027092)]
        public virtual extern string ViewMajor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027092)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027092)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// IsNull is a read-write bool property here, unlike the multi-select's get-only IsNull, so
        /// managed code can assign the null flag directly.
        /// </summary>
        [DispId(1745027091)]
        public virtual extern bool IsNull
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027091)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027091)]
            [param: In]
            set;
        }
        /// <summary>
        /// ViewMinor has its own dispatch id, so setting it leaves ViewMajor as it was.
        /// </summary>
        [DispId(1745027090)]
        public virtual extern string ViewMinor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027090)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027090)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// OurCorporation is a read-write 32-bit int passed through unchanged.
        /// </summary>
        [DispId(1745027089)]
        public virtual extern int OurCorporation
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027089)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027089)]
            [param: In]
            set;
        }
        /// <summary>
        /// OLEConnectionString is held by the control and sent as a new BSTR on each set.
        /// </summary>
        [DispId(1745027088)]
        public virtual extern string OLEConnectionString
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027088)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027088)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// PositionID is an int with its own id, separate from the VARIANT-typed PositionName.
        /// </summary>
        [DispId(1745027087)]
        public virtual extern int PositionID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027087)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027087)]
            [param: In]
            set;
        }
        /// <summary>
        /// EmployeeName is a read-write BSTR, unlike the get-only user strings above.
        /// </summary>
        [DispId(1745027086)]
        public virtual extern string EmployeeName
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027086)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027086)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// EmployeeID is a read-write 32-bit int, with [param: In] so nothing is copied back on
        /// set.
        /// </summary>
        [DispId(1745027085)]
        public virtual extern int EmployeeID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            [param: In]
            set;
        }
        /// <summary>
        /// ID is a read-write int. SetCustomID also takes an int, but by reference, so the two
        /// paths differ in whether the caller's variable can change.
        /// </summary>
        [DispId(1745027084)]
        public virtual extern int ID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027084)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027084)]
            [param: In]
            set;
        }
        /// <summary>
        /// BackColor is an OLE_COLOR in 0x00BBGGRR order, so white is 0x00FFFFFF and pure blue is
        /// 0x00FF0000.
        /// </summary>
        [DispId(1745027083)]
        [ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint BackColor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027083)]
            [return: ComAliasName("stdole.OLE_COLOR")]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027083)]
            [param: In]
            [param: ComAliasName("stdole.OLE_COLOR")]
            set;
        }
        /// <summary>
        /// ForeColor uses the same OLE_COLOR layout, so a System.Drawing.Color must be converted to
        /// this order before it is set.
        /// </summary>
        [DispId(1745027082)]
        [ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint ForeColor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027082)]
            [return: ComAliasName("stdole.OLE_COLOR")]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027082)]
            [param: In]
            [param: ComAliasName("stdole.OLE_COLOR")]
            set;
        }
        /// <summary>
        /// Enabled is a VARIANT_BOOL, with true sent as -1 and false as 0.
        /// </summary>
        [DispId(1745027081)]
        public virtual extern bool Enabled
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            [param: In]
            set;
        }
        /// <summary>
        /// Font here uses dispatch id 1745027080, inside this control's own range, unlike the date
        /// control's Font at -512, so the two are reached through different ids although both
        /// return StdFont.
        /// </summary>
        [DispId(1745027080)]
        public virtual extern stdole.StdFont Font
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }
        /// <summary>
        /// JustShowName is a plain VARIANT_BOOL flag; any nonzero value read back is true.
        /// </summary>
        [DispId(1745027079)]
        public virtual extern bool JustShowName
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            [param: In]
            set;
        }
        /// <summary>
        /// Caption crosses as a BSTR: a new string on each get and a freshly marshalled BSTR on
        /// each set.
        /// </summary>
        [DispId(1745027078)]
        public virtual extern string Caption
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// ParentID is a read-write int passed to the control unchanged.
        /// </summary>
        [DispId(1745027077)]
        public virtual extern int ParentID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [param: In]
            set;
        }
        /// <summary>
        /// Description is a read-write BSTR with no managed-side processing.
        /// </summary>
        [DispId(1745027076)]
        public virtual extern string Description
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
        /// <summary>
        /// Alt is a read-write BSTR forwarded as given.
        /// </summary>
        [DispId(1745027075)]
        public virtual extern string Alt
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
        /// WhereClauseOfList and WhereClauseOfTree are separate strings with separate ids, so
        /// setting one does not change the other on the managed side.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern string WhereClauseOfList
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
        /// WhereClauseOfTree is passed to the control as a BSTR unchanged, with no check of its
        /// text here.
        /// </summary>
        [DispId(1745027073)]
        public virtual extern string WhereClauseOfTree
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// RightToLeft is a VARIANT_BOOL with its own dispatch id.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern bool RightToLeft
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [param: In]
            set;
        }
        /// <summary>
        /// InitializeListBox returns void, so the only failure signal is an error HRESULT, which
        /// surfaces as a COMException.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809398)]
        public virtual extern void InitializeListBox();
        /// <summary>
        /// SetNull returns a VARIANT, so the object's managed type depends on the variant the
        /// control returns, with VT_EMPTY arriving as null.
        /// </summary>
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
        /// <summary>
        /// AllRefresh takes no arguments and returns nothing, so a failing HRESULT, surfaced as a
        /// COMException, is its only result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809412)]
        public virtual extern void AllRefresh();
    }
}
