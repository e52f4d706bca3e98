/*
 * Routes Click, DblClick, KeyPress, KeyDown and Change subscriptions on a COM source through one
 * shared connection point. Each subscription gets its own sink helper, advised on that connection
 * point and kept in a list with its cookie and handler. Removal searches that list for the handler
 * and unadvises the matching sink. The connection point is fetched lazily on the first add and
 * released once the list empties, so the next add fetches it again. Changes to the fields happen
 * only inside methods that lock this instance.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Runtime.InteropServices.Expando;
    using System.Collections;
    using System.Threading;

    internal sealed partial class __BelrovioPickerPanel_EventProvider : __BelrovioPickerPanel_Event, IDisposable
    {
        /// <summary>
        /// Taken from the constructor argument; it is the only source of m_ConnectionPoint.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one entry per active subscription, whatever the event. It is null before the first
        /// add and after the last removal.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null whenever nothing is subscribed; the add methods call Init when they find it null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs only under the lock, from an add method, while m_ConnectionPoint is null. It
        /// fetches the connection point for the IID built below and starts an empty sink list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint tmpConnectionPoint = null;
            Guid tmpIID = new Guid(new byte[] { 0xc9, 0x54, 0xcb, 0x4b, 0xcd, 0x3c, 0x8, 0x4b, 0x93, 0x1e, 0xcb, 0xb1, 0x9, 0xfa, 0x66, 0x2a });
            // If this throws, the field assignment below never runs, so a later add retries the
            // lookup.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            m_ConnectionPoint = tmpConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes a Click handler. Each call adds a new sink, even when the same handler is
        /// already subscribed.
        /// </summary>
        public void add_Click(__BelrovioPickerPanel_ClickEventHandler handler)
        {
            // All add and remove methods lock this instance, keeping list edits and connection
            // point changes from overlapping.
            Monitor.Enter(this);
            try
            {
                // Init runs on the first add, and again after a removal has emptied the list.
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioPickerPanel_SinkHelper tmpSink = new __BelrovioPickerPanel_SinkHelper();
                int tmp;
                // If Advise throws, the sink is never listed. If Init ran in this same call, the
                // connection point stays set with an empty list.
                m_ConnectionPoint.Advise(tmpSink, out tmp);
                // The cookie identifies this sink's advise so that remove_Click can undo exactly
                // this one.
                tmpSink.m_dwCookie = tmp;
                tmpSink.m_ClickDelegate = handler;
                m_aEventSinkHelpers.Add(tmpSink);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Finds the first sink whose Click delegate equals the handler, removes it from the list
        /// and unadvises its cookie. Nothing happens if no sink matches or if nothing has been
        /// added yet.
        /// </summary>
        public void remove_Click(__BelrovioPickerPanel_ClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // The count is taken before RemoveAt; with one sink, iSize is 1 and the branch
                    // below releases the connection point.
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioPickerPanel_SinkHelper tmpSinkHelper = (__BelrovioPickerPanel_SinkHelper)m_aEventSinkHelpers[i];
                        // Sinks added for other events leave this delegate null and never match.
                        if ((tmpSinkHelper.m_ClickDelegate != null) && (tmpSinkHelper.m_ClickDelegate.Equals(handler)))
                        {
                            // The list entry is dropped before Unadvise runs.
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            if (iSize == 1)
                            {
                                // The last sink is gone: the connection point's COM reference is
                                // released and both fields are cleared, so state matches that
                                // before any add.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // One handler is removed per call; the break also stops the loop
                            // before it indexes the shortened or nulled list.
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
        /// Follows the same steps as add_Click, storing the handler in the DblClick field.
        /// </summary>
        public void add_DblClick(__BelrovioPickerPanel_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioPickerPanel_SinkHelper tmpSink = new __BelrovioPickerPanel_SinkHelper();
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
        /// Works like remove_Click, matching on the DblClick field.
        /// </summary>
        public void remove_DblClick(__BelrovioPickerPanel_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioPickerPanel_SinkHelper tmpSinkHelper = (__BelrovioPickerPanel_SinkHelper)m_aEventSinkHelpers[i];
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
        /// Follows the same steps as add_Click, storing the handler in the KeyPress field.
        /// </summary>
        public void add_KeyPress(__BelrovioPickerPanel_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioPickerPanel_SinkHelper tmpSink = new __BelrovioPickerPanel_SinkHelper();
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
        /// Works like remove_Click, matching on the KeyPress field.
        /// </summary>
        public void remove_KeyPress(__BelrovioPickerPanel_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioPickerPanel_SinkHelper tmpSinkHelper = (__BelrovioPickerPanel_SinkHelper)m_aEventSinkHelpers[i];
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
        /// Follows the same steps as add_Click, storing the handler in the KeyDown field.
        /// </summary>
        public void add_KeyDown(__BelrovioPickerPanel_KeyDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioPickerPanel_SinkHelper tmpSink = new __BelrovioPickerPanel_SinkHelper();
                int tmp;
                m_ConnectionPoint.Advise(tmpSink, out tmp);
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
        /// Works like remove_Click, matching on the KeyDown field.
        /// </summary>
        public void remove_KeyDown(__BelrovioPickerPanel_KeyDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioPickerPanel_SinkHelper tmpSinkHelper = (__BelrovioPickerPanel_SinkHelper)m_aEventSinkHelpers[i];
                        if ((tmpSinkHelper.m_KeyDownDelegate != null) && (tmpSinkHelper.m_KeyDownDelegate.Equals(handler)))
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
        /// Follows the same steps as add_Click, storing the handler in the Change field.
        /// </summary>
        public void add_Change(__BelrovioPickerPanel_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                __BelrovioPickerPanel_SinkHelper tmpSink = new __BelrovioPickerPanel_SinkHelper();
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
        /// Works like remove_Click, matching on the Change field. As in every remove method here,
        /// emptying the list releases the shared connection point.
        /// </summary>
        public void remove_Change(__BelrovioPickerPanel_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int iSize = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < iSize; i++)
                    {
                        __BelrovioPickerPanel_SinkHelper tmpSinkHelper = (__BelrovioPickerPanel_SinkHelper)m_aEventSinkHelpers[i];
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
        /// Only casts and stores the container, and an invalid object makes the cast throw. The
        /// connection point is requested later, on the first add.
        /// </summary>
        public __BelrovioPickerPanel_EventProvider(Object connectionPointContainer)
        {
            m_ConnectionPointContainer = (IConnectionPointContainer)connectionPointContainer;
        }

        /// <summary>
        /// Calls Finalize itself, then suppresses finalization so the garbage collector does not
        /// call it again for this instance.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
