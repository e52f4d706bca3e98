using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    /// <summary>
    /// ClassInterfaceType.None makes COM see only the implemented event interface, which is the one
    /// the entity picker calls into.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioEntityPickerEventMulticaster : __BelrovioEntityPicker
    {
        
        private AxBelrovioEntityPicker parent;
        
        public AxBelrovioEntityPickerEventMulticaster(AxBelrovioEntityPicker parent)
        {
            this.parent = parent;
        }
        
        public virtual void KeyDown(ref short keyCode, ref short shift)
        {
            __BelrovioEntityPicker_KeyDownEvent e = new __BelrovioEntityPicker_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // Copied back after the handlers run, so changed values reach the control.
            keyCode = e.keyCode;
            shift = e.shift;
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            __BelrovioEntityPicker_KeyPressEvent e = new __BelrovioEntityPicker_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }

        public virtual void KeyUp(ref short keyCode, ref short shift)
        {
            __BelrovioEntityPicker_KeyUpEvent e = new __BelrovioEntityPicker_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
            keyCode = e.keyCode;
            shift = e.shift;
        }

        public virtual void Change()
        {
            EventArgs e = new EventArgs();
            // The wrapper, not the COM control, is passed as sender.
            parent.RaiseOnChange(parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }
    }
}
