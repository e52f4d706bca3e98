using System.Runtime.InteropServices;
using Microsoft.Win32;
namespace BriveVia
{
	/// <summary>
	/// Summary description for __BelrovioMultiSelect_SinkHelper.
	/// </summary>

	// The class interface none attribute actually prevents a class interface from being generated for this class. 
	//   This is OK because this class actually implements an event interface (_DBelrovioMultiSelectEvents) and the only
	//   thing a class interface would be used for would be to late bind to the source interface which is not required. 
	//    If a class interface were generated then it would be possible to change the interface without versioning 
	//   changing because it effectively bypasses COM.
	[ClassInterface(ClassInterfaceType.None) ]
	[TypeLibType (TypeLibTypeFlags.FHidden) ]
	public sealed class __BelrovioMultiSelect_SinkHelper : __BelrovioMultiSelect
	{
		// Internal storage for cookie
		public int m_dwCookie;

		// Constructor
		internal __BelrovioMultiSelect_SinkHelper()
		{
			// Zero marks no recorded connection; with no event members here, the sink only holds
			// the cookie.
			m_dwCookie = 0;
		}
	}
}
