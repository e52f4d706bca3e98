/*
 * Receives the currency control's event calls and forwards each one to the matching RaiseOn method
 * on the AxBelrovioCurrency that created it. Callbacks with ref parameters wrap the values in a
 * new argument object, raise the event, then copy the fields back, so the control sees any change
 * a handler made. Parameterless callbacks pass a fresh EventArgs.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    /// <summary>
    /// ClassInterfaceType.None makes COM see only the implemented event interface, which is the one
    /// the currency control calls into.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioCurrencyEventMulticaster : __BelrovioCurrency
    {
        
        /// <summary>
        /// Set once in the constructor. Every callback uses it both to raise the event and as the
        /// sender.
        /// </summary>
        private AxBelrovioCurrency parent;
        
        public AxBelrovioCurrencyEventMulticaster(AxBelrovioCurrency parent)
        {
            this.parent = parent;
        }
        
        public virtual void MouseDown(ref short button, ref short shift, ref float x, ref float y)
        {
            // The ref values are copied into a new object on every call, so nothing carries over
            // from one event to the next.
            __BelrovioCurrency_MouseDownEvent e = new __BelrovioCurrency_MouseDownEvent(button, shift, x, y);
            // With no subscribers the raise does nothing, so the write-back below returns the
            // control's own values unchanged.
            parent.RaiseOnMouseDownEvent(parent, e);
            // All four values are written back only after the raise returns, so handlers can
            // change any of them.
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }

        /// <summary>
        /// Same copy, raise and write-back sequence as MouseDown.
        /// </summary>
        public virtual void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            __BelrovioCurrency_MouseMoveEvent e = new __BelrovioCurrency_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }

        public virtual void MouseUp(ref short button, ref short shift, ref float x, ref float y)
        {
            __BelrovioCurrency_MouseUpEvent e = new __BelrovioCurrency_MouseUpEvent(button, shift, x, y);
            parent.RaiseOnMouseUpEvent(parent, e);
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }

        public virtual void Change()
        {
            EventArgs e = new EventArgs();
            // The wrapper, not the COM control, is passed as sender.
            parent.RaiseOnChange(parent, e);
        }

        public virtual void Click()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnClickEvent(parent, e);
        }

        public virtual void DblClick()
        {
            EventArgs e = new EventArgs();
            parent.RaiseOnDblClick(parent, e);
        }

        public virtual void KeyDown(ref short keyCode, ref short shift)
        {
            __BelrovioCurrency_KeyDownEvent e = new __BelrovioCurrency_KeyDownEvent(keyCode, shift);
            parent.RaiseOnKeyDownEvent(parent, e);
            // Copied back after the handlers run, so changed values reach the control.
            keyCode = e.keyCode;
            shift = e.shift;
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            // Example: if a handler sets keyAscii to 0, that 0 is what the control receives back
            // through the ref parameter.
            __BelrovioCurrency_KeyPressEvent e = new __BelrovioCurrency_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            keyAscii = e.keyAscii;
        }

        public virtual void KeyUp(ref short keyCode, ref short shift)
        {
            __BelrovioCurrency_KeyUpEvent e = new __BelrovioCurrency_KeyUpEvent(keyCode, shift);
            parent.RaiseOnKeyUpEvent(parent, e);
            keyCode = e.keyCode;
            shift = e.shift;
        }
    }
}
