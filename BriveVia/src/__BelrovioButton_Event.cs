using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioButton; __BelrovioButton_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioButton), typeof(__BelrovioButton_EventProvider))]
    public interface __BelrovioButton_Event
    {
    }
}
