/*
 * Declares a dispatch-only COM interface whose two members are reached through IDispatch by their
 * DispIds. Two COM-hidden delegates sit beside it, each matching one member's signature.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("59668BBD-CF8B-4460-B328-05ABB2E25BDF")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface __BelrovioAccountPicker
    {
        [PreserveSig]
        [DispId(1)]
        void AccountChanged();
        [PreserveSig]
        [DispId(2)]
        void ObjectChange(ref int Index);
    }
    [ComVisible(false)]
    public delegate void __BelrovioAccountPicker_AccountChangedEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioAccountPicker_ObjectChangeEventHandler(ref int Index);
}
