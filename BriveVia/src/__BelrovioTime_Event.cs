using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioTime; __BelrovioTime_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioTime), typeof(__BelrovioTime_EventProvider))]
    public interface __BelrovioTime_Event
    {
    }
}
