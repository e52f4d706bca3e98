using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioCurrency; __BelrovioCurrency_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioCurrency), typeof(__BelrovioCurrency_EventProvider))]
    public interface __BelrovioCurrency_Event
    {
    }
}
