/*
 * Declares a dispatch-only COM interface with Click and MouseMove, which are reached by DispId
 * through IDispatch. Two COM-hidden delegates with the same signatures sit beside it.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("764BF79C-909E-4FD5-B57B-D88037A185C5")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface __BelrovioButton
    {
        [PreserveSig]
        [DispId(1)]
        void Click();
        [PreserveSig]
        [DispId(2)]
        void MouseMove(ref short Button, ref short Shift, ref float x, ref float Y);
    }
    [ComVisible(false)]
    public delegate void __BelrovioButton_ClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioButton_MouseMoveEventHandler(ref short Button, ref short Shift, ref float x, ref float Y);
}
