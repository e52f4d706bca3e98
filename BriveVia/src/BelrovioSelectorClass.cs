/*
 * Declares a licensed COM control class with no managed logic: each member here is an extern
 * InternalCall, so the runtime forwards every call to the registered control by its DispId and all
 * values live inside the control. Properties use ids in the 0x6803 range and methods the 0x6003
 * range. Strings cross as BSTRs, and methods that return object come back as VARIANTs. Events
 * arrive through the source interface named in ComSourceInterfaces.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BriveVia
{
	/// <summary>
	/// Marked licensed, so creating it at run time may need a valid license. The flags and Guid
	/// must stay in step with the registered type library.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed), Guid("673B49C9-5C40-4FA4-ABB7-168A75D458D2"), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("BriveVia.__BelrovioSelector\0\0"), ComImport]
	public class BelrovioSelectorClass : _BelrovioSelector, BelrovioSelector, __BelrovioSelector_Event
	{
		/// <summary>
		/// This DispId is the same as SolveQuotes in BelrovioSelector___v0. The class and interface
		/// share dispatch ids, so changing one without the other breaks the binding.
		/// </summary>
		[DispId(0x6003003C), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		public virtual extern string SolveQuotes([In][MarshalAs(UnmanagedType.BStr)] string Str);
		/// <summary>
		/// Get and set share one DispId, and IDispatch tells them apart by invoke kind (property
		/// get or put). This holds for every property below, so both accessors must carry the same
		/// id.
		/// </summary>
		[DispId(0x68030038)]
		public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030038)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030038)] set; }
		/// <summary>
		/// Declared void, so nothing is marshalled back. A failing HRESULT from the control
		/// surfaces as a COMException, not as a return value.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
		public virtual extern void Refresh();
		/// <summary>
		/// A bool in COM interop marshals as VARIANT_BOOL by default, so true crosses as -1 and
		/// false as 0.
		/// </summary>
		[DispId(0x68030037)]
		public virtual extern bool IsNull { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030037)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030037)] set; }
		/// <summary>
		/// The string is sent as a BSTR in both directions, and a null managed string crosses as a
		/// null BSTR.
		/// </summary>
		[DispId(0x68030036)]
		public virtual extern string OLEConnectionString { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030036)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030036)] set; }
		/// <summary>
		/// A 32-bit int, so values outside Int32 cannot be passed through this property.
		/// </summary>
		[DispId(0x68030035)]
		public virtual extern int ID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030035)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030035)] set; }
		/// <summary>
		/// MarshalAs Struct returns a VARIANT. A VT_EMPTY result reaches the caller as null, and
		/// callers must cast the object to whatever type the control actually places in it.
		/// </summary>
		[DispId(0x60030049), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object SetNull();
		/// <summary>
		/// Same 32-bit range as ID. Nothing on the managed side links the two values.
		/// </summary>
		[DispId(0x68030034)]
		public virtual extern int ParentID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030034)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030034)] set; }
		[DispId(0x68030033)]
		public virtual extern string Description { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030033)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030033)] set; }
		[DispId(0x68030032)]
		public virtual extern string Alt { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030032)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030032)] set; }
		/// <summary>
		/// The property ids in this class run downward in declaration order, from 0x68030038 at
		/// Enabled to 0x68030023 at ShowAlternative.
		/// </summary>
		[DispId(0x68030031)]
		public virtual extern int prvID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030031)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030031)] set; }
		[DispId(0x68030030)]
		public virtual extern string ViewMajor { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030030)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030030)] set; }
		[DispId(0x6803002F)]
		public virtual extern string ViewMinor { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002F)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002F)] set; }
		/// <summary>
		/// The text is passed through as a BSTR with no processing on the managed side.
		/// </summary>
		[DispId(0x6803002E)]
		public virtual extern string WhereClauseOfList { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002E)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002E)] set; }
		/// <summary>
		/// Set separately from WhereClauseOfList, so each is sent to the control on its own.
		/// </summary>
		[DispId(0x6803002D)]
		public virtual extern string WhereClauseOfTree { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002D)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002D)] set; }
		[DispId(0x6803002C)]
		public virtual extern string Caption { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002C)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002C)] set; }
		[DispId(0x6803002B)]
		public virtual extern bool RightToLeft { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002B)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002B)] set; }
		[DispId(0x6803002A)]
		public virtual extern bool JustShowName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002A)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002A)] set; }
		[DispId(0x68030029)]
		public virtual extern int PositionID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030029)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030029)] set; }
		[DispId(0x68030028)]
		public virtual extern int userID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030028)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030028)] set; }
		[DispId(0x68030027)]
		public virtual extern int EmployeeID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030027)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030027)] set; }
		/// <summary>
		/// A plain VARIANT_BOOL flag. Whether and when the control reads it is decided entirely
		/// inside the control.
		/// </summary>
		[DispId(0x68030026)]
		public virtual extern bool OnlySelLeafInTree { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030026)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030026)] set; }
		[DispId(0x68030025)]
		public virtual extern bool ISVisiblePlus { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030025)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030025)] set; }
		[DispId(0x68030024)]
		public virtual extern bool SupportAlternative { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030024)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030024)] set; }
		[DispId(0x68030023)]
		public virtual extern bool ShowAlternative { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030023)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030023)] set; }
		/// <summary>
		/// Its id 0x6803004A sits outside the descending run of the other properties. Lookups go by
		/// DispId, not by position, so its place in the class does not matter.
		/// </summary>
		[DispId(0x6803004A)]
		public virtual extern bool ApplySecurityOnAccounts { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803004A)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803004A)] set; }
		/// <summary>
		/// Takes no arguments and returns nothing, so any failure can only be seen as an exception.
		/// </summary>
		[DispId(0x60030050), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SelectAllText();
		/// <summary>
		/// Like ApplySecurityOnAccounts, its id 0x68030051 lies outside the main run. It must still
		/// match the type library entry exactly.
		/// </summary>
		[DispId(0x68030051)]
		public virtual extern bool LevelizedSelection { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030051)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030051)] set; }
	}
}
