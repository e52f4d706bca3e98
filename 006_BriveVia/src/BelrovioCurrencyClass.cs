using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ComSourceInterfaces("BriveVia.__BelrovioCurrency\0\0")]
    [Guid("8D534787-E46A-4158-842C-665F6DCB78F4")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BelrovioCurrencyClass : _BelrovioCurrency, BelrovioCurrency, __BelrovioCurrency_Event
    {
        /// <summary>
        /// Returns a VARIANT marshalled as object, not void, so callers get whatever the control
        /// hands back.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809367)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object SetNull();
        /// <summary>
        /// Dispatch ids here must stay identical to those on BelrovioCurrency___v0, or calls reach
        /// the wrong member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809368)]
        public virtual extern bool IsNull();
        /// <summary>
        /// Lowercase name kept as published; renaming it does not matter for dispatch, but the
        /// DispId must not change.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809369)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string getText();
    }
}
