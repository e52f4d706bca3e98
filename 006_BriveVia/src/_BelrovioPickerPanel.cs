using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual dispatch interface of the picker panel control; the GUID and each DispId must match the
    /// control's type library, or calls bind to the wrong member.
    /// </summary>
    [Guid("2762F89E-3170-40F5-9074-2B3D15E9CA43")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioPickerPanel
    {
        [DispId(0x60030036)]
        void InitializeListBox();
        [DispId(0x60030040)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object SetNull();
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(0x60030041)]
        object SetCustomID(ref int ID);
        [DispId(0x60030043)]
        void Refresh();
        [DispId(0x60030044)]
        void AllRefresh();
    }
}
