using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Picker wrapper exposing only SetNull, which returns a VARIANT as object rather than void.
    /// </summary>
    [ComImport]
    [Guid("8D943143-DC33-42F3-8D76-95B0B41482D6")]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("BriveVia.__BelrovioEntityPicker\0\0")]
    public class BelrovioEntityPickerClass : _BelrovioEntityPicker, BelrovioEntityPicker, __BelrovioEntityPicker_Event
    {
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern object SetNull();
    }
}
