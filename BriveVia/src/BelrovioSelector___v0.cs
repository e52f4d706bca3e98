/*
 * Declares a hidden COM interface through which .NET code drives a selector object: strings, flags
 * and integer IDs are read and written as properties, and a few methods act on it. Every member is
 * an extern InternalCall, so the runtime forwards each call to the underlying COM object and no
 * logic runs here. Strings cross as BSTR.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BriveVia
{
	/// <summary>
	/// With ComImport and no InterfaceType given, members map onto the COM vtable by declaration
	/// order, so they must not be reordered, inserted or removed. The DispId values serve
	/// late-bound calls and do not follow that order.
	/// </summary>
	[ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("75C02372-9308-41F6-80C4-03E7331FCC4F")]
	public interface BelrovioSelector___v0
	{
		/// <summary>
		/// Takes one BSTR by value and returns a separate BSTR produced by the COM object.
		/// </summary>
		[DispId(0x6003003C), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.BStr)]
		string SolveQuotes([MarshalAs(UnmanagedType.BStr), In] string Str);
		/// <summary>
		/// Like every bool member here, Enabled is marshaled by default as a VARIANT_BOOL, so true
		/// crosses as -1 and false as 0.
		/// </summary>
		[DispId(0x68030038)]
		bool Enabled { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030038)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030038)] set; }
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
		void Refresh();
		[DispId(0x68030037)]
		bool IsNull { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030037)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030037)] [param: In] set; }
		[DispId(0x68030036)]
		string OLEConnectionString { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030036)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030036)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
		/// <summary>
		/// ID, ParentID, prvID, PositionID, userID and EmployeeID are all 32-bit ints on the COM
		/// side, so values outside int range cannot be passed.
		/// </summary>
		[DispId(0x68030035)]
		int ID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030035)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030035)] [param: In] set; }
		/// <summary>
		/// The VARIANT result comes back as object; an empty VARIANT arrives as null.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030049)]
		[return: MarshalAs(UnmanagedType.Struct)]
		object SetNull();
		[DispId(0x68030034)]
		int ParentID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030034)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030034)] [param: In] set; }
		[DispId(0x68030033)]
		string Description { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030033)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030033)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
		[DispId(0x68030032)]
		string Alt { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030032)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030032)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(0x68030031)]
		int prvID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030031)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030031)] [param: In] set; }
		[DispId(0x68030030)]
		string ViewMajor { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030030)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030030)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(0x6803002F)]
		string ViewMinor { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002F)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002F)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
		/// <summary>
		/// WhereClauseOfList and WhereClauseOfTree are separate string properties, each with its
		/// own DispId and vtable slot.
		/// </summary>
		[DispId(0x6803002E)]
		string WhereClauseOfList { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002E)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002E)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
		[DispId(0x6803002D)]
		string WhereClauseOfTree { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002D)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002D)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
		[DispId(0x6803002C)]
		string Caption { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002C)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002C)] [param: MarshalAs(UnmanagedType.BStr), In] set; }
		[DispId(0x6803002B)]
		bool RightToLeft { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002B)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002B)] [param: In] set; }
		[DispId(0x6803002A)]
		bool JustShowName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002A)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803002A)] set; }
		[DispId(0x68030029)]
		int PositionID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030029)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030029)] [param: In] set; }
		[DispId(0x68030028)]
		int userID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030028)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030028)] [param: In] set; }
		[DispId(0x68030027)]
		int EmployeeID { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030027)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030027)] [param: In] set; }
		[DispId(0x68030026)]
		bool OnlySelLeafInTree { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030026)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030026)] set; }
		[DispId(0x68030025)]
		bool ISVisiblePlus { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030025)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030025)] [param: In] set; }
		/// <summary>
		/// SupportAlternative and ShowAlternative are distinct flags; this declaration ties no rule
		/// between them.
		/// </summary>
		[DispId(0x68030024)]
		bool SupportAlternative { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030024)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030024)] set; }
		[DispId(0x68030023)]
		bool ShowAlternative { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030023)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030023)] set; }
		[DispId(0x6803004A)]
		bool ApplySecurityOnAccounts { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803004A)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6803004A)] set; }
		/// <summary>
		/// Takes no arguments and returns nothing, so its whole effect is inside the COM object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030050)]
		void SelectAllText();
		/// <summary>
		/// LevelizedSelection holds the final vtable slots of this interface, so any member placed
		/// before it shifts its position.
		/// </summary>
		[DispId(0x68030051)]
		bool LevelizedSelection { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030051)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x68030051)] [param: In] set; }
	}
}
