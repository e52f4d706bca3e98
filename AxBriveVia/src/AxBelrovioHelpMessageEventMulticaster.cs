/*
 * Implements the help message's COM event interface with a sink that only stores its wrapper and
 * has no event methods, so nothing is forwarded.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region AxBelrovioHelpMessageEventMulticaster

    /// <summary>
    /// ClassInterfaceType.None exposes only the implemented interface to COM.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioHelpMessageEventMulticaster : __BelrovioHelpMessage
    {
        
        private AxBelrovioHelpMessage parent;
        
        public AxBelrovioHelpMessageEventMulticaster(AxBelrovioHelpMessage parent)
        {
            this.parent = parent;
        }
        }
    #endregion
}
