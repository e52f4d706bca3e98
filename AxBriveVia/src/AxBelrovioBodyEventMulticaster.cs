using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    /// <summary>
    /// Sink for the style control. Its event interface declares no events, so the parent is only
    /// stored.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioBodyEventMulticaster : __BelrovioBody
    {
        
        private AxBelrovioBody parent;
        
        public AxBelrovioBodyEventMulticaster(AxBelrovioBody parent)
        {
            this.parent = parent;
        }
    }
}
