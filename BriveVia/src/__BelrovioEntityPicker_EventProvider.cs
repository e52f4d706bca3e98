/*
 * Connects .NET handlers to a COM object's connection point for five events: KeyDown, KeyPress,
 * KeyUp, Change and DblClick. Each add_ method makes one sink helper, registers it with Advise and
 * records the returned cookie and the handler on it. The matching remove_ method finds that sink
 * again by its handler and detaches it with Unadvise. The connection point is looked up by Init on
 * the first subscription and released when the last sink is removed. Every add and remove method
 * locks the instance, so the connection point field and the sink list change only under that lock.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Runtime.InteropServices.Expando;
    using System.Collections;
    using System.Threading;

    internal sealed partial class __BelrovioEntityPicker_EventProvider : __BelrovioEntityPicker_Event, IDisposable
    {
        /// <summary>
        /// Set in the constructor from the object passed in; Init asks it for the event connection
        /// point.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Holds one sink helper per live subscription, in the order they were added. It is null
        /// before the first add and again after the last removal, which is why the remove methods
        /// test it for null.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null means no subscription is active, and the add methods use that to decide whether
        /// Init must run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Asks the container for the connection point of the event interface whose IID is built
        /// from the byte array, and starts an empty sink list. It is called only from the add
        /// methods, with the lock held and m_ConnectionPoint null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            Guid tmpIID = new Guid(new byte[] { 0x1b, 0x3a, 0xc3, 0x9d, 0x9d, 0x30, 0x9c, 0x41, 0x91, 0x4d, 0xb6, 0x7d, 0x1e, 0x53,
                0x86, 0xd9 });
            // The out value is copied into the field only afterwards, so if FindConnectionPoint
            // throws, m_ConnectionPoint stays null and the next add tries Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a KeyDown handler: it makes sure the connection point exists, advises a new
        /// sink, then stores the cookie and handler on that sink and keeps it in the list. Adding
        /// the same handler twice creates two sinks with two cookies, so it takes two removals to
        /// detach both.
        /// </summary>
        public void add_KeyDown(__BelrovioEntityPicker_KeyDownEventHandler handler)
        {
            // Every add and remove method here locks this same instance, so subscription changes
            // from different threads run one at a time.
            Monitor.Enter(this);
            try
            {
                // This is true on the first subscription and again after the last one was removed.
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioEntityPicker_SinkHelper tmpSink = new __BelrovioEntityPicker_SinkHelper();
                int tmp;
                // Advise runs before anything is recorded; if it throws, no sink is kept and the
                // finally block still releases the lock.
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                // Unadvise needs this cookie later to detach exactly this sink and no other.
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_KeyDownDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first sink whose KeyDown delegate equals the handler, unadvises it by its
        /// cookie and stops. Delegate equality compares target and method. Sinks for other events
        /// are left alone, and a handler that was never added, or a call made before any add,
        /// changes nothing.
        /// </summary>
        public void remove_KeyDown(__BelrovioEntityPicker_KeyDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // iSize is the count before removal, so iSize == 1 below means the list has
                    // just become empty. For example, with three sinks, removing one leaves two
                    // and the connection point is kept.
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioEntityPicker_SinkHelper tmpSinkHelper = (__BelrovioEntityPicker_SinkHelper)m_aEventSinkHelpers[i];
                        // Sinks created by the other add methods have this field null and are
                        // skipped.
                        if ((tmpSinkHelper.m_KeyDownDelegate != null) && (tmpSinkHelper.m_KeyDownDelegate.Equals(handler)))
                        {
                            // The sink leaves the list before Unadvise is called, so if Unadvise
                            // throws, the sink is already gone from the list.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                // When the last subscription of any event kind is gone, the COM
                                // reference is released and both fields are reset. The next add
                                // then runs Init again and gets a fresh list.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Only one matching sink is removed per call. Leaving here also keeps
                            // the loop from reading past the shortened list, or a null one, with
                            // the stale iSize.
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_KeyDown, but the handler is stored in the sink's KeyPress
        /// field.
        /// </summary>
        public void add_KeyPress(__BelrovioEntityPicker_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioEntityPicker_SinkHelper tmpSink = new __BelrovioEntityPicker_SinkHelper();
                int tmp;
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_KeyPressDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Works like remove_KeyDown but matches on the KeyPress field. Removing the last sink
        /// still releases the connection point shared by all five events.
        /// </summary>
        public void remove_KeyPress(__BelrovioEntityPicker_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioEntityPicker_SinkHelper tmpSinkHelper = (__BelrovioEntityPicker_SinkHelper)m_aEventSinkHelpers[i];
                        if ((tmpSinkHelper.m_KeyPressDelegate != null) && (tmpSinkHelper.m_KeyPressDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_KeyDown, but the handler is stored in the sink's KeyUp
        /// field.
        /// </summary>
        public void add_KeyUp(__BelrovioEntityPicker_KeyUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioEntityPicker_SinkHelper tmpSink = new __BelrovioEntityPicker_SinkHelper();
                int tmp;
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_KeyUpDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Works like remove_KeyDown but matches on the KeyUp field.
        /// </summary>
        public void remove_KeyUp(__BelrovioEntityPicker_KeyUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioEntityPicker_SinkHelper tmpSinkHelper = (__BelrovioEntityPicker_SinkHelper)m_aEventSinkHelpers[i];
                        if ((tmpSinkHelper.m_KeyUpDelegate != null) && (tmpSinkHelper.m_KeyUpDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_KeyDown, but the handler is stored in the sink's Change
        /// field.
        /// </summary>
        public void add_Change(__BelrovioEntityPicker_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioEntityPicker_SinkHelper tmpSink = new __BelrovioEntityPicker_SinkHelper();
                int tmp;
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_ChangeDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Works like remove_KeyDown but matches on the Change field.
        /// </summary>
        public void remove_Change(__BelrovioEntityPicker_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioEntityPicker_SinkHelper tmpSinkHelper = (__BelrovioEntityPicker_SinkHelper)m_aEventSinkHelpers[i];
                        if ((tmpSinkHelper.m_ChangeDelegate != null) && (tmpSinkHelper.m_ChangeDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same steps as add_KeyDown, but the handler is stored in the sink's DblClick
        /// field.
        /// </summary>
        public void add_DblClick(__BelrovioEntityPicker_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioEntityPicker_SinkHelper tmpSink = new __BelrovioEntityPicker_SinkHelper();
                int tmp;
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_DblClickDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Works like remove_KeyDown but matches on the DblClick field.
        /// </summary>
        public void remove_DblClick(__BelrovioEntityPicker_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioEntityPicker_SinkHelper tmpSinkHelper = (__BelrovioEntityPicker_SinkHelper)m_aEventSinkHelpers[i];
                        if ((tmpSinkHelper.m_DblClickDelegate != null) && (tmpSinkHelper.m_DblClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only stores the container; no connection point is requested until the first add. The
        /// cast throws if the object does not implement IConnectionPointContainer. A null argument
        /// passes here and fails only later, when Init calls FindConnectionPoint.
        /// </summary>
        public __BelrovioEntityPicker_EventProvider(Object connectionPointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)connectionPointContainer;
        }

        /// <summary>
        /// Calls Finalize directly, then tells the garbage collector not to run this object's
        /// finalizer as well.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
