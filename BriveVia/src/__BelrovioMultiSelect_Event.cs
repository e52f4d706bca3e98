using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioMultiSelect; __BelrovioMultiSelect_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioMultiSelect), typeof(__BelrovioMultiSelect_EventProvider))]
    public interface __BelrovioMultiSelect_Event
    {
    }
}
