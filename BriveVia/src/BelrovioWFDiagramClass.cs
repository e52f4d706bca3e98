/*
 * Wraps the diagram control's COM class so it can be created from managed code. It implements the
 * control's interfaces and events and adds ClearShow and Reload as virtual extern members
 * dispatched by the runtime.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass wrapper. The events arrive through __BelrovioWFDiagram, named in
    /// ComSourceInterfaces.
    /// </summary>
    [ComImport, ComSourceInterfaces("BriveVia.__BelrovioWFDiagram\0\0"), ClassInterface(ClassInterfaceType.None), Guid("EB49FE66-2D7E-4A26-96E5-37A8C84F843F"), TypeLibType(TypeLibTypeFlags.FControl)]
    public class BelrovioWFDiagramClass : _BelrovioWFDiagram, BelrovioWFDiagram, __BelrovioWFDiagram_Event
    {
        /// <summary>
        /// Has no managed body. The runtime calls DispId 0x60030008 on the COM object and marshals
        /// the result as a boolean.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030008)]
        public virtual extern bool ClearShow();
        /// <summary>
        /// Also extern; the call goes to DispId 0x6003000e and returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003000e)]
        public virtual extern void Reload();
    }
}
