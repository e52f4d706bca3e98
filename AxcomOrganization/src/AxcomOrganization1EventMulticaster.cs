/*
 * Receives COM control callbacks through the __comOrganization1 interface and forwards each to the
 * owning AxcomOrganization1 host, wrapping the arguments in an event-args object and passing the
 * host as sender.
 */
namespace AxcomOrganization
{
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using AxHost = System.Windows.Forms.AxHost;

    /// <summary>
    /// With no generated class interface, COM reaches this object only through the implemented
    /// event interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxcomOrganization1EventMulticaster:comOrganization.__comOrganization1
    {
        /// <summary>
        /// Must be non-null, or the first incoming event throws.
        /// </summary>
        private AxcomOrganization1 parent;

        public AxcomOrganization1EventMulticaster(AxcomOrganization1 parent)
        {
            this.parent = parent;
        }

        public virtual void FormClearShow(int formTypeID, string invokeValueString)
        {
            __comOrganization1_FormClearShowEvent e = new __comOrganization1_FormClearShowEvent(formTypeID, invokeValueString);
            parent.RaiseOnFormClearShow(parent, e);
        }

        public virtual void FormView(int formTypeID, string whereClause, string invokeValueString)
        {
            __comOrganization1_FormViewEvent e = new __comOrganization1_FormViewEvent(formTypeID, whereClause, invokeValueString);
            parent.RaiseOnFormView(parent, e);
        }
    }
}
