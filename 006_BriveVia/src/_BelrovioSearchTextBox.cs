using System;
using System.Reflection;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// DefaultMember makes Text the default member, so late-bound access without a member name
    /// reaches Text.
    /// </summary>
    [Guid("74CAB8B9-9347-4704-865D-B9D682F49B5B")]
    [ComImport]
    [DefaultMember("Text")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioSearchTextBox
    {
        [DispId(0x6003000B)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object AddListItem([MarshalAs(UnmanagedType.BStr)] ref string Item, [Optional] [DefaultParameterValue(true)] ref bool CheckDuplication);
        [DispId(0x6003000C)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Clear();
    }
}
