/*
 * Declares three COM interop interfaces that let managed code call an unmanaged object through the
 * runtime's COM marshalling; none has a managed implementation. The three list the same members,
 * attributes and dispatch IDs and differ only in their GUIDs, so the interface a caller casts to
 * decides which GUID is requested from the object. Strings cross as BSTRs, object members as
 * VARIANTs, and short and int members as 16-bit and 32-bit integers. None carries an InterfaceType
 * attribute, so each is treated as dual, and both member order and dispatch IDs must match the
 * server.
 */
namespace comSaleInvoice
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// ComImport makes a cast of a COM object to this interface call QueryInterface for this GUID;
    /// if the object does not support it, the cast throws InvalidCastException. FHidden only
    /// mirrors the type library's hidden flag and does not change how calls are made.
    /// </summary>
    [ComImport, Guid("8C2B4C6F-F42D-4420-814A-937B3E175B6E"), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface comSaleInvoice1___v0
    {
        /// <summary>
        /// The getter and setter share one dispatch ID because COM tells them apart by invoke kind
        /// (property get versus property put), not by ID.
        /// </summary>
        [DispId(0x68030009)]
        string DataSource { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] set; }

        /// <summary>
        /// The int is passed by reference with In and Out, so the caller's value is sent and
        /// whatever the server writes back replaces it once the call returns; read the variable
        /// again after View if the ID is used later.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000a)]
        bool View([In, Out] ref int CSInvoiceID);

        [DispId(0x68030008)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        void SetUserInfo();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        bool ClearShow();

        /// <summary>
        /// UnmanagedType.Struct on an object marks it as a VARIANT, so the value may arrive as any
        /// VARIANT type; check its runtime type before treating it as a bool or number.
        /// </summary>
        [DispId(0x68030007)]
        object IsInvoice { [return: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get; [param: In, MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] set; }

        [DispId(0x68030006)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        bool UnloadInvoice();

        /// <summary>
        /// The VARIANT result is converted to a managed object whose type depends on what the
        /// server stores, and an empty VARIANT comes back as null.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        object ViewTempDocs();

        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        object ViewFinalDocs();

        /// <summary>
        /// Both arguments are 16-bit, so only -32768 to 32767 can be passed; range-check a larger
        /// int before casting it to short.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        void DoSort([In] short Current, [In] short flexSortCol);

        /// <summary>
        /// Member order sets the vtable slot used by early-bound calls, so inserting, removing or
        /// reordering members would send calls to the wrong server method even though the dispatch
        /// IDs stay correct.
        /// </summary>
        [DispId(0x68030005)]
        short UserID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] set; }

        [DispId(0x68030004)]
        int AccPeriodSpecID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] set; }

        [DispId(0x68030003)]
        short PositionID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] set; }

        [DispId(0x68030002)]
        short EmployeeID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] set; }

        [DispId(0x68030001)]
        int ID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] set; }

        [DispId(0x68030000)]
        string WhereClause { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool SearchInvoice();

        /// <summary>
        /// Both dates are in/out BSTR references, so the server may rewrite either one and the
        /// caller's variables hold the new text afterwards. Only the variables are replaced, never
        /// a string object they pointed to.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool SaveAccDocAgain([In, Out, MarshalAs(UnmanagedType.BStr)] ref string FromDate, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ToDate);

        /// <summary>
        /// A null BSTR from the server arrives as a null managed string, so handle null as well as
        /// an empty string.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030041)]
        string SearchNGetInvoices();
    }
    /// <summary>
    /// A member changed in one of the three interfaces and not the others leaves callers seeing a
    /// different shape depending on which GUID they cast to.
    /// </summary>
    [ComImport, Guid("461C038C-13D1-4211-8D0D-A2DCEDCB5B87"), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface comSaleInvoice1___v1
    {
        [DispId(0x68030009)]
        string DataSource { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] set; }

        /// <summary>
        /// A bool result in COM interop is marshalled by default as VARIANT_BOOL, where true is -1;
        /// the runtime maps any nonzero value to true.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000a)]
        bool View([In, Out] ref int CSInvoiceID);

        [DispId(0x68030008)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        void SetUserInfo();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        bool ClearShow();

        [DispId(0x68030007)]
        object IsInvoice { [return: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get; [param: In, MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] set; }

        [DispId(0x68030006)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        bool UnloadInvoice();

        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        object ViewTempDocs();

        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        object ViewFinalDocs();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        void DoSort([In] short Current, [In] short flexSortCol);

        /// <summary>
        /// UserID is a short while ID and AccPeriodSpecID are int. Assigning an int here needs an
        /// explicit cast that wraps in an unchecked context, so 40000 becomes 40000 - 65536 =
        /// -25536.
        /// </summary>
        [DispId(0x68030005)]
        short UserID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] set; }

        [DispId(0x68030004)]
        int AccPeriodSpecID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] set; }

        [DispId(0x68030003)]
        short PositionID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] set; }

        [DispId(0x68030002)]
        short EmployeeID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] set; }

        [DispId(0x68030001)]
        int ID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] set; }

        [DispId(0x68030000)]
        string WhereClause { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool SearchInvoice();

        /// <summary>
        /// A failed HRESULT from the server surfaces as a COMException, so a false result and a
        /// thrown exception are separate outcomes for the caller to handle.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool SaveAccDocAgain([In, Out, MarshalAs(UnmanagedType.BStr)] ref string FromDate, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ToDate);

        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030041)]
        string SearchNGetInvoices();
    }
    /// <summary>
    /// Attribute order differs from the other two declarations but has no effect; only the GUID
    /// sets which interface is requested.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("8BABD6DA-CB39-49E4-B986-25E4F4037943")]
    public interface comSaleInvoice1___v2
    {
        [DispId(0x68030009)]
        string DataSource { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030009)] set; }

        /// <summary>
        /// C# ref needs a storage location, so the argument must be a variable; to pass the ID
        /// property, copy it into a local and assign the local back after the call if the update
        /// should be kept.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000a)]
        bool View([In, Out] ref int CSInvoiceID);

        [DispId(0x68030008)]
        string UserName { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030008)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030013)]
        void SetUserInfo();

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030014)]
        bool ClearShow();

        [DispId(0x68030007)]
        object IsInvoice { [return: MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] get; [param: In, MarshalAs(UnmanagedType.Struct)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030007)] set; }

        [DispId(0x68030006)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030006)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030015)]
        bool UnloadInvoice();

        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030016)]
        object ViewTempDocs();

        [return: MarshalAs(UnmanagedType.Struct)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030017)]
        object ViewFinalDocs();

        /// <summary>
        /// Nothing is returned, so a server-side failure can only show up as a COMException raised
        /// from the HRESULT.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003001a)]
        void DoSort([In] short Current, [In] short flexSortCol);

        [DispId(0x68030005)]
        short UserID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030005)] set; }

        [DispId(0x68030004)]
        int AccPeriodSpecID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030004)] set; }

        [DispId(0x68030003)]
        short PositionID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] set; }

        [DispId(0x68030002)]
        short EmployeeID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] set; }

        [DispId(0x68030001)]
        int ID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] set; }

        [DispId(0x68030000)]
        string WhereClause { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] set; }

        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030023)]
        bool SearchInvoice();

        /// <summary>
        /// If the server leaves either date unchanged, the caller's variable keeps its original
        /// string after the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003002f)]
        bool SaveAccDocAgain([In, Out, MarshalAs(UnmanagedType.BStr)] ref string FromDate, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ToDate);

        /// <summary>
        /// The returned text's layout is decided by the server, so parsing it depends on the
        /// server's format and not on this declaration.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030041)]
        string SearchNGetInvoices();
    }
}
