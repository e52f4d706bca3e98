/*
 * Subscribes .NET handlers to nine events of a COM object through one connection point: MouseDown,
 * MouseMove, MouseUp, Change, Click, DblClick, KeyDown, KeyPress and KeyUp. Each add locks the
 * instance and calls Init on first use to find the connection point. It then advises a fresh sink
 * helper and keeps it, with its cookie, in a single list shared by all nine events. Each remove
 * scans that list for the first helper whose field for its own event equals the handler, and
 * unadvises it. After the last helper is removed, it releases the connection point and nulls both
 * fields, so the next add runs Init again.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;
    using System.Threading;

    internal sealed partial class __BelrovioCurrency_EventProvider : __BelrovioCurrency_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and never replaced. Init looks the connection point up
        /// through it again after every full release, so the provider needs it for its whole
        /// lifetime.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list for all nine events, so a helper added by add_Change sits beside one from
        /// add_KeyUp. Each remove method tells them apart by which delegate field it compares. The
        /// list is null before the first add and after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means Init has not run yet or the connection point was released. Every add tests it
        /// first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Init replaces both fields outright, which is why the add methods call it only while
        /// m_ConnectionPoint is null. Otherwise helpers already listed would be dropped while still
        /// advised.
        /// </summary>
        private void Init()
        {
            IConnectionPoint TempConnectionPoint = null;
            // The GUID is the interface ID handed to FindConnectionPoint to select which of the
            // container's connection points this provider uses.
            Guid _uuid = new Guid("{e5399f65-4556-434c-bb89-a8e54580c71f}");
            m_ConnectionPointContainer.FindConnectionPoint(ref _uuid, out TempConnectionPoint);
            // The field is assigned only after the lookup returns, so if the lookup throws it
            // stays null and the next add retries Init.
            m_ConnectionPoint = TempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// The lock on this instance is held across Init and Advise, so two first subscriptions on
        /// different threads cannot both run Init and replace each other's list.
        /// </summary>
        public void add_MouseDown(__BelrovioCurrency_MouseDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the COM object and returns a cookie. Unadvise accepts
                // nothing else, so the cookie is kept on the helper. If Advise throws, the helper
                // never reaches the list.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseDownDelegate = handler;
                // Listing the helper last means every entry in the list has a stored cookie that
                // the remove methods can unadvise.
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// A remove before any add, or after the list was cleared, finds the list null and returns
        /// without calling the COM object.
        /// </summary>
        public void remove_MouseDown(__BelrovioCurrency_MouseDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    // The bound is the count taken before the loop. Because the loop breaks right
                    // after its one RemoveAt, the shrinking list is never indexed past its end.
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        // Delegate equality compares target and method, so a new delegate made
                        // from the same method on the same object also matches. A null handler, or
                        // one never added, matches nothing and the call does nothing.
                        if ((helper.m_MouseDownDelegate != null) && (helper.m_MouseDownDelegate.Equals(handler)))
                        {
                            // The helper leaves the list before Unadvise is called. If Unadvise
                            // throws, the helper is already out of the list and the exception
                            // passes out after the finally releases the lock.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with only this MouseDown helper listed, currCount is 1, so
                            // after it is unadvised the connection point is released and both
                            // fields are set to null. With a MouseDown and a KeyUp helper,
                            // currCount is 2 and the connection point stays for KeyUp.
                            if (currCount == 1)
                            {
                                // until this point currCount hasn't been changed
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // One call removes one subscription, so a handler added twice needs
                            // two calls.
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
        /// Same steps as add_MouseDown, with the handler stored in the MouseMove field. Adding the
        /// same handler twice advises two helpers with separate cookies.
        /// </summary>
        public void add_MouseMove(__BelrovioCurrency_MouseMoveEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                // If Advise throws on the very first add, m_ConnectionPoint stays set from Init
                // and the list stays empty. Later adds then skip Init and reuse that connection
                // point.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The MouseMove field is the one remove_MouseMove compares, so only that method
                // can detach this helper.
                helper.m_MouseMoveDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Scans the shared list and skips helpers of other events, because their MouseMove field
        /// does not hold an equal delegate.
        /// </summary>
        public void remove_MouseMove(__BelrovioCurrency_MouseMoveEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        // Helpers are checked in the order they were added, so only the earliest
                        // match is removed.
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
        /// <summary>
        /// Follows the same order as the other add methods: lock, Init if needed, Advise, store the
        /// cookie, then list the helper. The handler goes into the MouseUp field.
        /// </summary>
        public void add_MouseUp(__BelrovioCurrency_MouseUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The MouseUp field must be set before the helper is listed, because
                // remove_MouseUp finds the helper through it.
                helper.m_MouseUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Does nothing when the list is null or holds no helper with an equal MouseUp delegate.
        /// </summary>
        public void remove_MouseUp(__BelrovioCurrency_MouseUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_MouseUpDelegate != null) && (helper.m_MouseUpDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Marshal.ReleaseComObject releases the runtime callable wrapper. The
                            // field is nulled right after, so no later call reaches the released
                            // object.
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
        /// <summary>
        /// A null handler is advised and listed like any other. remove_Change cannot match it
        /// later, because the null test on the field fails first.
        /// </summary>
        public void add_Change(__BelrovioCurrency_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                // Each add costs one Advise on the COM object, whatever handlers are already
                // listed.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ChangeDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Runs entirely under the instance lock, so it cannot interleave with an add that is
        /// partway through Init.
        /// </summary>
        public void remove_Change(__BelrovioCurrency_ChangeEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_ChangeDelegate != null) && (helper.m_ChangeDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: with [Change A, Click B, Change C], removing C gives
                            // currCount 3. Index 2 matches and the connection point stays for A
                            // and B.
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
        /// <summary>
        /// The lock is released in finally, so a failing Init or Advise does not leave the provider
        /// locked.
        /// </summary>
        public void add_Click(__BelrovioCurrency_ClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ClickDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// If a first Advise failed, the list can be empty but not null. The loop then runs zero
        /// times.
        /// </summary>
        public void remove_Click(__BelrovioCurrency_ClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_ClickDelegate != null) && (helper.m_ClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Only the count from before this removal decides the release, so a
                            // list that held exactly one helper of any event ends up released.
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
        /// <summary>
        /// Same steps as add_Click, with the handler stored in the DblClick field.
        /// </summary>
        public void add_DblClick(__BelrovioCurrency_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DblClickDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Matches only against the DblClick field, so a DblClick handler never removes a Click
        /// helper.
        /// </summary>
        public void remove_DblClick(__BelrovioCurrency_DblClickEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_DblClickDelegate != null) && (helper.m_DblClickDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // After the release, the next add of any event rebuilds the connection
                            // point and list through Init.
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
        /// <summary>
        /// Same steps as the other add methods, with the handler stored in the KeyDown field.
        /// </summary>
        public void add_KeyDown(__BelrovioCurrency_KeyDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyDownDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Returns silently when nothing matches, so removing an unknown KeyDown handler is
        /// harmless.
        /// </summary>
        public void remove_KeyDown(__BelrovioCurrency_KeyDownEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_KeyDownDelegate != null) && (helper.m_KeyDownDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // With [KeyDown A] alone, currCount is 1 and the whole connection is
                            // torn down. With [KeyDown A, KeyPress B], it stays.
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
        /// <summary>
        /// Same steps as the other add methods, with the handler stored in the KeyPress field.
        /// </summary>
        public void add_KeyPress(__BelrovioCurrency_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyPressDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Compares only the KeyPress field of each helper, using delegate equality.
        /// </summary>
        public void remove_KeyPress(__BelrovioCurrency_KeyPressEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_KeyPressDelegate != null) && (helper.m_KeyPressDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Nulling m_aEventSinkHelpers as well makes later removes return early
                            // instead of scanning an empty list.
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
        /// <summary>
        /// Same steps as the other add methods, with the handler stored in the KeyUp field.
        /// </summary>
        public void add_KeyUp(__BelrovioCurrency_KeyUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                __BelrovioCurrency_SinkHelper helper = new __BelrovioCurrency_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyUpDelegate = handler;
                m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Compares only the KeyUp field of each helper, and removes at most one.
        /// </summary>
        public void remove_KeyUp(__BelrovioCurrency_KeyUpEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    int currCount = m_aEventSinkHelpers.Count;
                    for (int index = 0, currLen = currCount; index < currLen; index++)
                    {
                        __BelrovioCurrency_SinkHelper helper = (__BelrovioCurrency_SinkHelper) m_aEventSinkHelpers[index];
                        if ((helper.m_KeyUpDelegate != null) && (helper.m_KeyUpDelegate.Equals(handler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: [KeyUp A] alone gives currCount 1, so the connection point
                            // is released and both fields are cleared.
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
        /// <summary>
        /// A null container is stored as it is and only fails in Init at the first add. A non-null
        /// object that does not implement the interface fails this cast.
        /// </summary>
        public __BelrovioCurrency_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
        }
        public void Dispose()
        {
            // GC.SuppressFinalize follows Finalize so the runtime does not queue this instance for
            // finalization afterwards.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
