/*
 * Sink for the help message control's event interface. That interface declares no events, so an
 * instance carries only its connection cookie, which starts at zero.
 */
namespace BriveVia
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using ComTypes = System.Runtime.InteropServices.ComTypes;

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __BelrovioHelpMessage_SinkHelper : __BelrovioHelpMessage
	{
		public int m_dwCookie;
		internal __BelrovioHelpMessage_SinkHelper()
		{
			this.m_dwCookie = 0;
		}
	}
}
