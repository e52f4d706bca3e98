/*
 * Receives the button control's COM event calls and forwards each one to its AxBelrovioButton,
 * passing the wrapper as sender.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region AxBelrovioButtonEventMulticaster

    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioButtonEventMulticaster : __BelrovioButton
    {
        
        private AxBelrovioButton parent;
        
        public AxBelrovioButtonEventMulticaster(AxBelrovioButton parent)
        {
            this.parent = parent;
        }
        
        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }

        /// <summary>
        /// Wraps the ref arguments in an event object, runs the handlers, then writes the fields
        /// back. A handler that sets x from 10 to 0 makes the control see 0.
        /// </summary>
        public virtual void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            __BelrovioButton_MouseMoveEvent e = new __BelrovioButton_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }
    }
    #endregion
}
