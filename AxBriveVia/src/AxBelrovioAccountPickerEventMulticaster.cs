using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using System.Windows.Forms;
using BriveVia;

namespace AxBriveVia
{
    [ClassInterface(ClassInterfaceType.None)]
    public class AxBelrovioAccountPickerEventMulticaster : __BelrovioAccountPicker
    {
        AxBelrovioAccountPicker parent;
        public AxBelrovioAccountPickerEventMulticaster(AxBelrovioAccountPicker parent)
        {
            this.parent = parent;
        }

        virtual public void AccountChanged()
        {
            // Account changes carry no data, so empty event arguments suffice.
            System.EventArgs e = new System.EventArgs();

            // Send (pass on) the event to the parent
            parent.RaiseOnAccountChanged(parent, e);
        }

        virtual public void ObjectChange(ref int index)
        {
            // Handlers read and may change the index on this event object; the new value reaches
            // the control only through the copy-back below.
            __BelrovioAccountPicker_ObjectChangeEvent e = new __BelrovioAccountPicker_ObjectChangeEvent(index);

            // Send (pass on) the event to the parent
            parent.RaiseOnObjectChange(parent, e);

            // If the event was handled by the client, get the result
            // back from the client and pass it back out to the control
            index = e.index;
        }
    }
}
