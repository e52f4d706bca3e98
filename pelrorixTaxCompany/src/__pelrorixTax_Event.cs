namespace pelrorixTaxCompany
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Event interface of the coclass. It has no GUID of its own: ComEventInterface sends event
    /// subscriptions to __pelrorixTax_EventProvider, which advises sinks on the __pelrorixTax
    /// connection point.
    /// </summary>
    [ComVisible(false)]
    [ComEventInterface(typeof(__pelrorixTax), typeof(__pelrorixTax_EventProvider))]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface __pelrorixTax_Event
    {
    }
}
