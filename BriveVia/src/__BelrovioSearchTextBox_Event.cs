using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioSearchTextBox; __BelrovioSearchTextBox_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioSearchTextBox), typeof(__BelrovioSearchTextBox_EventProvider))]
    public interface __BelrovioSearchTextBox_Event
    {
    }
}
