/*
 * Declares the selector's dispatch event interface and one delegate type per event. The selector
 * sink helper implements the interface and forwards each call to the matching delegate, passing
 * ref arguments straight through so a handler's changes go back to the control.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the selector. DispIds 1 to 5 follow the order in which
    /// __BelrovioSelector_EventProvider declares its events.
    /// </summary>
    [Guid("8833AB94-8124-444E-9BA6-D661E770D8D7")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioSelector
    {
        [PreserveSig]
        [DispId(1)]
        void KeyPress(ref short KeyAscii);
        [PreserveSig]
        [DispId(2)]
        void KeyUp(ref short KeyCode, ref short Shift);
        [PreserveSig]
        [DispId(3)]
        void KeyDown(ref short KeyCode, ref short Shift);
        /// <summary>
        /// Change and DblClick carry no arguments, like their delegates below.
        /// </summary>
        [PreserveSig]
        [DispId(4)]
        void Change();
        [PreserveSig]
        [DispId(5)]
        void DblClick();
    }
    [ComVisible(false)]
    public delegate void __BelrovioSelector_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioSelector_DblClickEventHandler();
    /// <summary>
    /// KeyDown and KeyUp share one shape, both by ref, so a handler can alter key code and shift
    /// state.
    /// </summary>
    [ComVisible(false)]
    public delegate void __BelrovioSelector_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioSelector_KeyPressEventHandler(ref short KeyAscii);
    [ComVisible(false)]
    public delegate void __BelrovioSelector_KeyUpEventHandler(ref short KeyCode, ref short Shift);
}
