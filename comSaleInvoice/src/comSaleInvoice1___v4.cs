/*
 * Declares a hidden COM interface of the sale invoice component, imported rather than implemented
 * in .NET. Calls from managed code are marshaled to the component: strings cross as BSTRs, object
 * values as VARIANTs, and shorts and ints keep their 16- and 32-bit widths. With no InterfaceType
 * attribute, an imported interface is treated as dual, so the order of declaration fixes each
 * member's vtable slot, and reordering members changes which slot a call reaches.
 */
namespace comSaleInvoice
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The DispIds below match the other interface one for one. Only the Guid differs, so each
    /// interface binds to its own COM identity.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("EB30D51E-02DA-4651-B416-D88FA4E7698C")]
    public interface comSaleInvoice1___v4
    {
        // Methods
        [DispId(1610809354)]
        bool View([In, Out] ref int CSInvoiceID);

        [DispId(1610809363)]
        void SetUserInfo();

        [DispId(1610809364)]
        bool ClearShow();

        [DispId(1610809365)]
        bool UnloadInvoice();

        [DispId(1610809366)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewTempDocs();

        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewFinalDocs();

        /// <summary>
        /// Both sort arguments are 16-bit shorts, so each must lie between -32768 and 32767.
        /// </summary>
        [DispId(1610809370)]
        void DoSort([In] short Current, [In] short flexSortCol);

        [DispId(1610809379)]
        bool SearchInvoice();

        /// <summary>
        /// Both date strings are in/out and may be rewritten by the call.
        /// </summary>
        [DispId(1610809391)]
        bool SaveAccDocAgain([In, Out, MarshalAs(UnmanagedType.BStr)] ref string FromDate, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ToDate);

        [DispId(1610809409)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SearchNGetInvoices();

        // Properties
        [DispId(1745027081)]
        string DataSource { [DispId(1745027081)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027081)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027080)]
        string UserName { [DispId(1745027080)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027080)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// IsInvoice crosses as a VARIANT, so a managed value such as a bool or an int is converted
        /// to the matching VARIANT type when it is set.
        /// </summary>
        [DispId(1745027079)]
        object IsInvoice { [DispId(1745027079)] [return: MarshalAs(UnmanagedType.Struct)] get; [DispId(1745027079)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(1745027078)]
        string OLEConnectionString { [DispId(1745027078)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027078)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// These ids are 16-bit shorts, which caps their values at 32767.
        /// </summary>
        [DispId(1745027077)]
        short UserID { [DispId(1745027077)] get; [DispId(1745027077)] [param: In] set; }
        /// <summary>
        /// Unlike the short ids around it, AccPeriodSpecID is a 32-bit int and accepts values up to
        /// 2147483647.
        /// </summary>
        [DispId(1745027076)]
        int AccPeriodSpecID { [DispId(1745027076)] get; [DispId(1745027076)] [param: In] set; }
        [DispId(1745027075)]
        short PositionID { [DispId(1745027075)] get; [DispId(1745027075)] [param: In] set; }
        [DispId(1745027074)]
        short EmployeeID { [DispId(1745027074)] get; [DispId(1745027074)] [param: In] set; }
        /// <summary>
        /// ID is a 32-bit int, the same width as the invoice id that View takes by reference.
        /// </summary>
        [DispId(1745027073)]
        int ID { [DispId(1745027073)] get; [DispId(1745027073)] [param: In] set; }
        [DispId(1745027072)]
        string WhereClause { [DispId(1745027072)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027072)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }
}
