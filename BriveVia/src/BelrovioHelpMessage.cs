using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioHelpMessage and names BelrovioHelpMessageClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("F09A42C9-3549-402C-B5C1-6D9C2C76936D")]
    [CoClass(typeof(BelrovioHelpMessageClass))]
    public interface BelrovioHelpMessage : _BelrovioHelpMessage, __BelrovioHelpMessage_Event
    {
    }
}
