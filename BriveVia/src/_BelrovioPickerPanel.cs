/*
 * Declares the early-bound contract that .NET code uses to drive the picker panel COM control,
 * through typed properties and five methods. The runtime wraps the control's object behind this
 * interface and marshals strings as BSTR and VARIANT-typed members as object. Nothing is stored
 * here: every get, set and call goes straight to the control.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual dispatch interface of the picker panel control; the GUID and each DispId must match the
    /// control's type library, or calls bind to the wrong member.
    /// </summary>
    [Guid("2762F89E-3170-40F5-9074-2B3D15E9CA43")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioPickerPanel
    {
        /// <summary>
        /// The interface is dual and has no InterfaceType attribute, so early-bound calls go
        /// through the vtable, whose slots follow declaration order. Reordering, inserting or
        /// removing a member here shifts every later slot, even though each DispId stays the same.
        /// </summary>
        [DispId(0x6803001B)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803001B)] get; }
        [DispId(0x6803001A)]
        int userID { [DispId(0x6803001A)] get; [param: In] [DispId(0x6803001A)] set; }
        [DispId(0x68030019)]
        string SysUserName { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030019)] get; }
        /// <summary>
        /// The value comes back as a VARIANT converted to object. A caller can get a string, a
        /// number, null for VT_EMPTY or DBNull.Value for VT_NULL, so it must check the type before
        /// casting.
        /// </summary>
        [DispId(0x68030018)]
        object PositionName { [return: MarshalAs(UnmanagedType.Struct)] [DispId(0x68030018)] get; }
        [DispId(0x68030017)]
        string UserTitle { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030017)] get; }
        /// <summary>
        /// short limits the value to -32768 through 32767. Assigning an int needs an explicit cast,
        /// which wraps in an unchecked context, so 40000 becomes -25536.
        /// </summary>
        [DispId(0x68030016)]
        short SelectedButton { [DispId(0x68030016)] get; [param: In] [DispId(0x68030016)] set; }
        [DispId(0x68030014)]
        string ViewMajor { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030014)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030014)] set; }
        /// <summary>
        /// bool members cross as VARIANT_BOOL, the COM interop default, so true is -1 rather than 1
        /// on the native side.
        /// </summary>
        [DispId(0x68030013)]
        bool IsNull { [DispId(0x68030013)] get; [param: In] [DispId(0x68030013)] set; }
        [DispId(0x68030012)]
        string ViewMinor { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030012)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030012)] set; }
        [DispId(0x68030011)]
        int OurCorporation { [DispId(0x68030011)] get; [param: In] [DispId(0x68030011)] set; }
        [DispId(0x68030010)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030010)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030010)] set; }
        [DispId(0x6803000F)]
        int PositionID { [DispId(0x6803000F)] get; [param: In] [DispId(0x6803000F)] set; }
        [DispId(0x6803000E)]
        string EmployeeName { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803000E)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x6803000E)] set; }
        [DispId(0x6803000D)]
        int EmployeeID { [DispId(0x6803000D)] get; [param: In] [DispId(0x6803000D)] set; }
        [DispId(0x6803000C)]
        int ID { [DispId(0x6803000C)] get; [param: In] [DispId(0x6803000C)] set; }
        /// <summary>
        /// OLE_COLOR keeps red in the low byte and is not ARGB. A System.Drawing.Color goes in
        /// through ColorTranslator.ToOle and comes back through ColorTranslator.FromOle.
        /// </summary>
        [DispId(0x6803000B), ComAliasName("stdole.OLE_COLOR")]
        uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [DispId(0x6803000B)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [DispId(0x6803000B)] set; }
        [DispId(0x6803000A), ComAliasName("stdole.OLE_COLOR")]
        uint ForeColor { [return: ComAliasName("stdole.OLE_COLOR")] [DispId(0x6803000A)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [DispId(0x6803000A)] set; }
        [DispId(0x68030009)]
        bool Enabled { [DispId(0x68030009)] get; [param: In] [DispId(0x68030009)] set; }
        [DispId(0x68030008)]
        stdole.StdFont Font { [return: MarshalAs(UnmanagedType.Interface)] [DispId(0x68030008)] get; [param: In, MarshalAs(UnmanagedType.Interface)] [DispId(0x68030008)] set; }
        [DispId(0x68030007)]
        bool JustShowName { [DispId(0x68030007)] get; [param: In] [DispId(0x68030007)] set; }
        [DispId(0x68030006)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030006)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030006)] set; }
        [DispId(0x68030005)]
        int ParentID { [DispId(0x68030005)] get; [param: In] [DispId(0x68030005)] set; }
        [DispId(0x68030004)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030004)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        string Alt { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030003)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030003)] set; }
        [DispId(0x68030002)]
        string WhereClauseOfList { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030002)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        string WhereClauseOfTree { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030001)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030001)] set; }
        [DispId(0x68030000)]
        bool RightToLeft { [DispId(0x68030000)] get; [param: In] [DispId(0x68030000)] set; }
        [DispId(0x60030036)]
        void InitializeListBox();
        [DispId(0x60030040)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        /// <summary>
        /// The int is passed by reference, so anything the control writes to it during the call
        /// shows up in the caller's variable afterwards.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x60030041)]
        object SetCustomID(ref int ID);
        /// <summary>
        /// PreserveSig is off by default, so a failing HRESULT from the control surfaces as a
        /// COMException rather than a return code, here as in every other member.
        /// </summary>
        [DispId(0x60030043)]
        void Refresh();
        [DispId(0x60030044)]
        void AllRefresh();
    }
}
