/*
 * Declares a dispatch-only COM interface with five click, keyboard and change members, which are
 * invoked by DispId through IDispatch. One COM-hidden delegate per member repeats its exact
 * signature.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [ComImport]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [Guid("4BCB54C9-3CCD-4B08-931E-CBB109FA662A")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __BelrovioPickerPanel
    {
        [PreserveSig]
        [DispId(1)]
        void Click();
        [PreserveSig]
        [DispId(2)]
        void DblClick();
        /// <summary>
        /// KeyPress takes DispId 3, ahead of KeyDown at 4. Each number must match what the COM
        /// caller passes, whatever order other interfaces use.
        /// </summary>
        [PreserveSig]
        [DispId(3)]
        void KeyPress(ref short KeyAscii);
        [PreserveSig]
        [DispId(4)]
        void KeyDown(ref short KeyCode, ref short Shift);
        [PreserveSig]
        [DispId(5)]
        void Change();
    }
    [ComVisible(false)]
    public delegate void __BelrovioPickerPanel_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioPickerPanel_ClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioPickerPanel_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioPickerPanel_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioPickerPanel_KeyPressEventHandler(ref short KeyAscii);
}
