using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
namespace BriveVia
{
	/// <summary>
	/// Summary description for __BelrovioDate_SinkHelper.
	/// </summary>

	// The class interface none attribute actually prevents a class interface from being generated for this class. 
	//   This is OK because this class actually implements an event interface (_DBelrovioDateEvents) and the only
	//   thing a class interface would be used for would be to late bind to the source interface which is not required. 
	//    If a class interface were generated then it would be possible to change the interface without versioning 
	//   changing because it effectively bypasses COM.
	[ClassInterface(ClassInterfaceType.None) ]
	[TypeLibType (TypeLibTypeFlags.FHidden) ]
	public sealed class __BelrovioDate_SinkHelper : __BelrovioDate
	{
		// Delegate declarations, consume non-generated events with delegates
		public __BelrovioDate_KeyDownEventHandler m_KeyDownDelegate;
		public __BelrovioDate_KeyPressEventHandler m_KeyPressDelegate;
		public __BelrovioDate_KeyUpEventHandler m_KeyUpDelegate;
		public __BelrovioDate_ChangedEventHandler m_ChangedDelegate;
		public __BelrovioDate_DateErrorEventHandler m_DateErrorDelegate;
		public __BelrovioDate_DblClickEventHandler m_DblClickDelegate;
		
		// Internal storage for cookie
		public int m_dwCookie;

		// Methods for non-generated events that can be invoked directly
		public void KeyDown(ref short  keyCode, ref short  shift)
		{
			// With no handler attached the event is dropped, and keyCode and shift go back to the
			// control unchanged.
			if (m_KeyDownDelegate != null)
			{
				// Arguments pass by ref, so a handler may rewrite the key code or shift state the
				// control sees after the call.
				m_KeyDownDelegate (ref keyCode, ref shift);
				return;
			}

		}
		public void KeyPress(ref short  keyAscii)
		{
			if (m_KeyPressDelegate != null)
			{
				// A handler can replace keyAscii, and the control receives that new value back
				// through the ref.
				m_KeyPressDelegate (ref keyAscii);
				return;
			}

		}
		public void KeyUp(ref short  keyCode, ref short  shift)
		{
			if (m_KeyUpDelegate != null)
			{
				m_KeyUpDelegate (ref keyCode, ref shift);
				return;
			}

		}
		public void Changed()
		{
			if (m_ChangedDelegate != null)
			{
				m_ChangedDelegate ();
				return;
			}

		}
		/// <summary>
		/// errorText is by ref, so a handler may change the message the control gets back; with no
		/// handler it returns as given.
		/// </summary>
		public void DateError(ref string  errorText)
		{
			if (m_DateErrorDelegate != null)
			{
				m_DateErrorDelegate (ref errorText);
				return;
			}

		}
		public void DblClick()
		{
			if (m_DblClickDelegate != null)
			{
				m_DblClickDelegate ();
				return;
			}

		}
		// Constructor
		internal __BelrovioDate_SinkHelper()
		{
			// Zero marks the sink as not yet advised; all delegates start null, so every event is
			// ignored until a handler is set.
			m_dwCookie = 0;
			m_KeyDownDelegate = null;
			m_KeyPressDelegate = null;
			m_KeyUpDelegate = null;
			m_ChangedDelegate = null;
			m_DateErrorDelegate = null;
			m_DblClickDelegate = null;
		}
	}
}
