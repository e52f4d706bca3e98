/*
 * Implements the __BelrovioWFDiagram interface for the AxBelrovioWFDiagram instance passed to its
 * constructor.
 */
using System.Runtime.InteropServices;
using Microsoft.Win32;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    /// <summary>
    /// With None, COM exposes only the implemented interface, not a generated class interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioWFDiagramEventMulticaster : __BelrovioWFDiagram
    {
        AxBelrovioWFDiagram parent;
        public AxBelrovioWFDiagramEventMulticaster(AxBelrovioWFDiagram parent)
        {
            this.parent = parent;
        }
    }
}
