using System.Runtime.InteropServices;

namespace comOrganization
{
    /// <summary>
    /// Event interface of the coclass. It has no GUID of its own: ComEventInterface sends event
    /// subscriptions to __comOrganization1_EventProvider, which advises sinks on the
    /// __comOrganization1 connection point.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(__comOrganization1), typeof(__comOrganization1_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __comOrganization1_Event
    {
    }
}
