/*
 * Exposes an unmanaged COM object to .NET code under its own GUID, with the same member list and
 * dispatch IDs as BelrovioAccountPicker___v3 and ___v4. The runtime forwards each property access
 * and method call to the COM object. All strings are converted to and from BSTRs at the boundary.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace BriveVia
{
	/// <summary>
	/// ComImport marks the interface as implemented by a COM object. Casting to it queries the
	/// object for this GUID and fails with InvalidCastException if that GUID is not supported.
	/// FHidden keeps the interface out of view in type library browsers only.
	/// </summary>
	[ComImport]
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[Guid("7672E81D-C261-47DF-A289-C67E7970357D")]
	public interface BelrovioAccountPicker___v5
	{
		/// <summary>
		/// Property and accessors share one DispId, so get and set reach the same dispatch member.
		/// BStr marshaling converts the value in both directions.
		/// </summary>
		[DispId(1745027081)]
		string AccountPossibleParentIDs { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027081)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027081)][param: In][param: MarshalAs(UnmanagedType.BStr)] set; }

		[DispId(1745027080)]
		string AccountPossibleIDs { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027080)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027080)][param: In][param: MarshalAs(UnmanagedType.BStr)] set; }

		[DispId(1745027079)]
		int AccountID { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027079)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027079)][param: In] set; }

		[DispId(1745027078)]
		int ClassID1 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027078)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027078)][param: In] set; }

		[DispId(1745027077)]
		int ObjectID1 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027077)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027077)][param: In] set; }

		[DispId(1745027076)]
		int ClassID2 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027076)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027076)][param: In] set; }

		[DispId(1745027075)]
		int ObjectID2 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027075)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027075)][param: In] set; }

		[DispId(1745027074)]
		int ClassID3 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027074)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027074)][param: In] set; }

		[DispId(1745027073)]
		int ObjectID3 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027073)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027073)][param: In] set; }

		[DispId(1745027072)]
		string OLEConnectionString { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027072)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027072)][param: In][param: MarshalAs(UnmanagedType.BStr)] set; }

		/// <summary>
		/// The member has no managed body. The runtime dispatches it to the COM object, and a
		/// failing HRESULT is raised as a .NET exception.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809357)]
		void ShowInitially();

		/// <summary>
		/// The last two arguments are by-ref [In][Out] BSTRs. The current strings are sent to the
		/// COM object, and the strings it returns replace the caller's variables after the call.
		/// Null is passed as a null BSTR.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809359)]
		void GetWhereClause([In] int AccountID, [In] int ClassID, [In][MarshalAs(UnmanagedType.BStr)] string ViewMinor, [In][Out][MarshalAs(UnmanagedType.BStr)] ref string WhereClauseOfTree, [In][Out][MarshalAs(UnmanagedType.BStr)] ref string WhereClauseOfList);

		/// <summary>
		/// Because FrameCaption is [In][Out] by ref, the COM object may replace the caller's
		/// string.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall)]
		[DispId(1610809363)]
		void ShowInitiallyWithCaption([In][Out][MarshalAs(UnmanagedType.BStr)] ref string FrameCaption);

		/// <summary>
		/// Without MarshalAs, this bool is marshaled as VARIANT_BOOL by default.
		/// </summary>
		[DispId(1745027092)]
		bool Enabled { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027092)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027092)][param: In] set; }

		[DispId(1073938465)]
		bool SetManually { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1073938465)] get; [MethodImpl(MethodImplOptions.InternalCall)][DispId(1073938465)][param: In] set; }

		/// <summary>
		/// ObjectDesc1 through ObjectDesc3 have getters only, so callers can read them but not set
		/// them here.
		/// </summary>
		[DispId(1745027095)]
		string ObjectDesc1 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027095)] [return: MarshalAs(UnmanagedType.BStr)] get; }

		[DispId(1745027094)]
		string ObjectDesc2 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027094)] [return: MarshalAs(UnmanagedType.BStr)] get; }

		[DispId(1745027093)]
		string ObjectDesc3 { [MethodImpl(MethodImplOptions.InternalCall)][DispId(1745027093)] [return: MarshalAs(UnmanagedType.BStr)] get; }
	}
}
