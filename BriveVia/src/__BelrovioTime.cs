using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Event interface of the time control; like the duration control it raises no KeyUp.
    /// DispIds 1 to 4 follow the order in which __BelrovioTime_EventProvider declares its events.
    /// </summary>
    [Guid("2A7F5475-53D7-4C6F-A590-B5900E03E119")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface __BelrovioTime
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
    public delegate void __BelrovioTime_ChangeEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioTime_DblClickEventHandler();
    [ComVisible(false)]
    public delegate void __BelrovioTime_KeyDownEventHandler(ref short KeyCode, ref short Shift);
    [ComVisible(false)]
    public delegate void __BelrovioTime_KeyPressEventHandler(ref short KeyAscii);
}
