/*
 * Wraps an ActiveX picker control created by its CLSID. It exposes three read-write properties and
 * one method, each forwarded to the control by dispatch id. FormID and FormTypeID are 32-bit ints
 * and OLEConnectionString is a BSTR. The class has no fields and no managed logic, so these values
 * are only written to and read from the control.
 */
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
        /// <summary>
        /// FormID and FormTypeID use [param: In], so a set copies the int into the control and
        /// nothing flows back to the caller.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern int FormID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [param: In]
            set;
        }
        [DispId(1745027073)]
        public virtual extern int FormTypeID
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [param: In]
            set;
        }
        /// <summary>
        /// The connection string is sent as a BSTR each time it is set and comes back as a new
        /// managed string on each get; the control holds it, not this class.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern string OLEConnectionString
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// SetNull's result is a VARIANT, so the managed type of the object depends on what the
        /// control returns, with VT_EMPTY arriving as null.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610809371)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern object SetNull();
    }
}
