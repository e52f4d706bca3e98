using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioBody and names BelrovioBodyClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("8A21094F-F418-45C7-8150-9E34F3E363E5")]
    [CoClass(typeof(BelrovioBodyClass))]
    public interface BelrovioBody : _BelrovioBody, __BelrovioBody_Event
    {
    }
}
