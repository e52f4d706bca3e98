/*
 * Imports the licensed COM viewer control class by Guid, exposing ViewMedium and events from the
 * __BelrovioMdiViewer source interface.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    [ComSourceInterfaces("BriveVia.__BelrovioMdiViewer\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("CEF82173-84F5-4D4A-8A44-D41A8FC7892B")]
    public class BelrovioMdiViewerClass : _BelrovioMdiViewer, BelrovioMdiViewer, __BelrovioMdiViewer_Event
    {
        /// <summary>
        /// All three ints pass by value in one direction, and the bool is the control's return
        /// value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809345)]
        public virtual extern bool ViewMedium([In] int FormID, [In] int FormTypeID, [In] int inSequence);
    }
}
