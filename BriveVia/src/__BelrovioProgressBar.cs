using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the progress bar control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("979E1059-F48C-4355-B4AA-736142058273")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioProgressBar
    {
    }
}
