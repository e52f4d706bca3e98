/*
 * Declares a dispatch-only COM interface with nine mouse, keyboard, change and click members for a
 * COM object to call through IDispatch, plus one delegate per member with the identical signature.
 * Delegates and members are paired only by name and signature, so changing one side means changing
 * the other by hand. DispIds 1 to 9 are the numbers an IDispatch caller passes, so renumbering or
 * reusing one routes calls to the wrong member.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("E5399F65-4556-434C-BB89-A8E54580C71F")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface __BelrovioCurrency
    {
        /// <summary>
        /// The three mouse members share one argument layout, two shorts followed by two floats,
        /// all passed by reference.
        /// </summary>
        [PreserveSig]
        [DispId(1)]
        void MouseDown(ref short Button, ref short Shift, ref float x, ref float Y);
        [PreserveSig]
        [DispId(2)]
        void MouseMove(ref short Button, ref short Shift, ref float x, ref float Y);
        [PreserveSig]
        [DispId(3)]
        void MouseUp(ref short Button, ref short Shift, ref float x, ref float Y);
        [PreserveSig]
        [DispId(4)]
        void Change();
        [PreserveSig]
        [DispId(5)]
        void Click();
        [PreserveSig]
        [DispId(6)]
        void DblClick();
        [PreserveSig]
        [DispId(7)]
        void KeyDown(ref short KeyCode, ref short Shift);
        /// <summary>
        /// KeyAscii is a single short passed by reference, so the implementation can hand a changed
        /// value back.
        /// </summary>
        [PreserveSig]
        [DispId(8)]
        void KeyPress(ref short KeyAscii);
        [PreserveSig]
        [DispId(9)]
        void KeyUp(ref short KeyCode, ref short Shift);
    }
    /// <summary>
    /// ComVisible(false) keeps these delegates out of any type library exported from the assembly,
    /// so COM clients never see them.
    /// </summary>
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_ClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_KeyPressEventHandler(ref short KeyAscii);
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_KeyUpEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_MouseDownEventHandler(ref short Button, ref short Shift, ref float x, ref float Y);
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_MouseMoveEventHandler(ref short Button, ref short Shift, ref float x, ref float Y);
    [ComVisible(false)]
    public delegate void __BelrovioCurrency_MouseUpEventHandler(ref short Button, ref short Shift, ref float x, ref float Y);
}
