using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioBody; __BelrovioBody_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioBody), typeof(__BelrovioBody_EventProvider))]
    public interface __BelrovioBody_Event
    {
    }
}
