using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioWFDiagram and names BelrovioWFDiagramClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("9FAC185D-90D2-48B6-BB9B-8B4D488808B3")]
    [CoClass(typeof(BelrovioWFDiagramClass))]
    public interface BelrovioWFDiagram : _BelrovioWFDiagram, __BelrovioWFDiagram_Event
    {
    }
}
