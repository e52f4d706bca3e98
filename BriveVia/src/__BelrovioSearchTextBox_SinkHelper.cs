/*
 * Receives the search box's Change event as a COM sink and passes it on to one delegate. The event
 * provider creates one helper per added handler, and stores its cookie and delegate in it.
 */
namespace BriveVia
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using ComTypes = System.Runtime.InteropServices.ComTypes;

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __BelrovioSearchTextBox_SinkHelper : __BelrovioSearchTextBox
	{
		public void Change()
		{
			// With no handler attached, the event is ignored.
			if (m_ChangeDelegate != null)
			{
				m_ChangeDelegate();
				return;
			}
		}
		internal __BelrovioSearchTextBox_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ChangeDelegate = null;
		}

		// Fields
		public __BelrovioSearchTextBox_ChangeEventHandler m_ChangeDelegate;
		public int m_dwCookie;
	}
}
