/*
 * Connects to the event connection point of a COM object passed in as its container. The
 * constructor keeps the container. Init finds the connection point by interface ID and starts an
 * empty helper list. Dispose calls Finalize and then suppresses finalization of this instance.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioMdiViewer_EventProvider : __BelrovioMdiViewer_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint TempConnectionPoint = null;
            // The GUID is the interface ID FindConnectionPoint uses to choose this provider's
            // connection point.
            Guid _uuid = new Guid("{333ac5ab-9e4e-4bf8-addf-6dd2ea939c87}");
            m_ConnectionPointContainer.FindConnectionPoint(ref _uuid, out TempConnectionPoint);
            m_ConnectionPoint = TempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public __BelrovioMdiViewer_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
        }
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }
}
