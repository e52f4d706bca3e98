/*
 * Lets .NET code subscribe to five events of a COM object through a single connection point. Every
 * add method builds a new sink helper, sets only the delegate field for its own event, advises the
 * helper and records the cookie. Every remove method searches the shared helper list for a helper
 * whose field for that event equals the given delegate. Because one list holds helpers for all
 * five events, the connection point is released only when the last helper of any kind is removed,
 * and the next add then calls Init again. All add and remove calls lock the provider instance.
 */
namespace BriveVia {
    using System;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Collections;

    internal sealed partial class __BelrovioSelector_EventProvider : __BelrovioSelector_Event, IDisposable {
        /// <summary>
        /// Stored by the constructor and never cleared, so Init can look up the connection point
        /// again after a release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Shared by all five events; null before the first add and again after the last remove,
        /// which is what the null checks in the remove methods test.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected; the add methods treat that as the signal to call Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pPoint = null;

            // The 16 bytes make up the IID that FindConnectionPoint is asked for.
            Guid tmpIID = new Guid(new byte[] { 
                                                                      148, 
                                                                      171, 
                                                                      51, 
                                                                      136, 
                                                                      36, 
                                                                      129, 
                                                                      78, 
                                                                      68, 
                                                                      155, 
                                                                      166, 
                                                                      214, 
                                                                      97, 
                                                                      231, 
                                                                      112, 
                                                                      216, 
                                                                      215});
            // If this lookup throws, both fields stay null and the next add call tries Init again.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out pPoint);
            m_ConnectionPoint = pPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call advises a separate helper, so two KeyPress handlers mean two COM connections,
        /// each with its own cookie.
        /// </summary>
        public void add_KeyPress(__BelrovioSelector_KeyPressEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSelector_SinkHelper pHelper = new __BelrovioSelector_SinkHelper();
                int pCookie = 0;
                // Advise runs before the helper is stored: if it throws, the list is unchanged and
                // finally still releases the lock, while a connection point just created by Init
                // stays set.
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_KeyPressDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Only helpers whose KeyPress field is set can match; helpers added for other events have
        /// that field null and are skipped by the null check.
        /// </summary>
        public void remove_KeyPress(__BelrovioSelector_KeyPressEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                // cnt is read before RemoveAt, so it still counts the helper about to be removed.
                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSelector_SinkHelper pHelper = (__BelrovioSelector_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_KeyPressDelegate != null && pHelper.m_KeyPressDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        // Example: one KeyPress helper and one Change helper give cnt 2, so
                        // removing the KeyPress handler keeps the connection; removing the Change
                        // handler afterwards sees cnt 1, releases the COM connection point and
                        // nulls both fields.
                        if (cnt <= 1) {
                            Marshal.ReleaseComObject(m_ConnectionPoint);
                            m_ConnectionPoint = null;
                            m_aEventSinkHelpers = null;
                        }
                        // Stops at the first match, so a handler registered twice is still
                        // connected once after one remove.
                        break;
                    }
                }
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_KeyPress, but only m_KeyUpDelegate is set, which is how remove_KeyUp
        /// later recognizes this helper.
        /// </summary>
        public void add_KeyUp(__BelrovioSelector_KeyUpEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSelector_SinkHelper pHelper = new __BelrovioSelector_SinkHelper();
                int pCookie = 0;
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_KeyUpDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A null list returns at once, so removing before any add, or after the last handler is
        /// gone, does nothing.
        /// </summary>
        public void remove_KeyUp(__BelrovioSelector_KeyUpEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSelector_SinkHelper pHelper = (__BelrovioSelector_SinkHelper)m_aEventSinkHelpers[i];
                    // Delegate Equals compares target and method, so a fresh delegate for the same
                    // method and object removes the earlier registration.
                    if (pHelper.m_KeyUpDelegate != null && pHelper.m_KeyUpDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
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
        /// Init runs only when no connection exists; otherwise the current connection point and
        /// list are reused for this KeyDown helper.
        /// </summary>
        public void add_KeyDown(__BelrovioSelector_KeyDownEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSelector_SinkHelper pHelper = new __BelrovioSelector_SinkHelper();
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
        /// Matches only helpers whose KeyDown field equals the handler; helpers for the other four
        /// events are passed over.
        /// </summary>
        public void remove_KeyDown(__BelrovioSelector_KeyDownEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSelector_SinkHelper pHelper = (__BelrovioSelector_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_KeyDownDelegate != null && pHelper.m_KeyDownDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        // The count covers helpers of all five events, so this branch runs only
                        // when this KeyDown helper was the last subscription of any kind.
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
        /// Locking the instance keeps the null check, Init and the list add together, so two
        /// threads cannot both see a null connection point and run Init twice.
        /// </summary>
        public void add_Change(__BelrovioSelector_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSelector_SinkHelper pHelper = new __BelrovioSelector_SinkHelper();
                int pCookie = 0;
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_ChangeDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// If no helper holds this Change handler, the loop ends without removing or unadvising
        /// anything.
        /// </summary>
        public void remove_Change(__BelrovioSelector_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSelector_SinkHelper pHelper = (__BelrovioSelector_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_ChangeDelegate != null && pHelper.m_ChangeDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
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
        /// The cookie is stored on the helper because Unadvise identifies the connection by cookie,
        /// not by delegate.
        /// </summary>
        public void add_DblClick(__BelrovioSelector_DblClickEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSelector_SinkHelper pHelper = new __BelrovioSelector_SinkHelper();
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
        /// The helper leaves the list before Unadvise runs; if Unadvise throws, the helper stays
        /// out of the list and finally still releases the lock.
        /// </summary>
        public void remove_DblClick(__BelrovioSelector_DblClickEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSelector_SinkHelper pHelper = (__BelrovioSelector_SinkHelper)m_aEventSinkHelpers[i];
                    if (pHelper.m_DblClickDelegate != null && pHelper.m_DblClickDelegate.Equals(eventHandler)) {
                        m_aEventSinkHelpers.RemoveAt(i);
                        m_ConnectionPoint.Unadvise(pHelper.m_dwCookie);
                        // Releasing the connection point and nulling both fields puts the provider
                        // back in its starting state, as if no add had happened.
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

        public __BelrovioSelector_EventProvider(object container) {
            // Only casts and stores the container; the first add call is what opens the connection
            // point.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose() {
            // Cleanup goes through Finalize, and SuppressFinalize then keeps the collector from
            // running it a second time.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
