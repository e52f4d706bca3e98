using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
namespace BriveVia
{
	/// <summary>
	/// Summary description for __BelrovioAccountPicker_SinkHelper.
	/// </summary>

	// The class interface none attribute actually prevents a class interface from being generated for this class. 
	//   This is OK because this class actually implements an event interface (_DBelrovioAccountPickerEvents) and the only
	//   thing a class interface would be used for would be to late bind to the source interface which is not required. 
	//    If a class interface were generated then it would be possible to change the interface without versioning 
	//   changing because it effectively bypasses COM.
	[ClassInterface(ClassInterfaceType.None) ]
	[TypeLibType (TypeLibTypeFlags.FHidden) ]
	public sealed class __BelrovioAccountPicker_SinkHelper : __BelrovioAccountPicker
	{
		// Delegate declarations, consume non-generated events with delegates
		public __BelrovioAccountPicker_AccountChangedEventHandler m_AccountChangedDelegate;
		public __BelrovioAccountPicker_ObjectChangeEventHandler m_ObjectChangeDelegate;
		
		// Internal storage for cookie
		public int m_dwCookie;

		// Methods for non-generated events that can be invoked directly
		public void AccountChanged()
		{
			// Only one delegate field per event is read here; whatever it holds is what gets
			// called, and null means the event is ignored.
			if (m_AccountChangedDelegate != null)
			{
				m_AccountChangedDelegate ();
				return;
			}

		}
		public void ObjectChange(ref int  value)
		{
			if (m_ObjectChangeDelegate != null)
			{
				// value is passed by ref, so a handler can alter the integer the control reads
				// back after the event.
				m_ObjectChangeDelegate (ref value);
				return;
			}

		}
		// Constructor
		internal __BelrovioAccountPicker_SinkHelper()
		{
			// Zero means no connection is recorded yet; both handlers start null, so events
			// arriving before any attach do nothing.
			m_dwCookie = 0;
			m_AccountChangedDelegate = null;
			m_ObjectChangeDelegate = null;
		}
	}
}
