using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioDate and names BelrovioDateClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("9DF1E5B5-C5E5-4305-9F2B-5D3FC69AB679")]
    [CoClass(typeof(BelrovioDateClass))]
    public interface BelrovioDate : _BelrovioDate, __BelrovioDate_Event
    {
    }
}
