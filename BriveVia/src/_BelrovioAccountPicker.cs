/*
 * Declares the COM surface of an account-picking control as a dual interface. An account id, three
 * class/object id pairs, two id-list strings and a connection string are properties whose values
 * live in the control. GetWhereClause hands the control an account id, a class id and a ViewMinor
 * string, and gets two filter strings back through its reference arguments. The ShowInitially
 * methods act on the control itself. Three read-only ObjectDesc properties return text from it,
 * and every member is an extern call that the runtime forwards.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// A hidden, dual, dispatchable interface, so both the vtable order
    /// and the DispIds must match the type library.
    /// </summary>
    [ComImport, Guid("0B2BE0D7-34F5-4EDB-B458-2C90A15FFC1F"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioAccountPicker
    {
        /// <summary>
        /// Both id lists travel as a single BSTR each rather than as arrays, so the list format and
        /// separator are whatever the control expects. Nothing on this side splits or checks them.
        /// </summary>
        [DispId(0x68030009)]
        string AccountPossibleParentIDs { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] set; }
        [DispId(0x68030008)]
        string AccountPossibleIDs { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] set; }
        [DispId(0x68030007)]
        int AccountID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] set; }
        /// <summary>
        /// The three ClassID/ObjectID pairs take descending DispIds from 0x68030006 down to
        /// 0x68030001, with AccountID above them at 0x68030007. Because member order fixes the
        /// vtable slots, a new pair cannot be slipped in among them without shifting every later
        /// slot.
        /// </summary>
        [DispId(0x68030006)]
        int ClassID1 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] set; }
        [DispId(0x68030005)]
        int ObjectID1 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] set; }
        [DispId(0x68030004)]
        int ClassID2 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        int ObjectID2 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] set; }
        [DispId(0x68030002)]
        int ClassID3 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        int ObjectID3 { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        /// <summary>
        /// The connection string holds DispId 0x68030000, the lowest property id here, and reaches
        /// the control as an unparsed BSTR.
        /// </summary>
        [DispId(0x68030000)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000d)]
        void ShowInitially();
        /// <summary>
        /// Both where-clause strings are [In, Out] BSTRs. The control can replace them, so callers
        /// must read them back after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000f)]
        void GetWhereClause([In] int AccountID, [In] int ClassID, [In, MarshalAs(UnmanagedType.BStr)] string ViewMinor, [In, MarshalAs(UnmanagedType.BStr), Out] ref string WhereClauseOfTree, [In, MarshalAs(UnmanagedType.BStr), Out] ref string WhereClauseOfList);
        /// <summary>
        /// FrameCaption is passed by reference, so after the call the caller's variable holds
        /// whatever string the control left in it, which may no longer be the caption that was
        /// passed in.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030013)]
        void ShowInitiallyWithCaption([MarshalAs(UnmanagedType.BStr), In, Out] ref string FrameCaption);
        /// <summary>
        /// Enabled here has DispId 0x68030014, not the 0x68030008 or 0x68030038 used by the
        /// currency and selector interfaces. The id therefore cannot be copied between these
        /// interfaces.
        /// </summary>
        [DispId(0x68030014)]
        bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030014)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030014)] set; }
        /// <summary>
        /// SetManually is the only member whose DispId starts with 0x4003 rather than 0x6803. Copy
        /// it exactly, because a get or set sent under a different id misses this member.
        /// </summary>
        [DispId(0x40030021)]
        bool SetManually { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x40030021)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x40030021)] set; }
        /// <summary>
        /// ObjectDesc1 through ObjectDesc3 have getters only, so assigning them does not compile
        /// and their text can come only from the control.
        /// </summary>
        [DispId(0x68030017)]
        string ObjectDesc1 { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030017)] get; }
        [DispId(0x68030016)]
        string ObjectDesc2 { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030016)] get; }
        [DispId(0x68030015)]
        string ObjectDesc3 { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030015)] get; }
    }
}
