using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    /// <summary>
    /// ClassInterfaceType.None makes COM see only the implemented event interface, which is the one
    /// the picker calls into.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioPickerPanelEventMulticaster : __BelrovioPickerPanel
    {
        
        private AxBelrovioPickerPanel parent;
        
        public AxBelrovioPickerPanelEventMulticaster(AxBelrovioPickerPanel parent)
        {
            this.parent = parent;
        }
        
        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            // The wrapper, not the COM control, is passed as sender.
            parent.RaiseOnClickEvent(parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            __BelrovioPickerPanel_KeyPressEvent e = new __BelrovioPickerPanel_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            // Written back so a handler's change to the character reaches the control.
            keyAscii = e.keyAscii;
        }

        public virtual void KeyDown(ref short keyCode, ref short shift)
        {
            __BelrovioPickerPanel_KeyDownEvent e = new __BelrovioPickerPanel_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // Copied back after the handlers run, so changed values reach the control.
            keyCode = e.keyCode;
            shift = e.shift;
        }

        public virtual void Change()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnChange(parent, e);
        }
    }
}
