/*
 * Declares a hidden COM interface for a sales-invoice component, so managed code can call the
 * component's methods and properties through the COM object it wraps. Each member is bound by its
 * DispId, strings cross as BSTR and object values as VARIANT.
 */
namespace comSaleInvoice
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The Guid is the interface's COM identity, so
    /// changing it breaks binding to the component.
    /// </summary>
    [ComImport, Guid("94EEAD9B-DBA0-454C-9E86-DE81C71E5D99"), TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface comSaleInvoice1___v3
    {
        // Methods
        [DispId(1610809354)]
        bool View([In, Out] ref int CSInvoiceID);

        /// <summary>
        /// Method DispIds are not consecutive, so each member must keep its exact number for calls
        /// to bind correctly.
        /// </summary>
        [DispId(1610809363)]
        void SetUserInfo();

        [DispId(1610809364)]
        bool ClearShow();

        [DispId(1610809365)]
        bool UnloadInvoice();

        /// <summary>
        /// A VARIANT return arrives as object, so callers must check its runtime type before using
        /// it.
        /// </summary>
        [DispId(1610809366)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewTempDocs();

        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewFinalDocs();

        /// <summary>
        /// Both arguments are only passed in, as 16-bit COM short values.
        /// </summary>
        [DispId(1610809370)]
        void DoSort([In] short Current, [In] short flexSortCol);

        [DispId(1610809379)]
        bool SearchInvoice();

        /// <summary>
        /// Both dates are passed by reference, so the caller reads back whatever strings the
        /// component leaves in them.
        /// </summary>
        [DispId(1610809391)]
        bool SaveAccDocAgain([In, Out, MarshalAs(UnmanagedType.BStr)] ref string FromDate, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string ToDate);

        [DispId(1610809409)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SearchNGetInvoices();

        // Properties
        [DispId(1745027081)]
        string DataSource { [DispId(1745027081)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027081)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// The getter and setter share the property's DispId, and COM tells them apart by
        /// invocation kind.
        /// </summary>
        [DispId(1745027080)]
        string UserName { [DispId(1745027080)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027080)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Typed as a VARIANT, so the value's runtime type is set by whoever assigns it.
        /// </summary>
        [DispId(1745027079)]
        object IsInvoice { [DispId(1745027079)] [return: MarshalAs(UnmanagedType.Struct)] get; [DispId(1745027079)] [param: In, MarshalAs(UnmanagedType.Struct)] set; }
        [DispId(1745027078)]
        string OLEConnectionString { [DispId(1745027078)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027078)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        /// <summary>
        /// Held as a 16-bit short, limiting values to -32768 through 32767.
        /// </summary>
        [DispId(1745027077)]
        short UserID { [DispId(1745027077)] get; [DispId(1745027077)] [param: In] set; }
        [DispId(1745027076)]
        int AccPeriodSpecID { [DispId(1745027076)] get; [DispId(1745027076)] [param: In] set; }
        [DispId(1745027075)]
        short PositionID { [DispId(1745027075)] get; [DispId(1745027075)] [param: In] set; }
        [DispId(1745027074)]
        short EmployeeID { [DispId(1745027074)] get; [DispId(1745027074)] [param: In] set; }
        /// <summary>
        /// A 32-bit int, unlike the short user, position and employee IDs.
        /// </summary>
        [DispId(1745027073)]
        int ID { [DispId(1745027073)] get; [DispId(1745027073)] [param: In] set; }
        [DispId(1745027072)]
        string WhereClause { [DispId(1745027072)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027072)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }
}
