using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    #region BelrovioTimeEventMulticaster

    /// <summary>
    /// ClassInterfaceType.None makes COM see only the implemented event interface, which is the one
    /// the control calls into.
    /// </summary>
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
            // The wrapper, not the COM control, is passed as sender, so handlers receive the
            // Windows Forms object.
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
            // Copied back after the handlers run, so a handler that changes the key code or shift
            // state passes the new values to the control through the ref parameters.
            keyCode = e.keyCode;
            shift = e.shift;         
        }

        public virtual void KeyPress(ref short keyAscii)
        {
            __BelrovioTime_KeyPressEvent e = new __BelrovioTime_KeyPressEvent(keyAscii);
            parent.RaiseOnKeyPressEvent(parent, e);
            // Written back so a handler's change to the character reaches the control.
            keyAscii = e.keyAscii;
        }
    }
    #endregion

    #region BelrovioProgressBarEventMulticaster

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

    #region BelrovioSearchTextBoxEventMulticaster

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
            parent.RaiseOnChange(parent, e);
        }
    }
    #endregion
    #region BelrovioHelpMessageEventMulticaster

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

    #region BelrovioButtonEventMulticaster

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

        public virtual void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            __BelrovioButton_MouseMoveEvent e = new __BelrovioButton_MouseMoveEvent(button, shift, x, y);
            parent.RaiseOnMouseMoveEvent(parent, e);
            // All four values are written back only after the raise returns, so handlers see the
            // control's original button, shift and position and can change any of them.
            button = e.button;
            shift = e.shift;
            x = e.x;
            y = e.y;
        }
    }
    #endregion

}
