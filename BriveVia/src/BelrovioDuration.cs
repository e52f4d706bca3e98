using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioDuration and names BelrovioDurationClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("874FD33C-A4BC-4E3F-8753-D1AA6FC75400")]
    [CoClass(typeof(BelrovioDurationClass))]
    public interface BelrovioDuration : _BelrovioDuration, __BelrovioDuration_Event
    {
    }
}
