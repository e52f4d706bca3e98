/*
 * Receives the currency field's COM events and passes each one to whatever delegate is stored in
 * the matching public field, or drops it when that field is null. Only code in this assembly can
 * create a sink, because the constructor is internal. That code assigns the handler fields and
 * m_dwCookie directly. The sink keeps no other state, and it changes no argument itself, so any
 * ref value the control reads back comes from the handler.
 */
namespace BriveVia
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Sink for the currency field. It forwards change, click, key and mouse events in the same way
    /// as the button sink.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioCurrency_SinkHelper : __BelrovioCurrency
    {
        /// <summary>
        /// One delegate field per event. Each forwarding method reads only its own field, so a sink
        /// with a single field set ignores every other event.
        /// </summary>
        public __BelrovioCurrency_ChangeEventHandler m_ChangeDelegate;
        public __BelrovioCurrency_ClickEventHandler m_ClickDelegate;
        public __BelrovioCurrency_DblClickEventHandler m_DblClickDelegate;
        /// <summary>
        /// Connection cookie, zero until a connection is made. It must be kept while the sink is
        /// attached, because it identifies this connection when the sink is detached.
        /// </summary>
        public int m_dwCookie;
        public __BelrovioCurrency_KeyDownEventHandler m_KeyDownDelegate;
        public __BelrovioCurrency_KeyPressEventHandler m_KeyPressDelegate;
        public __BelrovioCurrency_KeyUpEventHandler m_KeyUpDelegate;
        public __BelrovioCurrency_MouseDownEventHandler m_MouseDownDelegate;
        public __BelrovioCurrency_MouseMoveEventHandler m_MouseMoveDelegate;
        public __BelrovioCurrency_MouseUpEventHandler m_MouseUpDelegate;

        /// <summary>
        /// Every delegate starts as null, so an event that arrives before its handler is assigned
        /// is dropped without an error.
        /// </summary>
        internal __BelrovioCurrency_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_MouseDownDelegate = null;
            this.m_MouseMoveDelegate = null;
            this.m_MouseUpDelegate = null;
            this.m_ChangeDelegate = null;
            this.m_ClickDelegate = null;
            this.m_DblClickDelegate = null;
            this.m_KeyDownDelegate = null;
            this.m_KeyPressDelegate = null;
            this.m_KeyUpDelegate = null;
        }

        /// <summary>
        /// Change, Click and DblClick carry no arguments, so nothing flows back to the control from
        /// their handlers.
        /// </summary>
        public void Change()
        {
            if (this.m_ChangeDelegate != null)
            {
                this.m_ChangeDelegate();
            }
        }

        public void Click()
        {
            if (this.m_ClickDelegate != null)
            {
                this.m_ClickDelegate();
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
        /// keyCode and shift are passed by reference, so a handler that changes them changes what
        /// the control sees after the call.
        /// </summary>
        public void KeyDown(ref short keyCode, ref short shift)
        {
            if (this.m_KeyDownDelegate != null)
            {
                this.m_KeyDownDelegate(ref keyCode, ref shift);
            }
        }

        /// <summary>
        /// A handler can replace or change the key code in place, because the control reads the ref
        /// argument back afterwards.
        /// </summary>
        public void KeyPress(ref short keyAscii)
        {
            if (this.m_KeyPressDelegate != null)
            {
                this.m_KeyPressDelegate(ref keyAscii);
            }
        }

        public void KeyUp(ref short keyCode, ref short shift)
        {
            if (this.m_KeyUpDelegate != null)
            {
                this.m_KeyUpDelegate(ref keyCode, ref shift);
            }
        }

        /// <summary>
        /// The three mouse methods pass button, shift, x and y by reference, as the button sink's
        /// MouseMove does.
        /// </summary>
        public void MouseDown(ref short button, ref short shift, ref float x, ref float y)
        {
            if (this.m_MouseDownDelegate != null)
            {
                this.m_MouseDownDelegate(ref button, ref shift, ref x, ref y);
            }
        }

        public void MouseMove(ref short button, ref short shift, ref float x, ref float y)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                this.m_MouseMoveDelegate(ref button, ref shift, ref x, ref y);
            }
        }

        public void MouseUp(ref short button, ref short shift, ref float x, ref float y)
        {
            if (this.m_MouseUpDelegate != null)
            {
                this.m_MouseUpDelegate(ref button, ref shift, ref x, ref y);
            }
        }
    }
}
