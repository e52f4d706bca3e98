namespace BriveVia
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Receives the button's COM events and forwards each one to the delegate the host has stored
    /// in the matching field. ClassInterface None means COM sees only the implemented event
    /// interface, and FHidden keeps the class out of type-library browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioButton_SinkHelper : __BelrovioButton
    {
        public __BelrovioButton_ClickEventHandler m_ClickDelegate;
        public __BelrovioButton_MouseMoveEventHandler m_MouseMoveDelegate;
        /// <summary>
        /// Connection cookie for this sink, zero until a connection is made. It has to be kept for
        /// as long as the sink is attached, because it is what identifies this connection when the
        /// sink is detached.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Internal, so only this assembly can create sinks. Every delegate starts as null, and an
        /// event that arrives before a handler is set is dropped.
        /// </summary>
        internal __BelrovioButton_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ClickDelegate = null;
            this.m_MouseMoveDelegate = null;
        }

        public void Click()
        {
            // Events with no registered handler are ignored. No exception is raised back into the
            // control.
            if (this.m_ClickDelegate != null)
            {
                this.m_ClickDelegate();
            }
        }

        /// <summary>
        /// The arguments are passed by reference, so a handler that changes them changes the values
        /// the control sees once the call returns.
        /// </summary>
        public void MouseMove(ref short a, ref short b, ref float c, ref float d)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                this.m_MouseMoveDelegate(ref a, ref b, ref c, ref d);
            }
        }
    }

    /// <summary>
    /// Sink for the currency field. It forwards change, click, key and mouse events in the same way
    /// as the button sink.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioCurrency_SinkHelper : __BelrovioCurrency
    {
        public __BelrovioCurrency_ChangeEventHandler m_ChangeDelegate;
        public __BelrovioCurrency_ClickEventHandler m_ClickDelegate;
        public __BelrovioCurrency_DblClickEventHandler m_DblClickDelegate;
        public int m_dwCookie;
        public __BelrovioCurrency_KeyDownEventHandler m_KeyDownDelegate;
        public __BelrovioCurrency_KeyPressEventHandler m_KeyPressDelegate;
        public __BelrovioCurrency_KeyUpEventHandler m_KeyUpDelegate;
        public __BelrovioCurrency_MouseDownEventHandler m_MouseDownDelegate;
        public __BelrovioCurrency_MouseMoveEventHandler m_MouseMoveDelegate;
        public __BelrovioCurrency_MouseUpEventHandler m_MouseUpDelegate;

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

        public void KeyDown(ref short a, ref short b)
        {
            if (this.m_KeyDownDelegate != null)
            {
                this.m_KeyDownDelegate(ref a, ref b);
            }
        }

        /// <summary>
        /// A handler can replace or change the key code in place, because the control reads the ref
        /// argument back afterwards.
        /// </summary>
        public void KeyPress(ref short a)
        {
            if (this.m_KeyPressDelegate != null)
            {
                this.m_KeyPressDelegate(ref a);
            }
        }

        public void KeyUp(ref short a, ref short b)
        {
            if (this.m_KeyUpDelegate != null)
            {
                this.m_KeyUpDelegate(ref a, ref b);
            }
        }

        public void MouseDown(ref short a, ref short b, ref float c, ref float d)
        {
            if (this.m_MouseDownDelegate != null)
            {
                this.m_MouseDownDelegate(ref a, ref b, ref c, ref d);
            }
        }

        public void MouseMove(ref short a, ref short b, ref float c, ref float d)
        {
            if (this.m_MouseMoveDelegate != null)
            {
                this.m_MouseMoveDelegate(ref a, ref b, ref c, ref d);
            }
        }

        public void MouseUp(ref short a, ref short b, ref float c, ref float d)
        {
            if (this.m_MouseUpDelegate != null)
            {
                this.m_MouseUpDelegate(ref a, ref b, ref c, ref d);
            }
        }
    }

    /// <summary>
    /// This viewer sink has no handler fields, so it forwards nothing. It holds only its connection
    /// cookie.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __BelrovioMdiViewer_SinkHelper : __BelrovioMdiViewer
    {
        public int m_dwCookie;

        internal __BelrovioMdiViewer_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    /// <summary>
    /// Like the viewer sink, this one only carries its connection cookie and forwards no events.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioBody_SinkHelper : __BelrovioBody
    {
        public int m_dwCookie;

        internal __BelrovioBody_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }

    /// <summary>
    /// Sink for the duration field. It covers only change, double-click, key-down and key-press, so
    /// it has no handler for click, key-up or mouse events.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioDuration_SinkHelper : __BelrovioDuration
    {
        public __BelrovioDuration_ChangeEventHandler m_ChangeDelegate;
        public __BelrovioDuration_DblClickEventHandler m_DblClickDelegate;
        public __BelrovioDuration_KeyDownEventHandler m_KeyDownDelegate;
        public __BelrovioDuration_KeyPressEventHandler m_KeyPressDelegate;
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

        public void KeyDown(ref short a, ref short b)
        {
            if (this.m_KeyDownDelegate != null)
            {
                this.m_KeyDownDelegate(ref a, ref b);
            }
        }

        public void KeyPress(ref short a)
        {
            if (this.m_KeyPressDelegate != null)
            {
                this.m_KeyPressDelegate(ref a);
            }
        }
    }
}
