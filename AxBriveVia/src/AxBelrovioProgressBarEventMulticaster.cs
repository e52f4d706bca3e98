/*
 * Event sink for the progress bar connection. It implements the event interface but forwards
 * nothing and only keeps the wrapper it was created for.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region AxBelrovioProgressBarEventMulticaster

    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioProgressBarEventMulticaster : __BelrovioProgressBar
    {
        
        private AxBelrovioProgressBar parent;
        
        public AxBelrovioProgressBarEventMulticaster(AxBelrovioProgressBar parent)
        {
            this.parent = parent;
        }
        }
    #endregion
}
