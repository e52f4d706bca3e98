/*
 * Declares a hidden dual COM interface for calling ClearShow and Reload on a COM object. Because
 * it is dual, calls bind by vtable slot, so the order of its members matters.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("9FAC185D-90D2-48B6-BB9B-8B4D488808B3")]
    [ComImport]
    public interface _BelrovioWFDiagram
    {
        [DispId(0x60030008)]
        bool ClearShow();
        [DispId(0x6003000E)]
        void Reload();
    }
}
