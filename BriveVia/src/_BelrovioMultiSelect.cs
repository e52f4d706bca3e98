/*
 * Declares the dual COM interface _BelrovioMultiSelect, with the same GUID as the
 * BelrovioMultiSelect coclass interface, through which managed code sets the control's query and
 * view strings and calls its list methods. The runtime supplies every body, as the InternalCall
 * attributes show, and routes each call to the COM object. Vtable slots follow declaration order
 * and late-bound calls use the DispIds, so neither the order nor the numbers may change.
 * Properties count down from 0x68030007 to 0x68030000.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Its DispIds jump from 0x08 to 0x0e, so don't renumber them into sequence.
    /// </summary>
    [Guid("2AA37080-4616-444E-9F95-940F50AA2B6E"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), ComImport]
    public interface _BelrovioMultiSelect
    {
        /// <summary>
        /// IDs is one BSTR string, not an array, so any parsing of it is left to the caller.
        /// </summary>
        [DispId(0x68030007)]
        string IDs { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] set; }
        /// <summary>
        /// Only a getter is declared, so assigning IsNull from managed code does not compile;
        /// SetNull is the method in this interface that is named for that purpose.
        /// </summary>
        [DispId(0x68030006)]
        bool IsNull { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] get; }
        /// <summary>
        /// OrderByClause, ViewMajor, ViewMinor and WhereClause are passed to the control as BSTRs
        /// without any checking here, and a null string crosses as a null BSTR.
        /// </summary>
        [DispId(0x68030005)]
        string OrderByClause { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] set; }
        [DispId(0x68030004)]
        string ViewMajor { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        string ViewMinor { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] set; }
        [DispId(0x68030002)]
        string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        /// <summary>
        /// A bool without MarshalAs crosses a COM interface as VARIANT_BOOL, where true is -1 and
        /// false is 0.
        /// </summary>
        [DispId(0x68030001)]
        bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        [DispId(0x68030000)]
        string WhereClause { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// The id is passed by reference, so the control may modify inID. The bool reports whether
        /// the add happened.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030008)]
        bool AddID([In, Out] ref int inID);
        /// <summary>
        /// IsFull takes no arguments and returns a VARIANT_BOOL, and its DispId 0x6003000e sits
        /// directly before FillList's 0x6003000f.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000e)]
        bool IsFull();
        /// <summary>
        /// A failed HRESULT from FillList is raised as an exception instead of being returned as
        /// false.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000f)]
        bool FillList();
        /// <summary>
        /// Unlike the other controls' SetNull, this one returns bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030010)]
        bool SetNull();
    }
}
