/*
 * Sink for the MDI viewer's events; the interface declares none, so it only keeps m_dwCookie.
 */
namespace BriveVia
{
    using System.Runtime.InteropServices;

    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __BelrovioMdiViewer_SinkHelper : __BelrovioMdiViewer
    {
        public int m_dwCookie;

        internal __BelrovioMdiViewer_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }
}
