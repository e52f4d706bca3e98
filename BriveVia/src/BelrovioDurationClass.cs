/*
 * Imports the COM duration control class so managed code can create it by Guid, clear it, read or
 * set its duration value, and query or set its null state. Events come through the
 * __BelrovioDuration source interface. Each method is an extern stub that the runtime routes to
 * the COM object by DispId.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    [ComImport]
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ComSourceInterfaces("BriveVia.__BelrovioDuration\0\0")]
    [Guid("7E549E71-37C6-458E-84A9-B7E8264DC3B5")]
    public class BelrovioDurationClass : _BelrovioDuration, BelrovioDuration, __BelrovioDuration_Event
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809366)]
        public virtual extern void Clear();
        /// <summary>
        /// The result arrives as an OLE Automation DATE and is converted to a DateTime.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern DateTime GetDuration();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809372)]
        public virtual extern short GetDurationValue();
        /// <summary>
        /// The short is passed by reference both ways, so the call may change the caller's
        /// variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809373)]
        public virtual extern bool SetDurationValue([In][Out] ref short DurationValue);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool IsNull();
    }
}
