/*
 * Sink for the progress bar's events: __BelrovioProgressBar declares none, so the object only
 * holds m_dwCookie, which starts at zero.
 */
namespace BriveVia
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using ComTypes = System.Runtime.InteropServices.ComTypes;

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __BelrovioProgressBar_SinkHelper : __BelrovioProgressBar
	{
		public int m_dwCookie;
		internal __BelrovioProgressBar_SinkHelper()
		{
			this.m_dwCookie = 0;
		}
	}
}
