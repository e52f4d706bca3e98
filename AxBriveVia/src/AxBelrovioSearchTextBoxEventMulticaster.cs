/*
 * Receives the search text box's Change notification through COM and raises the wrapper's Change
 * event for its .NET handlers.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region AxBelrovioSearchTextBoxEventMulticaster

    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioSearchTextBoxEventMulticaster : __BelrovioSearchTextBox
    {
        
        private AxBelrovioSearchTextBox parent;
        
        public AxBelrovioSearchTextBoxEventMulticaster(AxBelrovioSearchTextBox parent)
        {
            this.parent = parent;
        }
        
        public virtual void Change()
        {
            EventArgs e = new EventArgs();
            // The wrapper, not the COM control, is passed as sender, and RaiseOnChange does
            // nothing when no handler is subscribed.
            parent.RaiseOnChange(parent, e);
        }
    }
    #endregion
}
