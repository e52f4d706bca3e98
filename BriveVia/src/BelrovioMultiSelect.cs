using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioMultiSelect and names BelrovioMultiSelectClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("2AA37080-4616-444E-9F95-940F50AA2B6E")]
    [CoClass(typeof(BelrovioMultiSelectClass))]
    public interface BelrovioMultiSelect : _BelrovioMultiSelect, __BelrovioMultiSelect_Event
    {
    }
}
