/*
 * Holds a COM source object as an IConnectionPointContainer. Init looks up one connection point by
 * interface id and starts an empty sink list, and Dispose runs Finalize and then suppresses the GC
 * finalizer.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioWFDiagram_EventProvider : __BelrovioWFDiagram_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;

        void Init()
        {
            IConnectionPoint tmp1 = null;
            // These 16 bytes form the interface id that is passed to FindConnectionPoint.
            Guid tmp = new Guid(new byte[] { 48, 127, 199, 22, 73, 91, 172, 74, 174, 200, 42, 51, 207, 61, 130, 220 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out tmp1);
            m_ConnectionPoint = tmp1;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        // Constructor of the class
        public __BelrovioWFDiagram_EventProvider(object obj)
        {
            // Throws if the source does not expose IConnectionPointContainer.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(obj));
        }
        // Implementation of dispose
        public void Dispose()
        {
            Finalize();
            System.GC.SuppressFinalize(this);
        }//Dispose
    }
}
