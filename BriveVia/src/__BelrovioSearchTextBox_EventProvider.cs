/*
 * Connects .NET handlers for a Change event to a COM object through its connection point. The
 * constructor only stores the object; the first add_Change runs Init, which finds the connection
 * point and creates the helper list. Each added handler gets its own sink helper, advised
 * separately and kept with its cookie, and remove_Change unadvises the first helper whose delegate
 * equals the one passed. When the last helper goes, the connection point is released and both
 * fields return to null, so a later add starts over with Init. Add and remove lock the provider
 * instance, so they run one at a time.
 */
namespace BriveVia {
    using System;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Collections;

    internal sealed partial class __BelrovioSearchTextBox_EventProvider : __BelrovioSearchTextBox_Event, IDisposable {
        /// <summary>
        /// Kept for the provider's lifetime, so Init can repeat the lookup after the connection
        /// point has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pPoint = null;

            // The 16 bytes form the IID that Init passes to FindConnectionPoint.
            Guid tmpIID = new Guid(new byte[] { 
                                                                          255, 
                                                                          75, 
                                                                          220, 
                                                                          175, 
                                                                          27, 
                                                                          150, 
                                                                          147, 
                                                                          68, 
                                                                          160, 
                                                                          44, 
                                                                          169, 
                                                                          237, 
                                                                          214, 
                                                                          167, 
                                                                          137, 
                                                                          11});
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out pPoint);
            m_ConnectionPoint = pPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// A null m_ConnectionPoint means no connection exists yet, so Init runs first. Adding the
        /// same handler twice gives two helpers with separate cookies.
        /// </summary>
        public void add_Change(__BelrovioSearchTextBox_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_ConnectionPoint == null) Init();

                __BelrovioSearchTextBox_SinkHelper pHelper = new __BelrovioSearchTextBox_SinkHelper();
                int pCookie = 0;
                // Advise hands the helper to the COM object and returns the cookie that Unadvise
                // needs later; if it throws, the helper is never added to the list and finally
                // still releases the lock.
                m_ConnectionPoint.Advise(pHelper, out pCookie);
                pHelper.m_dwCookie = pCookie;
                pHelper.m_ChangeDelegate = eventHandler;
                m_aEventSinkHelpers.Add(pHelper);
            } finally {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// A null list means Init never ran or the last handler was already removed, so the method
        /// returns at once; a handler that matches no helper leaves everything unchanged.
        /// </summary>
        public void remove_Change(__BelrovioSearchTextBox_ChangeEventHandler eventHandler) {
            System.Threading.Monitor.Enter(this);
            try{
                if (m_aEventSinkHelpers == null) return;

                // cnt is read before RemoveAt, so cnt <= 1 below means the list is now empty.
                // Example: with handlers A and B, removing A sees cnt 2 and keeps the connection;
                // removing B then sees cnt 1 and releases it.
                int cnt = m_aEventSinkHelpers.Count;
                for (int i=0; i<cnt; i++) {
                    __BelrovioSearchTextBox_SinkHelper pHelper = (__BelrovioSearchTextBox_SinkHelper)m_aEventSinkHelpers[i];
                    // Delegate Equals compares target and method, so a new delegate built from the
                    // same method and object still matches; break stops at the first match, so a
                    // handler added twice needs two removes.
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

        public __BelrovioSearchTextBox_EventProvider(object container) {
            // Only stores the container; no COM call happens until the first add_Change.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose() {
            // Finalize performs cleanup, then SuppressFinalize stops the collector from calling it
            // again.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
