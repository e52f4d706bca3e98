/*
 * Declares a dispatch-only COM interface with four members, Change, DblClick and two keyboard
 * ones, for a COM object to call by DispId through IDispatch. One COM-hidden delegate per member
 * carries the same signature.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [Guid("4623F60E-E7C8-48C2-8679-98CCBDCE74E8")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface __BelrovioDuration
    {
        [PreserveSig]
        [DispId(1)]
        void Change();
        [PreserveSig]
        [DispId(2)]
        void DblClick();
        [PreserveSig]
        [DispId(3)]
        void KeyDown(ref short KeyCode, ref short Shift);
        [PreserveSig]
        [DispId(4)]
        void KeyPress(ref short KeyAscii);
    }
    [ComVisible(false)]
    public delegate void __BelrovioDuration_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioDuration_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioDuration_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioDuration_KeyPressEventHandler(ref short KeyAscii);
}
