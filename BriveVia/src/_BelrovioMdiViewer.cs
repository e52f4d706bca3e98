/*
 * Declares a hidden dual interface with one method that takes three integers and returns a
 * boolean.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("7C1BED52-87B6-4F30-8B82-A6D80939FA03"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), ComImport]
    public interface _BelrovioMdiViewer
    {
        /// <summary>
        /// All three arguments are passed by value as 32-bit integers. Only the boolean result
        /// comes back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030001)]
        bool ViewMedium([In] int FormID, [In] int FormTypeID, [In] int inSequence);
    }
}
