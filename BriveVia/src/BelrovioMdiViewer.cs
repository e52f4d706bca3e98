using System.Runtime.InteropServices;

namespace BriveVia
{
    /// <summary>
    /// Coclass interface: carries the IID of _BelrovioMdiViewer and names BelrovioMdiViewerClass as the
    /// class to create.
    /// </summary>
    [ComImport]
    [Guid("7C1BED52-87B6-4F30-8B82-A6D80939FA03")]
    [CoClass(typeof(BelrovioMdiViewerClass))]
    public interface BelrovioMdiViewer : _BelrovioMdiViewer, __BelrovioMdiViewer_Event
    {
    }
}
