using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the workflow diagram control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("16C77F30-5B49-4AAC-AEC8-2A33CF3D82DC")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioWFDiagram
    {
    }
}
