using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual interface of the progress bar. Its IID is recorded nowhere in this library, so it is
    /// declared without ComImport and Guid; the DispId is the one AxBelrovioProgressBar uses.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioProgressBar
    {
        [DispId(0x68030000)]
        float Value { [DispId(0x68030000)] get; [param: In] [DispId(0x68030000)] set; }
    }
}
