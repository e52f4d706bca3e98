/*
 * Declares the selector control's COM interface, through which managed code reads and writes its
 * properties and calls its methods. The runtime routes every call to the COM object, so no member
 * has a managed body. Strings cross as BSTRs, bool as VARIANT_BOOL and int as a 32-bit integer.
 * The DispIds are not in declaration order: 0x6803004a follows 0x68030023, and methods sit between
 * properties. Members must therefore never be re-sorted by DispId.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Hidden interface. With no InterfaceType it is bound as dual, so member order fixes the vtable
    /// slots, and every DispId must match the control's type library.
    /// </summary>
    [ComImport, Guid("E1CE9D84-B834-42DB-A767-891908A6D188"), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface BelrovioSelector___v2
    {
        /// <summary>
        /// Passes one BSTR in and gets a new BSTR back. A null managed string crosses as a null
        /// BSTR. The marshaler copies the returned BSTR into a managed string and frees the
        /// unmanaged one.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003003c)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SolveQuotes([In, MarshalAs(UnmanagedType.BStr)] string Str);

        /// <summary>
        /// The getter and setter share one DispId, and COM tells them apart by invoke kind
        /// (property get or property put). Both accessors must therefore carry the same value.
        /// </summary>
        [DispId(0x68030038)]
        bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030038)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030038)] [param: In] set; }

        /// <summary>
        /// Takes and returns nothing. Any effect shows only through the control's own state and the
        /// properties read afterwards.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030045)]
        void Refresh();

        /// <summary>
        /// A read-write property with its own DispId and slot. It is separate from the SetNull
        /// method below, so writing it and calling SetNull are two different calls into the
        /// control.
        /// </summary>
        [DispId(0x68030037)]
        bool IsNull { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030037)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030037)] [param: In] set; }

        /// <summary>
        /// Both directions marshal as BSTR. An empty string and null are distinct on the COM side:
        /// an empty BSTR versus a null pointer.
        /// </summary>
        [DispId(0x68030036)]
        string OLEConnectionString { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030036)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030036)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A 32-bit integer in both directions, so values outside the Int32 range cannot be
        /// represented.
        /// </summary>
        [DispId(0x68030035)]
        int ID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030035)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030035)] [param: In] set; }

        /// <summary>
        /// UnmanagedType.Struct makes the return a VARIANT. The caller gets it boxed as whatever
        /// managed type matches its variant type, or null for VT_EMPTY, so the result must be
        /// type-checked before use.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030049)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();

        /// <summary>
        /// Another 32-bit integer property, with the same get/put pairing as ID under a separate
        /// DispId.
        /// </summary>
        [DispId(0x68030034)]
        int ParentID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030034)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030034)] [param: In] set; }

        [DispId(0x68030033)]
        string Description { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030033)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030033)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// Like Description, a BSTR property whose accessors share one DispId.
        /// </summary>
        [DispId(0x68030032)]
        string Alt { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030032)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030032)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// The lower-case name is kept as the type library declares it. Only DispId and slot
        /// position bind it, not the name's spelling.
        /// </summary>
        [DispId(0x68030031)]
        int prvID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030031)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030031)] [param: In] set; }

        [DispId(0x68030030)]
        string ViewMajor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030030)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030030)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(0x6803002f)]
        string ViewMinor { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002f)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002f)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// The string goes to the control unchanged as a BSTR. Nothing here checks or escapes its
        /// content.
        /// </summary>
        [DispId(0x6803002e)]
        string WhereClauseOfList { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002e)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002e)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// A separate property from WhereClauseOfList, with its own DispId, so setting one does not
        /// set the other in this declaration.
        /// </summary>
        [DispId(0x6803002d)]
        string WhereClauseOfTree { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002d)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002d)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        [DispId(0x6803002c)]
        string Caption { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002c)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002c)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }

        /// <summary>
        /// VARIANT_BOOL carries true as -1 and false as 0. The marshaler converts these to and from
        /// the managed bool.
        /// </summary>
        [DispId(0x6803002b)]
        bool RightToLeft { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002b)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002b)] [param: In] set; }

        [DispId(0x6803002a)]
        bool JustShowName { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002a)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803002a)] [param: In] set; }

        [DispId(0x68030029)]
        int PositionID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030029)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030029)] [param: In] set; }

        [DispId(0x68030028)]
        int userID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030028)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030028)] [param: In] set; }

        [DispId(0x68030027)]
        int EmployeeID { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030027)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030027)] [param: In] set; }

        [DispId(0x68030026)]
        bool OnlySelLeafInTree { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030026)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030026)] [param: In] set; }

        [DispId(0x68030025)]
        bool ISVisiblePlus { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030025)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030025)] [param: In] set; }

        [DispId(0x68030024)]
        bool SupportAlternative { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030024)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030024)] [param: In] set; }

        [DispId(0x68030023)]
        bool ShowAlternative { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030023)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030023)] [param: In] set; }

        /// <summary>
        /// The DispId jumps to 0x6803004a here while the slot stays right after ShowAlternative.
        /// Its position in the vtable comes from this place in the list, not from the number.
        /// </summary>
        [DispId(0x6803004a)]
        bool ApplySecurityOnAccounts { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803004a)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803004a)] [param: In] set; }

        /// <summary>
        /// A method declared among the properties. Its slot lies between ApplySecurityOnAccounts
        /// and LevelizedSelection, and moving it would shift the next slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030050)]
        void SelectAllText();

        /// <summary>
        /// The last slot. A member added below it keeps every earlier slot in place, while one
        /// inserted above it would move this one.
        /// </summary>
        [DispId(0x68030051)]
        bool LevelizedSelection { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030051)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030051)] [param: In] set; }
    }
}
