/*
 * Sink for the button's __BelrovioButton connection point: each Click or MouseMove call goes to
 * the delegate in the matching field and is dropped while that field is null; m_dwCookie stores
 * the connection cookie.
 */
namespace BriveVia
{
    using System.Runtime.InteropServices;

    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioButton_SinkHelper : __BelrovioButton
    {
        public __BelrovioButton_ClickEventHandler m_ClickDelegate;
        public __BelrovioButton_MouseMoveEventHandler m_MouseMoveDelegate;
        public int m_dwCookie;

        internal __BelrovioButton_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_MouseMoveDelegate = null;
        }

        public void Click()
        {
            if (this.m_ClickDelegate != null)
            {
                this.m_ClickDelegate();
            }
        }

        public void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                // The ref arguments pass straight through, so a handler's changes reach the
                // caller.
                this.m_MouseMoveDelegate(ref button, ref shift, ref x, ref y);
            }
        }
    }
}
