/*
 * Forwards five events received through the __BelrovioSelector interface to delegates held in
 * public fields. Each method calls its delegate only when one is assigned, and otherwise does
 * nothing. The constructor clears every delegate and m_dwCookie.
 */
namespace BriveVia
{
	using System.Runtime.InteropServices;
	using System.Runtime.CompilerServices;
	using System.Security.Permissions;
	using ComTypes = System.Runtime.InteropServices.ComTypes;

	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __BelrovioSelector_SinkHelper : __BelrovioSelector
	{
		public void KeyPress(ref short keyAscii)
		{
			if (m_KeyPressDelegate != null)
			{
				// keyAscii is passed by ref, so a handler that changes it changes what the caller
				// sees.
				m_KeyPressDelegate(ref keyAscii);
				return;
			}
		}
		public void KeyUp(ref short keyCode, ref short shift)
		{
			if (m_KeyUpDelegate != null)
			{
				m_KeyUpDelegate(ref keyCode, ref shift);
				return;
			}
		}
		public void KeyDown(ref short keyCode, ref short shift)
		{
			if (m_KeyDownDelegate != null)
			{
				m_KeyDownDelegate(ref keyCode, ref shift);
				return;
			}
		}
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
		/// Being internal, instances can only be created inside this assembly.
		/// </summary>
		internal __BelrovioSelector_SinkHelper()
		{
			this.m_dwCookie = 0;
			this.m_KeyPressDelegate = null;
			this.m_KeyUpDelegate = null;
			this.m_KeyDownDelegate = null;
			this.m_ChangeDelegate = null;
			this.m_DblClickDelegate = null;
		}
		// Fields
		public __BelrovioSelector_KeyPressEventHandler m_KeyPressDelegate;
		public __BelrovioSelector_KeyUpEventHandler m_KeyUpDelegate;
		public __BelrovioSelector_KeyDownEventHandler m_KeyDownDelegate;
		public __BelrovioSelector_ChangeEventHandler m_ChangeDelegate;
		public __BelrovioSelector_DblClickEventHandler m_DblClickDelegate;
		public int m_dwCookie;
	}
}
