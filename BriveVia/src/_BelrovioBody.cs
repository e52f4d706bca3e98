/*
 * Exposes one dual, dispatchable method on a hidden interface, callable through its vtable or
 * through IDispatch.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, Guid("8A21094F-F418-45C7-8150-9E34F3E363E5"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioBody
    {
        /// <summary>
        /// The handle travels by reference in both directions, so the caller must pass a variable,
        /// and the control may overwrite its value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030000)]
        void DoXPStyle([In] [Out] ref int hwnd);
    }
}
