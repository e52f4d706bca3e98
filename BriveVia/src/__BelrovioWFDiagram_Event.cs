using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Event interface of __BelrovioWFDiagram; __BelrovioWFDiagram_EventProvider connects its handlers.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ComEventInterface(typeof(__BelrovioWFDiagram), typeof(__BelrovioWFDiagram_EventProvider))]
    public interface __BelrovioWFDiagram_Event
    {
    }
}
