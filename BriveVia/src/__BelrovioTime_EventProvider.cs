/*
 * Lets .NET code subscribe to four events of a COM object, Change, DblClick, KeyDown and KeyPress,
 * over one connection point. The connection is opened lazily: the first add call finds no
 * m_ConnectionPoint and runs Init. Each add creates its own sink helper with just one delegate
 * field filled in, advises it and keeps the cookie on it; each remove finds the first helper whose
 * field for that event equals the given delegate, unadvises it and drops it. The four events share
 * one helper list, so the connection point is kept while any of them still has a handler.
 */
namespace BriveVia {
    using System;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Collections;

    internal sealed partial class __BelrovioTime_EventProvider : __BelrovioTime_Event, IDisposable {
        /// <summary>
        /// Set in the constructor and kept, so the connection point can be looked up again after it
        /// has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list for all four events' helpers; null both before Init and after the last handler
        /// is removed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null whenever no handler of any of the four events is registered.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pPoint = null;

            // The array gives the 16 bytes of the IID used in the lookup below.
            Guid tmpIID = new Guid(new byte[] { 
                                                                 117, 
                                                                 84, 
                                                                 127, 
                                                                 42, 
                                                                 215, 
                                                                 83, 
                                                                 111, 
                                                                 76, 
                                                                 165, 
                                                                 144, 
                                                                 181, 
                                                                 144, 
                                                                 14, 
                                                                 3, 
                                                                 225, 
                                                                 25});
            // A failed lookup throws before either field is set, so a later add runs Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out pPoint);
            m_ConnectionPoint = pPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// One helper is created per call, so registering the same handler twice creates two
        /// connections with different cookies.
        /// </summary>
        public void add_Change(__BelrovioTime_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioTime_SinkHelper pHelper = new __BelrovioTime_SinkHelper();
                int pCookie = 0;
                // If Advise throws, the helper is not stored and the lock is still released by
                // finally.
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_ChangeDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Returns at once when the list is null, that is before any add or after everything was
        /// removed.
        /// </summary>
        public void remove_Change(__BelrovioTime_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                // cnt is taken before RemoveAt, so cnt <= 1 means the removed helper was the only
                // one left.
                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioTime_SinkHelper pHelper = (__BelrovioTime_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_ChangeDelegate != null && pHelper.m_ChangeDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        // Example: a Change handler and a KeyDown handler give cnt 2 on the first
                        // remove, so the connection stays; the second remove sees cnt 1 and
                        // releases it.
                        if (cnt <= 1) {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Sets only m_DblClickDelegate; the other delegate fields of this helper stay null, so no
        /// other remove method can match it.
        /// </summary>
        public void add_DblClick(__BelrovioTime_DblClickEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioTime_SinkHelper pHelper = new __BelrovioTime_SinkHelper();
                int pCookie = 0;
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_DblClickDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Helpers registered for other events have a null DblClick field and fail the null check
        /// before Equals is reached.
        /// </summary>
        public void remove_DblClick(__BelrovioTime_DblClickEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioTime_SinkHelper pHelper = (__BelrovioTime_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_DblClickDelegate != null && pHelper.m_DblClickDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        if (cnt <= 1) {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        // Ends the search at the first match; a duplicate registration needs a
                        // second remove call.
                        break;
                    }
                }
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The lock on the instance makes this add and every remove run one at a time.
        /// </summary>
        public void add_KeyDown(__BelrovioTime_KeyDownEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioTime_SinkHelper pHelper = new __BelrovioTime_SinkHelper();
                int pCookie = 0;
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_KeyDownDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A handler that was never added matches nothing, and the method returns without changes.
        /// </summary>
        public void remove_KeyDown(__BelrovioTime_KeyDownEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioTime_SinkHelper pHelper = (__BelrovioTime_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_KeyDownDelegate != null && pHelper.m_KeyDownDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        // Because cnt counts helpers for all four events, a KeyDown remove
                        // releases the connection only if nothing else is subscribed.
                        if (cnt <= 1) {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Init creates the list too, so when the connection point is null the list is rebuilt
        /// before the helper is added.
        /// </summary>
        public void add_KeyPress(__BelrovioTime_KeyPressEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioTime_SinkHelper pHelper = new __BelrovioTime_SinkHelper();
                int pCookie = 0;
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_KeyPressDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Delegate Equals compares target and method, so an equivalent delegate created later
        /// still finds the helper.
        /// </summary>
        public void remove_KeyPress(__BelrovioTime_KeyPressEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioTime_SinkHelper pHelper = (__BelrovioTime_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_KeyPressDelegate != null && pHelper.m_KeyPressDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        if (cnt <= 1) {
                            // After release both fields are null again, and the next add of any
                            // event calls Init to reconnect.
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        break;
                    }
                }
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        public __BelrovioTime_EventProvider(object container) {
            // Only the cast and store happen here; the first add call makes the COM lookup.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose() {
            // Finalize carries out the cleanup, and SuppressFinalize stops the collector from
            // calling it again afterwards.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
