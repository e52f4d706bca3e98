using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual interface of the button. Its IID is recorded nowhere in this library, so it is declared
    /// without ComImport and Guid; the DispIds are the ones AxBelrovioButton uses.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioButton
    {
        [DispId(0x68030001)]
        string Caption { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0x68030001)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0x68030001)] set; }
        [DispId(0x68030000)]
        bool Enabled { [DispId(0x68030000)] get; [param: In] [DispId(0x68030000)] set; }
    }
}
