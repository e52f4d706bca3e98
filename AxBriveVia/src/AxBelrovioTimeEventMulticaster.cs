/*
 * Receives the time control's COM events through the __BelrovioTime interface and re-raises each
 * one on the owning AxBelrovioTime, with that wrapper as sender. Change and DblClick pass empty
 * EventArgs, while the key events wrap their ref arguments in event objects and copy them back
 * after the raise.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region AxBelrovioTimeEventMulticaster

    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioTimeEventMulticaster : __BelrovioTime
    {
        
        private AxBelrovioTime parent;
        
        public AxBelrovioTimeEventMulticaster(AxBelrovioTime parent)
        {
            this.parent = parent;
        }
        
        public virtual void Change()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnChange(parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        public virtual void KeyDown(ref short keyCode, ref short shift)
        {
            __BelrovioTime_KeyDownEvent e = new __BelrovioTime_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // Copying back after the raise lets values a handler leaves in e return to the COM
            // caller through the ref parameters.
            keyCode = e.keyCode;
            shift = e.shift;         
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            __BelrovioTime_KeyPressEvent e = new __BelrovioTime_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }
    }
    #endregion
}
