/*
 * Declares a dispatch-only COM interface with five members, three keyboard ones plus Change and
 * DblClick, which a COM object calls by DispId through IDispatch. A COM-hidden delegate matches
 * each member's signature.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [Guid("9DC33A1B-309D-419C-914D-B67D1E5386D9")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface __BelrovioEntityPicker
    {
        /// <summary>
        /// DispIds here run 1 to 5 in declaration order, and a caller's Invoke selects members by
        /// these numbers, not by their names.
        /// </summary>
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
        void Change();
        [PreserveSig]
        [DispId(5)]
        void DblClick();
    }
    [ComVisible(false)]
    public delegate void __BelrovioEntityPicker_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioEntityPicker_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioEntityPicker_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioEntityPicker_KeyPressEventHandler(ref short KeyAscii);
    [ComVisible(false)]
    public delegate void __BelrovioEntityPicker_KeyUpEventHandler(ref short KeyCode, ref short Shift);
}
