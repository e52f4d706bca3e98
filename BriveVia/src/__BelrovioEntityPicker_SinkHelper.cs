using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
namespace BriveVia
{
	/// <summary>
	/// Summary description for __BelrovioEntityPicker_SinkHelper.
	/// </summary>

	// The class interface none attribute actually prevents a class interface from being generated for this class. 
	//   This is OK because this class actually implements an event interface (_DBelrovioEntityPickerEvents) and the only
	//   thing a class interface would be used for would be to late bind to the source interface which is not required. 
	//    If a class interface were generated then it would be possible to change the interface without versioning 
	//   changing because it effectively bypasses COM.
	[ClassInterface(ClassInterfaceType.None) ]
	[TypeLibType (TypeLibTypeFlags.FHidden) ]
	public sealed class __BelrovioEntityPicker_SinkHelper : __BelrovioEntityPicker
	{
		// Delegate declarations, consume non-generated events with delegates
		public __BelrovioEntityPicker_KeyDownEventHandler m_KeyDownDelegate;
		public __BelrovioEntityPicker_KeyPressEventHandler m_KeyPressDelegate;
		public __BelrovioEntityPicker_KeyUpEventHandler m_KeyUpDelegate;
		public __BelrovioEntityPicker_ChangeEventHandler m_ChangeDelegate;
		public __BelrovioEntityPicker_DblClickEventHandler m_DblClickDelegate;
		
		// Internal storage for cookie
		public int m_dwCookie;

		// Methods for non-generated events that can be invoked directly
		public void KeyDown(ref short  keyCode, ref short  shift)
		{
			if (m_KeyDownDelegate != null)
			{
				m_KeyDownDelegate (ref keyCode, ref shift);
				return;
			}

		}
		public void KeyPress(ref short  keyAscii)
		{
			if (m_KeyPressDelegate != null)
			{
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
		public void Change()
		{
			if (m_ChangeDelegate != null)
			{
				m_ChangeDelegate ();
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
		internal __BelrovioEntityPicker_SinkHelper()
		{
			m_dwCookie = 0;
			m_KeyDownDelegate = null;
			m_KeyPressDelegate = null;
			m_KeyUpDelegate = null;
			m_ChangeDelegate = null;
			m_DblClickDelegate = null;
		}
	}
}
