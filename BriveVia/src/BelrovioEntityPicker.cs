using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioEntityPicker and names BelrovioEntityPickerClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("BF30F591-6F6A-4325-A5C3-9109ECADF382")]
    [CoClass(typeof(BelrovioEntityPickerClass))]
    public interface BelrovioEntityPicker : _BelrovioEntityPicker, __BelrovioEntityPicker_Event
    {
    }
}
