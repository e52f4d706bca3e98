/*
 * Declares a managed wrapper for a COM control class so that .NET code can create it and reach its
 * properties and methods through the interfaces it lists. Every member is an extern InternalCall,
 * so the runtime forwards each call to the COM object and no logic runs in managed code. Events
 * from the control arrive through the event interface the class implements.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Reflection;

namespace BriveVia
{
	[TypeLibType(TypeLibTypeFlags.FControl), Guid("CA4C17E2-C00D-41F6-BCE3-AFF0AB179B26"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("BriveVia.__BelrovioSearchTextBox\0\0"), DefaultMember("Text"), ComImport]
	public class BelrovioSearchTextBoxClass : _BelrovioSearchTextBox, BelrovioSearchTextBox, __BelrovioSearchTextBox_Event
	{
		/// <summary>
		/// DispId 0 together with DefaultMember makes Text the default member for late-bound
		/// callers, and its value crosses as a BSTR.
		/// </summary>
		[DispId(0)]
		public virtual extern string Text { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] set; }
		[DispId(0x68030003)]
		public virtual extern bool Locked { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030003)] set; }
		[DispId(0x68030002)]
		public virtual extern bool SearchListEnabled { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030002)] set; }
		[DispId(0x68030001), ComAliasName("stdole.OLE_COLOR")]
		public virtual extern uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030001)] set; }
		[DispId(0x68030000)]
		public virtual extern bool RightToLeft { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030000)] set; }
		/// <summary>
		/// Both arguments are passed by reference, so the COM side may change them.
		/// CheckDuplication is true when omitted, and the VARIANT result comes back as object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000B)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object AddListItem([In, Out, MarshalAs(UnmanagedType.BStr)] ref string Item, [In, Out, Optional, DefaultParameterValue(true)] ref bool CheckDuplication);
		[DispId(0x6003000C), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object Clear();
	}
}
