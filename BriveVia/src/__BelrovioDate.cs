/*
 * Declares a dispatch-only COM interface with six keyboard, change, error and double-click
 * members, which are called through IDispatch by DispId. It also declares a COM-hidden delegate
 * for each member with the same signature. DateError's delegate repeats the BStr marshaling
 * attribute, so both sides agree on how Message crosses the boundary.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [Guid("CAB9C383-1224-46C0-A3FE-B6ABF9ECC966")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioDate
    {
        [PreserveSig]
        [DispId(1)]
        void KeyDown(ref short KeyCode, ref short Shift);
        [PreserveSig]
        [DispId(2)]
        void KeyPress(ref short KeyAscii);
        [PreserveSig]
        [DispId(3)]
        void KeyUp(ref short KeyCode, ref short Shift);
        [PreserveSig]
        [DispId(4)]
        void Changed();
        [PreserveSig]
        [DispId(5)]
        void DateError([MarshalAs(UnmanagedType.BStr)] ref string Message);
        [PreserveSig]
        [DispId(6)]
        void DblClick();
    }
    [ComVisible(false)]
    public delegate void __BelrovioDate_ChangedEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioDate_DateErrorEventHandler([MarshalAs(UnmanagedType.BStr)] ref string Message);
    [ComVisible(false)]
    public delegate void __BelrovioDate_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioDate_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioDate_KeyPressEventHandler(ref short KeyAscii);
    [ComVisible(false)]
    public delegate void __BelrovioDate_KeyUpEventHandler(ref short KeyCode, ref short Shift);
}
