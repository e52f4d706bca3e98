/*
 * Wraps an ActiveX help-message control. A position and a message text are set through forwarded
 * properties, and Display is a separate call; all of these are dispatched by id to the control.
 * The class has no fields, so Display works with whatever x, Y and Message the control holds at
 * the moment of the call.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Display returns a VARIANT as object; what it carries is decided by the control.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [Guid("752842CC-C497-4F1D-B139-0E1BC0BABDE8")]
    [ComSourceInterfaces("BriveVia.__BelrovioHelpMessage\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BelrovioHelpMessageClass : _BelrovioHelpMessage, BelrovioHelpMessage, __BelrovioHelpMessage_Event
    {
        /// <summary>
        /// x and Y are 4-byte floats sent unchanged, with no unit conversion on the managed side.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern float x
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
        public virtual extern float Y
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
        /// Message is marshalled as a BSTR: a set replaces the control's text, and a get returns a
        /// new managed string.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern string Message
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
        /// The method takes no arguments, so anything it shows comes from the properties already
        /// set on the control.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610809348)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern object Display();
    }
}
