/*
 * Declares a managed view of an existing COM interface so .NET code can drive a COM object through
 * it. Because of ComImport and the Guid, the runtime never implements this type. Instead, a COM
 * object obtained elsewhere is cast to it, and each member call crosses into unmanaged code.
 * Strings cross as BSTRs and bools and ints use COM's default interface marshaling. Each
 * property's getter and setter share one DispId.
 */
using System;
using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// The Guid must equal the interface ID the COM object accepts in QueryInterface, or the cast
    /// fails with InvalidCastException. With no InterfaceType attribute the interface is treated as
    /// dual, so early-bound calls use vtable slots in declaration order: adding, removing or
    /// reordering members shifts every later slot. FHidden only hides the type from type-library
    /// browsers.
    /// </summary>
    [ComImport()]
    [Guid("8DA5BEAE-E000-46A8-A118-93EA8A9AD6B8")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface BelrovioSelector___v1
    {

        /// <summary>
        /// The argument goes out as a newly allocated BSTR, or as a null BSTR if the string is
        /// null. The returned BSTR is converted to a managed string and then freed by the
        /// marshaler.
        /// </summary>
        [DispId(1610809404)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string SolveQuotes([In, MarshalAs(UnmanagedType.BStr)] string Str);

        /// <summary>
        /// DispIds serve late-bound IDispatch calls and must match the server's. Getter and setter
        /// carry the same id because IDispatch tells them apart by invoke kind, not by id. In a COM
        /// interface a bool marshals as VARIANT_BOOL, where true is -1.
        /// </summary>
        [DispId(1745027128)]
        bool Enabled
        {
            [DispId(1745027128)]
            get;
            // [param: In] applies to the implicit value argument, which is marshaled to the server
            // only, with nothing copied back.
            [DispId(1745027128)]
            [param: In]
            set;
        }

        [DispId(1610809413)]
        void Refresh();

        [DispId(1745027127)]
        bool IsNull
        {
            [DispId(1745027127)]
            get;
            [DispId(1745027127)]
            [param: In]
            set;
        }

        [DispId(1745027126)]
        string OLEConnectionString
        {
            [DispId(1745027126)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027126)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027125)]
        int ID
        {
            [DispId(1745027125)]
            get;
            [DispId(1745027125)]
            [param: In]
            set;
        }

        /// <summary>
        /// UnmanagedType.Struct on an object return marshals a VARIANT. The managed result may
        /// therefore be null, a boxed value or a COM object, depending on the variant type the
        /// server returns.
        /// </summary>
        [DispId(1610809417)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();

        [DispId(1745027124)]
        int ParentID
        {
            [DispId(1745027124)]
            get;
            [DispId(1745027124)]
            [param: In]
            set;
        }

        [DispId(1745027123)]
        string Description
        {
            [DispId(1745027123)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027123)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027122)]
        string Alt
        {
            [DispId(1745027122)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027122)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        /// <summary>
        /// The int properties map to 32-bit COM integers, so values outside Int32 range cannot
        /// reach the server through them.
        /// </summary>
        [DispId(1745027121)]
        int prvID
        {
            [DispId(1745027121)]
            get;
            [DispId(1745027121)]
            [param: In]
            set;
        }

        [DispId(1745027120)]
        string ViewMajor
        {
            [DispId(1745027120)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027120)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027119)]
        string ViewMinor
        {
            [DispId(1745027119)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027119)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027118)]
        string WhereClauseOfList
        {
            [DispId(1745027118)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027118)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027117)]
        string WhereClauseOfTree
        {
            [DispId(1745027117)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027117)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027116)]
        string Caption
        {
            [DispId(1745027116)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027116)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1745027115)]
        bool RightToLeft
        {
            [DispId(1745027115)]
            get;
            [DispId(1745027115)]
            [param: In]
            set;
        }

        [DispId(1745027114)]
        bool JustShowName
        {
            [DispId(1745027114)]
            get;
            [DispId(1745027114)]
            [param: In]
            set;
        }

        [DispId(1745027113)]
        int PositionID
        {
            [DispId(1745027113)]
            get;
            [DispId(1745027113)]
            [param: In]
            set;
        }

        [DispId(1745027112)]
        int userID
        {
            [DispId(1745027112)]
            get;
            [DispId(1745027112)]
            [param: In]
            set;
        }

        [DispId(1745027111)]
        int EmployeeID
        {
            [DispId(1745027111)]
            get;
            [DispId(1745027111)]
            [param: In]
            set;
        }

        [DispId(1745027110)]
        bool OnlySelLeafInTree
        {
            [DispId(1745027110)]
            get;
            [DispId(1745027110)]
            [param: In]
            set;
        }

        [DispId(1745027109)]
        bool ISVisiblePlus
        {
            [DispId(1745027109)]
            get;
            [DispId(1745027109)]
            [param: In]
            set;
        }

        [DispId(1745027108)]
        bool SupportAlternative
        {
            [DispId(1745027108)]
            get;
            [DispId(1745027108)]
            [param: In]
            set;
        }

        [DispId(1745027107)]
        bool ShowAlternative
        {
            [DispId(1745027107)]
            get;
            [DispId(1745027107)]
            [param: In]
            set;
        }

        /// <summary>
        /// This id does not continue the descending run above it. Ids are fixed by the server, so
        /// the order in this file follows vtable slots, not id order, and gaps must not be
        /// renumbered.
        /// </summary>
        [DispId(1745027146)]
        bool ApplySecurityOnAccounts
        {
            [DispId(1745027146)]
            get;
            [DispId(1745027146)]
            [param: In]
            set;
        }

        /// <summary>
        /// No member uses PreserveSig, so a failing HRESULT from this call or any other surfaces as
        /// a COMException or a mapped managed exception.
        /// </summary>
        [DispId(1610809424)]
        void SelectAllText();

        /// <summary>
        /// As the last declared member this takes the final vtable slot, so new members must go
        /// after it to keep existing slots stable.
        /// </summary>
        [DispId(1745027153)]
        bool LevelizedSelection
        {
            [DispId(1745027153)]
            get;
            [DispId(1745027153)]
            [param: In]
            set;
        }
    }
}
