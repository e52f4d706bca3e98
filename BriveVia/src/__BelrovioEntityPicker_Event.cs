using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioEntityPicker; __BelrovioEntityPicker_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioEntityPicker), typeof(__BelrovioEntityPicker_EventProvider))]
    public interface __BelrovioEntityPicker_Event
    {
    }
}
