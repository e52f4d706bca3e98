using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace comOrganization
{
    internal sealed partial class __comOrganization1_EventProvider
    {
        /// <summary>
        /// Called by Dispose. Unadvises every sink still in the list and releases the connection
        /// point. Failures are dropped, as the component may already be gone.
        /// </summary>
        public void Finalize()
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint != null)
                {
                    int HelperCount = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < HelperCount; i++)
                    {
                        __comOrganization1_SinkHelper helper = (__comOrganization1_SinkHelper)m_aEventSinkHelpers[i];
                        m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
