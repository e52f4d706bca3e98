using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioSelector and names BelrovioSelectorClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("1AE57BC3-A924-4EC0-9EF3-5F160A2BDCE9")]
    [CoClass(typeof(BelrovioSelectorClass))]
    public interface BelrovioSelector : _BelrovioSelector, __BelrovioSelector_Event
    {
    }
}
