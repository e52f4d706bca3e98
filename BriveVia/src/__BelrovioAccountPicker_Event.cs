using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioAccountPicker; __BelrovioAccountPicker_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioAccountPicker), typeof(__BelrovioAccountPicker_EventProvider))]
    public interface __BelrovioAccountPicker_Event
    {
    }
}
