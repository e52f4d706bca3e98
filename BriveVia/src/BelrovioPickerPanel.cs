using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioPickerPanel and names BelrovioPickerPanelClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("2762F89E-3170-40F5-9074-2B3D15E9CA43")]
    [CoClass(typeof(BelrovioPickerPanelClass))]
    public interface BelrovioPickerPanel : _BelrovioPickerPanel, __BelrovioPickerPanel_Event
    {
    }
}
