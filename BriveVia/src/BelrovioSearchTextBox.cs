using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioSearchTextBox and names BelrovioSearchTextBoxClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("74CAB8B9-9347-4704-865D-B9D682F49B5B")]
    [CoClass(typeof(BelrovioSearchTextBoxClass))]
    public interface BelrovioSearchTextBox : _BelrovioSearchTextBox, __BelrovioSearchTextBox_Event
    {
    }
}
