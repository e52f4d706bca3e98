/*
 * Declares a dispatch-only COM interface with a single argument-free Change member, reached by
 * DispId 1 through IDispatch, and a COM-hidden delegate of the same shape.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("AFDC4BFF-961B-4493-A02C-A9EDD6A7890B")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface __BelrovioSearchTextBox
    {
        [PreserveSig]
        [DispId(1)]
        void Change();
    }
    [ComVisible(false)]
    public delegate void __BelrovioSearchTextBox_ChangeEventHandler();
}
