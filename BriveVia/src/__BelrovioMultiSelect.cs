using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the multi-select control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("30DD3307-9FD6-44DC-A20A-2ED6EBDDD673")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioMultiSelect
    {
    }
}
