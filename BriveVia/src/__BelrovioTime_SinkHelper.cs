/*
 * Receives the time control's events as a COM sink. An event provider creates one helper per added
 * handler, advises it on the control's connection point and stores the returned cookie. Each
 * method then forwards its event to the one delegate that was set, and does nothing when that
 * delegate is null.
 */
namespace BriveVia
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using ComTypes = System.Runtime.InteropServices.ComTypes;

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __BelrovioTime_SinkHelper : __BelrovioTime
	{
		public void Change()
		{
			if (m_ChangeDelegate != null)
			{
				m_ChangeDelegate();
				return;
			}
		}
		public void DblClick()
		{
			if (m_DblClickDelegate != null)
			{
				m_DblClickDelegate();
				return;
			}
		}
		/// <summary>
		/// Both values are passed by ref, so changes the handler makes reach the caller of KeyDown.
		/// </summary>
		public void KeyDown(ref short keyCode, ref short shift)
		{
			if (m_KeyDownDelegate != null)
			{
				m_KeyDownDelegate(ref keyCode, ref shift);
				return;
			}
		}
		public void KeyPress(ref short keyAscii)
		{
			if (m_KeyPressDelegate != null)
			{
				m_KeyPressDelegate(ref keyAscii);
				return;
			}
		}
		internal __BelrovioTime_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_ChangeDelegate = null;
			this.m_DblClickDelegate = null;
			this.m_KeyDownDelegate = null;
			this.m_KeyPressDelegate = null;
		}

		// Fields
		public __BelrovioTime_ChangeEventHandler m_ChangeDelegate;
		public __BelrovioTime_DblClickEventHandler m_DblClickDelegate;
		public __BelrovioTime_KeyDownEventHandler m_KeyDownDelegate;
		public __BelrovioTime_KeyPressEventHandler m_KeyPressDelegate;
		public int m_dwCookie;
	}
}
