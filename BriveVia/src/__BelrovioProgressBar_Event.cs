using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioProgressBar; __BelrovioProgressBar_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioProgressBar), typeof(__BelrovioProgressBar_EventProvider))]
    public interface __BelrovioProgressBar_Event
    {
    }
}
