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
}
