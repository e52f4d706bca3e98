using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioMdiViewer; __BelrovioMdiViewer_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioMdiViewer), typeof(__BelrovioMdiViewer_EventProvider))]
    public interface __BelrovioMdiViewer_Event
    {
    }
}
