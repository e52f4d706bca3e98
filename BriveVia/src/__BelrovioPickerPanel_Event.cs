using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioPickerPanel; __BelrovioPickerPanel_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioPickerPanel), typeof(__BelrovioPickerPanel_EventProvider))]
    public interface __BelrovioPickerPanel_Event
    {
    }
}
