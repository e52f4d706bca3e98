using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioDate; __BelrovioDate_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioDate), typeof(__BelrovioDate_EventProvider))]
    public interface __BelrovioDate_Event
    {
    }
}
