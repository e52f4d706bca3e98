// Stand-in for the type library of the sale-return control (CLSID 0CD782BC-20FA-424E-B6DA-EC593417D07B),
// which no folder of this repository holds. Only the members AxcomSaleRtrn.cs calls, with the shapes
// and DispIds that file gives.
namespace comSaleReturn
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Class interface of the control, as AxcomSaleRtrn casts GetOcx() to it. The Guid is a
    /// PLACEHOLDER of this stand-in: the real IID of _comSaleRtrn is unknown.
    /// </summary>
    [ComImport, Guid("5DDCF384-AE83-4D3C-891A-7917D037ADCB"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _comSaleRtrn
    {
        // Methods. AxcomSaleRtrn.cs gives no DispIds for them, so none are set here.
        void SetUserInfo();

        bool View([In, Out] ref int CSReturnID);

        void ClearShow();

        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewTempDocs();

        [return: MarshalAs(UnmanagedType.Struct)]
        object ViewFinalDocs();

        void DoSort([In] short Current, [In] short flexTempDocsSortCol);

        // Properties
        [DispId(1745027080)]
        string DataSource { [DispId(1745027080)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027080)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027079)]
        string UserName { [DispId(1745027079)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027079)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027078)]
        int AccPeriodSpecID { [DispId(1745027078)] get; [DispId(1745027078)] [param: In] set; }
        [DispId(1745027077)]
        int EmployeeID { [DispId(1745027077)] get; [DispId(1745027077)] [param: In] set; }
        [DispId(1745027076)]
        short ReturnType { [DispId(1745027076)] get; [DispId(1745027076)] [param: In] set; }
        [DispId(1745027075)]
        string OLEConnectionString { [DispId(1745027075)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027075)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1745027074)]
        short UserID { [DispId(1745027074)] get; [DispId(1745027074)] [param: In] set; }
        [DispId(1745027073)]
        short PositionID { [DispId(1745027073)] get; [DispId(1745027073)] [param: In] set; }
        [DispId(1745027072)]
        string WhereClause { [DispId(1745027072)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1745027072)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
    }
}
