using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioTime and names BelrovioTimeClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("6517C4EF-23E7-4DAC-B568-58F2B5EA2FE7")]
    [CoClass(typeof(BelrovioTimeClass))]
    public interface BelrovioTime : _BelrovioTime, __BelrovioTime_Event
    {
    }
}
