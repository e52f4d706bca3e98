/*
 * Declares a hidden dual interface for a duration control with six methods. The value can be read
 * as a date or as a 16-bit number, set numerically, and cleared or tested for a null state.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("874FD33C-A4BC-4E3F-8753-D1AA6FC75400")]
    public interface _BelrovioDuration
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030016)]
        void Clear();
        /// <summary>
        /// The DateTime crosses as a COM DATE, which is a double counting days, converted by the
        /// marshaler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        DateTime GetDuration();
        /// <summary>
        /// Returns a 16-bit value, limited to -32768 through 32767.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001c)]
        short GetDurationValue();
        /// <summary>
        /// Passed by reference, so the control can change the caller's variable. The bool result is
        /// returned separately from that value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001d)]
        bool SetDurationValue([In, Out] ref short DurationValue);
        /// <summary>
        /// SetNull and IsNull form a pair: the first sets the null state and the second reports it.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        bool IsNull();
    }
}
