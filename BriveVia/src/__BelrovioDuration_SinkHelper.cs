/*
 * Receives events from the duration control for one subscribed handler. The event provider creates
 * one instance per add call, advises it on the shared connection point, then stores the cookie and
 * one delegate in it. The other three callbacks find their fields null and do nothing.
 */
namespace BriveVia
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Sink for the duration field. It covers only change, double-click, key-down and key-press, so
    /// it has no handler for click, key-up or mouse events.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioDuration_SinkHelper : __BelrovioDuration
    {
        /// <summary>
        /// Only the field for the event this helper was added for is set. The provider's remove
        /// methods find the helper by matching on that field.
        /// </summary>
        public __BelrovioDuration_ChangeEventHandler m_ChangeDelegate;
        public __BelrovioDuration_DblClickEventHandler m_DblClickDelegate;
        public __BelrovioDuration_KeyDownEventHandler m_KeyDownDelegate;
        public __BelrovioDuration_KeyPressEventHandler m_KeyPressDelegate;
        /// <summary>
        /// Set once Advise returns. Unadvise needs it to detach this sink.
        /// </summary>
        public int m_dwCookie;

        internal __BelrovioDuration_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ChangeDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
        }

        public void Change()
        {
            if (this.m_ChangeDelegate != null)
            {
                this.m_ChangeDelegate();
            }
        }

        public void DblClick()
        {
            if (this.m_DblClickDelegate != null)
            {
                this.m_DblClickDelegate();
            }
        }

        /// <summary>
        /// The arguments are passed by ref, so a handler's changes to keyCode or shift reach the
        /// caller.
        /// </summary>
        public void KeyDown(ref short keyCode, ref short shift)
        {
            if (this.m_KeyDownDelegate != null)
            {
                this.m_KeyDownDelegate(ref keyCode, ref shift);
            }
        }

        public void KeyPress(ref short keyAscii)
        {
            if (this.m_KeyPressDelegate != null)
            {
                this.m_KeyPressDelegate(ref keyAscii);
            }
        }
    }
}
