/*
 * Connects to the event connection point of a COM object passed in as its container. The
 * constructor keeps the container. Init looks up the connection point by interface ID and starts
 * an empty list of sink helpers. Dispose calls Finalize and then tells the garbage collector to
 * skip finalization for this instance.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioBody_EventProvider : __BelrovioBody_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint TempConnectionPoint = null;
            // The GUID is the interface ID passed to FindConnectionPoint to choose which of the
            // container's connection points this provider uses.
            Guid _uuid = new Guid("{f4c1849b-4883-4900-abb0-309de33736ae}");
            m_ConnectionPointContainer.FindConnectionPoint(ref _uuid, out TempConnectionPoint);
            m_ConnectionPoint = TempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }

        public __BelrovioBody_EventProvider(Object container)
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
