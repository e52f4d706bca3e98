/*
 * Lets .NET handlers subscribe to Click and MouseMove events that a COM object raises through one
 * connection point. The first add calls Init to look up the connection point. Every add then
 * creates its own sink helper, advises it and keeps it, with its cookie, in one list shared by
 * both events. A remove finds the first helper holding an equal delegate and unadvises it. If that
 * was the last helper, the remove releases the connection point and clears both fields, so the
 * next add starts over. Adds and removes both lock on the instance.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;
    using System.Threading;

    internal sealed partial class __BelrovioButton_EventProvider : __BelrovioButton_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor's cast. Init reads it each time the connection point has to be
        /// found again.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One helper per subscription for both events. It is null before the first add and again
        /// after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint TempConnectionPoint = null;
            Guid _uuid = new Guid("{764bf79c-909e-4fd5-b57b-d88037a185c5}");
            // If the lookup throws, m_ConnectionPoint is never assigned and stays null, so the add
            // that called Init fails without registering anything.
            m_ConnectionPointContainer.FindConnectionPoint(ref _uuid, out TempConnectionPoint);
            m_ConnectionPoint = TempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public void add_Click(__BelrovioButton_ClickEventHandler handler)
        {
            // The lock covers Init and Advise, so two first subscriptions cannot both run Init and
            // replace each other's list.
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioButton_SinkHelper helper = new __BelrovioButton_SinkHelper();
                int cookie = 0;
                // Advise registers the helper with the COM object and returns a cookie, and
                // Unadvise accepts only that cookie, so it is stored on the helper. If Advise
                // throws, the helper never reaches the list.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the Click field is set here, so remove_Click is the method that matches
                // this helper, while remove_MouseMove compares a different field.
                helper.m_ClickDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        public void remove_Click(__BelrovioButton_ClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A remove before any add, or after the list was cleared, finds null and returns
                // without calling the COM object.
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    // The bound is the count taken before the loop. Because the loop breaks right
                    // after its one RemoveAt, the shrinking list is never indexed past its end.
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioButton_SinkHelper helper = (__BelrovioButton_SinkHelper) m_aEventSinkHelpers[index];
                        // Delegate equality compares target and method. A null handler, or one
                        // never added, matches nothing and the call changes nothing.
                        if ((helper.m_ClickDelegate != null) && (helper.m_ClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with only [Click A] listed, currCount is 1, so after A is
                            // unadvised the connection point is released and both fields become
                            // null. With [Click A, MouseMove B], currCount is 2 and the connection
                            // point stays for B.
                            if (currCount == 1)
                            {
                                // until this point currCount hasn't been changed
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // One call removes one subscription, so a handler added twice needs
                            // two removes.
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
        /// Same steps as add_Click, but the handler goes into the MouseMove field.
        /// </summary>
        public void add_MouseMove(__BelrovioButton_MouseMoveEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioButton_SinkHelper helper = new __BelrovioButton_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseMoveDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        public void remove_MouseMove(__BelrovioButton_MouseMoveEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioButton_SinkHelper helper = (__BelrovioButton_SinkHelper) m_aEventSinkHelpers[index];
                        // Helpers added by add_Click are skipped here unless their MouseMove field
                        // holds a delegate equal to the handler.
                        if ((helper.m_MouseMoveDelegate != null) && (helper.m_MouseMoveDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: [MouseMove A, MouseMove A] gives currCount 2. The first
                            // call removes index 0 and keeps the connection point, and the second
                            // sees currCount 1 and releases it.
                            if (currCount == 1)
                            {
                                // until this point currCount hasn't been changed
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
        public __BelrovioButton_EventProvider(Object container)
        {
            // A null container is stored as it is and only fails in Init at the first add. A
            // non-null object that does not implement the interface fails this cast.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
        }
        public void Dispose()
        {
            // GC.SuppressFinalize runs after Finalize so the runtime does not queue this instance
            // for finalization afterwards.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
