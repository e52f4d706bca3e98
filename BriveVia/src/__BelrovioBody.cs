using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the body control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("F4C1849B-4883-4900-ABB0-309DE33736AE")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioBody
    {
    }
}
