// Stand-in for the type library of the sale-return control (CLSID 0CD782BC-20FA-424E-B6DA-EC593417D07B),
// which no folder of this repository holds. Only the members AxcomSaleRtrn.cs calls, with the shapes
// that file gives.
namespace comSaleReturn
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Event source interface the control calls back through IDispatch; AxcomSaleRtrnEventMulticaster
    /// implements it. The Guid is a PLACEHOLDER of this stand-in: the real IID of __comSaleRtrn is
    /// unknown, and so are the event DispIds, so none are set here.
    /// </summary>
    [ComImport, Guid("AD25067C-0169-48B3-9AA0-1C3919CA0E75"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __comSaleRtrn
    {
        void CreateNewRelationship([In] int FormTypeID, [In] int FormID);

        void ShowRelationships([In] int FormTypeID, [In] int FormID);

        void SendSMS([In, MarshalAs(UnmanagedType.BStr)] string inCellPhone, [In, MarshalAs(UnmanagedType.BStr)] string inMessage);

        /// <summary>
        /// All five are passed by reference; the control reads back what the handlers leave in them.
        /// </summary>
        void PrintByDotNet([In, Out, MarshalAs(UnmanagedType.BStr)] ref string outTemplateFileName, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string outOLEConnectionString, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string outFormulas, [In, Out, MarshalAs(UnmanagedType.BStr)] ref string outSQLQuery, [In, Out] ref bool doPreview);
    }
}
