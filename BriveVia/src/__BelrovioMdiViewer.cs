using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the MDI viewer control; it declares no events, so its sinks only hold
    /// their connection cookie.
    /// </summary>
    [Guid("333AC5AB-9E4E-4BF8-ADDF-6DD2EA939C87")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioMdiViewer
    {
    }
}
