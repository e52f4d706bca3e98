namespace BriveVia
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// Like the MDI viewer's sink, this one only carries its connection cookie and forwards no events.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class __BelrovioBody_SinkHelper : __BelrovioBody
    {
        public int m_dwCookie;

        internal __BelrovioBody_SinkHelper()
        {
            this.m_dwCookie = 0;
        }
    }
}
