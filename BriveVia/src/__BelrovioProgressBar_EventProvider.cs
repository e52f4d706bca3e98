/*
 * Keeps the connection point container of a COM object and can open the connection point for one
 * fixed event interface. The constructor does nothing but cast and store the container. Init
 * performs the actual lookup and creates an empty list for sink helpers; until it runs,
 * m_ConnectionPoint and m_aEventSinkHelpers are both null. Dispose calls Finalize for cleanup,
 * then suppresses finalization so the collector does not repeat it.
 */
namespace BriveVia {
    using System;
    using System.Runtime.InteropServices;
    using Microsoft.Win32;
    using System.Collections;

    internal sealed partial class __BelrovioProgressBar_EventProvider : __BelrovioProgressBar_Event, IDisposable {
        /// <summary>
        /// Set by the constructor; Init needs it non-null to make its lookup.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Null before Init; Init sets it to an empty list.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null before Init; afterwards holds the connection point returned for the IID below.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pPoint = null;

            // These 16 bytes make up the IID of the outgoing interface whose connection point Init
            // requests.
            Guid tmpIID = new Guid(new byte[] { 
                                                                        89, 
                                                                        16, 
                                                                        158, 
                                                                        151, 
                                                                        140, 
                                                                        244, 
                                                                        85, 
                                                                        67, 
                                                                        180, 
                                                                        170, 
                                                                        115, 
                                                                        97, 
                                                                        66, 
                                                                        5, 
                                                                        130, 
                                                                        115});
            // A lookup failure surfaces as an exception here, leaving both fields unchanged.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out pPoint);
            m_ConnectionPoint = pPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public __BelrovioProgressBar_EventProvider(object container) {
            // The cast fails with InvalidCastException if the container does not implement
            // IConnectionPointContainer.
            m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)container;
        }

        public void Dispose() {
            // Finalize does the cleanup; SuppressFinalize then prevents a second run by the
            // collector.
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
