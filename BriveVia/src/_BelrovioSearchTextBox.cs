/*
 * Declares the dual COM interface _BelrovioSearchTextBox, with the same GUID as the
 * BelrovioSearchTextBox coclass interface, for the search box's text, its flags and colour, and
 * for adding or clearing list items. Text uses DispId 0, the standard value DispId, which agrees
 * with the default member. Vtable slots follow declaration order, so members must not be
 * reordered.
 */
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
        [DispId(0)]
        string Text { [return: MarshalAs(UnmanagedType.BStr)] [DispId(0)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [DispId(0)] set; }
        [DispId(0x68030003)]
        bool Locked { [DispId(0x68030003)] get; [param: In] [DispId(0x68030003)] set; }
        [DispId(0x68030002)]
        bool SearchListEnabled { [DispId(0x68030002)] get; [param: In] [DispId(0x68030002)] set; }
        /// <summary>
        /// OLE_COLOR is a 32-bit unsigned value, so the colour is a uint here; turning it into a
        /// managed colour type is left to the caller.
        /// </summary>
        [DispId(0x68030001), ComAliasName("stdole.OLE_COLOR")]
        uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030001)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030001)] set; }
        [DispId(0x68030000)]
        bool RightToLeft { [DispId(0x68030000)] get; [param: In] [DispId(0x68030000)] set; }
        /// <summary>
        /// Both arguments are by reference. C# lets a caller omit them on a COM interface, and for
        /// CheckDuplication the default true is then passed.
        /// </summary>
        [DispId(0x6003000B)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object AddListItem([MarshalAs(UnmanagedType.BStr)] ref string Item, [Optional] [DefaultParameterValue(true)] ref bool CheckDuplication);
        /// <summary>
        /// Clear returns a VARIANT as object.
        /// </summary>
        [DispId(0x6003000C)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Clear();
    }
}
