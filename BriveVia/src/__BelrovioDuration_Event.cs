using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioDuration; __BelrovioDuration_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioDuration), typeof(__BelrovioDuration_EventProvider))]
    public interface __BelrovioDuration_Event
    {
    }
}
