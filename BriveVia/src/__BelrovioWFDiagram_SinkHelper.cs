using System.Runtime.InteropServices;
using Microsoft.Win32;
namespace BriveVia
{
	/// <summary>
	/// Summary description for __BelrovioWFDiagram_SinkHelper.
	/// </summary>

	// The class interface none attribute actually prevents a class interface from being generated for this class. 
	//   This is OK because this class actually implements an event interface (_DBelrovioWFDiagramEvents) and the only
	//   thing a class interface would be used for would be to late bind to the source interface which is not required. 
	//    If a class interface were generated then it would be possible to change the interface without versioning 
	//   changing because it effectively bypasses COM.
	[ClassInterface(ClassInterfaceType.None) ]
	[TypeLibType (TypeLibTypeFlags.FHidden) ]
	public sealed class __BelrovioWFDiagram_SinkHelper : __BelrovioWFDiagram
	{
		// Internal storage for cookie
		public int m_dwCookie;

		// Constructor
		internal __BelrovioWFDiagram_SinkHelper()
		{
			// The cookie stays zero until an advise succeeds; this type declares no event members,
			// so it only carries that cookie for the connection.
			m_dwCookie = 0;
		}
	}
}
