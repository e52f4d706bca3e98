/*
 * Imports the licensed COM control class by Guid so managed code can create it, call DoXPStyle and
 * receive events from the __BelrovioBody source interface.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    [Guid("226BEC84-4C4D-4DF1-8881-EE3C39F24FED")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("BriveVia.__BelrovioBody\0\0")]
    public class BelrovioBodyClass : _BelrovioBody, BelrovioBody, __BelrovioBody_Event
    {
        /// <summary>
        /// The window handle is passed by reference both ways, so the control may overwrite the
        /// caller's int.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809344)]
        public virtual extern void DoXPStyle([In][Out] ref int hwnd);
    }
}
