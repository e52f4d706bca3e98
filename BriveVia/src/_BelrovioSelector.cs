/*
 * Declares the dual COM interface _BelrovioSelector, with the same GUID as the BelrovioSelector
 * coclass interface, through which managed code sets the selector's connection, view and filter
 * strings, its display flags and its user-context ids, reads or sets the chosen ID, and calls its
 * methods. Most properties count down from 0x68030038 to 0x68030023, while ApplySecurityOnAccounts
 * at 0x6803004A and LevelizedSelection at 0x68030051 sit outside that run. Vtable slots follow
 * declaration order, so members must not be reordered.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual dispatch interface of the selector; DispIds are not contiguous, so each must be copied
    /// exactly from the type library.
    /// </summary>
    [Guid("1AE57BC3-A924-4EC0-9EF3-5F160A2BDCE9")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioSelector
    {
        /// <summary>
        /// Takes the string by value as a BSTR and returns a new BSTR; the input is not passed by
        /// reference.
        /// </summary>
        [DispId(0x6003003C)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SolveQuotes([In] [MarshalAs(UnmanagedType.BStr)] string Str);
        [DispId(0x68030038)]
        bool Enabled { [DispId(0x68030038)] get; [param: In] [DispId(0x68030038)] set; }
        /// <summary>
        /// Refresh is declared void, but the call still returns an HRESULT underneath, and a
        /// failure is raised as an exception.
        /// </summary>
        [DispId(0x60030045)]
        void Refresh();
        /// <summary>
        /// Unlike the read-only IsNull of the multi-select, this IsNull has a setter, and a SetNull
        /// method is declared here as well.
        /// </summary>
        [DispId(0x68030037)]
        bool IsNull { [DispId(0x68030037)] get; [param: In] [DispId(0x68030037)] set; }
        [DispId(0x68030036)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030036)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030036)] set; }
        /// <summary>
        /// ID, ParentID, prvID, PositionID, userID and EmployeeID are all 32-bit ints and cross as
        /// VT_I4.
        /// </summary>
        [DispId(0x68030035)]
        int ID { [DispId(0x68030035)] get; [param: In] [DispId(0x68030035)] set; }
        /// <summary>
        /// Unlike the multi-select's bool SetNull, this one returns a VARIANT as object, which
        /// callers may ignore.
        /// </summary>
        [DispId(0x60030049)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        [DispId(0x68030034)]
        int ParentID { [DispId(0x68030034)] get; [param: In] [DispId(0x68030034)] set; }
        [DispId(0x68030033)]
        string Description { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030033)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030033)] set; }
        [DispId(0x68030032)]
        string Alt { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030032)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030032)] set; }
        [DispId(0x68030031)]
        int prvID { [DispId(0x68030031)] get; [param: In] [DispId(0x68030031)] set; }
        [DispId(0x68030030)]
        string ViewMajor { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030030)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030030)] set; }
        [DispId(0x6803002F)]
        string ViewMinor { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002F)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002F)] set; }
        /// <summary>
        /// The list and the tree each have their own filter string, and each crosses as a BSTR.
        /// </summary>
        [DispId(0x6803002E)]
        string WhereClauseOfList { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002E)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002E)] set; }
        [DispId(0x6803002D)]
        string WhereClauseOfTree { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002D)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002D)] set; }
        [DispId(0x6803002C)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002C)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x6803002C)] set; }
        [DispId(0x6803002B)]
        bool RightToLeft { [DispId(0x6803002B)] get; [param: In] [DispId(0x6803002B)] set; }
        [DispId(0x6803002A)]
        bool JustShowName { [DispId(0x6803002A)] get; [param: In] [DispId(0x6803002A)] set; }
        [DispId(0x68030029)]
        int PositionID { [DispId(0x68030029)] get; [param: In] [DispId(0x68030029)] set; }
        [DispId(0x68030028)]
        int userID { [DispId(0x68030028)] get; [param: In] [DispId(0x68030028)] set; }
        [DispId(0x68030027)]
        int EmployeeID { [DispId(0x68030027)] get; [param: In] [DispId(0x68030027)] set; }
        /// <summary>
        /// Every bool flag here, including OnlySelLeafInTree, ISVisiblePlus and the alternative
        /// flags, crosses as VARIANT_BOOL.
        /// </summary>
        [DispId(0x68030026)]
        bool OnlySelLeafInTree { [DispId(0x68030026)] get; [param: In] [DispId(0x68030026)] set; }
        [DispId(0x68030025)]
        bool ISVisiblePlus { [DispId(0x68030025)] get; [param: In] [DispId(0x68030025)] set; }
        [DispId(0x68030024)]
        bool SupportAlternative { [DispId(0x68030024)] get; [param: In] [DispId(0x68030024)] set; }
        [DispId(0x68030023)]
        bool ShowAlternative { [DispId(0x68030023)] get; [param: In] [DispId(0x68030023)] set; }
        /// <summary>
        /// This DispId is outside the descending block, so it must be copied exactly and not given
        /// a number from that range.
        /// </summary>
        [DispId(0x6803004A)]
        bool ApplySecurityOnAccounts { [DispId(0x6803004A)] get; [param: In] [DispId(0x6803004A)] set; }
        /// <summary>
        /// SelectAllText takes no arguments and returns nothing.
        /// </summary>
        [DispId(0x60030050)]
        void SelectAllText();
        /// <summary>
        /// LevelizedSelection has the highest DispId in the interface even though it is declared
        /// last.
        /// </summary>
        [DispId(0x68030051)]
        bool LevelizedSelection { [DispId(0x68030051)] get; [param: In] [DispId(0x68030051)] set; }
    }
}
