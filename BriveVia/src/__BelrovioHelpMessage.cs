using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the help message control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("527ED47E-40EF-46BA-BF9B-64F157EEF512")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioHelpMessage
    {
    }
}
