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
        [DispId(0x60030045)]
        void Refresh();
        [DispId(0x60030049)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        [DispId(0x60030050)]
        void SelectAllText();
    }
}
