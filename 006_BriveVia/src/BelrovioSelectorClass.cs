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
		[MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030045)]
		public virtual extern void Refresh();
		[DispId(0x60030049), MethodImpl(MethodImplOptions.InternalCall)]
		[return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object SetNull();
		[DispId(0x60030050), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void SelectAllText();
	}
}
