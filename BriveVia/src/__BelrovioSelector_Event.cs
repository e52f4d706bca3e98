using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioSelector; __BelrovioSelector_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioSelector), typeof(__BelrovioSelector_EventProvider))]
    public interface __BelrovioSelector_Event
    {
    }
}
