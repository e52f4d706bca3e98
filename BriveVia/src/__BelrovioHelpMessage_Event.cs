using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioHelpMessage; __BelrovioHelpMessage_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioHelpMessage), typeof(__BelrovioHelpMessage_EventProvider))]
    public interface __BelrovioHelpMessage_Event
    {
    }
}
