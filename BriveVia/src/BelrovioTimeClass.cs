/*
 * Creates a COM control and lets .NET code drive it: constructing BelrovioTimeClass makes the
 * runtime instantiate the COM class registered under this class's Guid. Every member below is an
 * extern call that the runtime forwards to that object. The class keeps no managed state, so the
 * hour, minute, colors, font and null flag all live in the control, and each get or set is a round
 * trip. A time can go in through Hour and Minute, through SetTime with a DateTime, or through
 * SetTimeValue with a short, and it is read back through the Get methods.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Coclass wrapper. ComSourceInterfaces names the event interface with a double-null terminated
    /// list, which the runtime parses to hook events.
    /// </summary>
    [ComImport, ClassInterface(ClassInterfaceType.None), Guid("51D19803-6AF7-483A-9B36-3DFF90AB0FAC"), TypeLibType(TypeLibTypeFlags.FControl), ComSourceInterfaces("BriveVia.__BelrovioTime\0\0")]
    public class BelrovioTimeClass : _BelrovioTime, BelrovioTime, __BelrovioTime_Event
    {
        /// <summary>
        /// Minute and Hour are 16-bit shorts, so anything from -32768 to 32767 passes the
        /// marshaler. No range check runs on the .NET side, and whether a value such as 60 is
        /// refused is up to the control.
        /// </summary>
        [DispId(0x68030004)]
        public virtual extern short Minute { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        public virtual extern short Hour { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] set; }
        [DispId(0x68030002), ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint ForeColor { [return: ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        public virtual extern bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        /// <summary>
        /// OLE_COLOR crosses as a 32-bit unsigned value. ComAliasName only records the type-library
        /// alias and does not change marshaling, so 0x00FF0000 goes over as the uint 16711680.
        /// </summary>
        [DispId(0x68030000), ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// DispId -512 is the standard stock Font id, so containers that ask for the font by that
        /// id reach this property. The StdFont goes over as an interface pointer.
        /// </summary>
        [DispId(-512)]
        public virtual extern stdole.StdFont Font { [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-512)] get; [param: In, MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-512)] set; }
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030015)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string GetTimeFormatted();
        /// <summary>
        /// The OLE DATE is mapped to DateTime, and the fractional part of that double is the time
        /// of day, so a fraction of 0.75 reads as 18:00.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030016)]
        public virtual extern DateTime GetTime();
        [DispId(0x60030017), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern short GetTimeValue();
        /// <summary>
        /// Passed by reference ([In, Out]), so the control may rewrite TimeValue. The bool result
        /// reports whether the value was accepted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030018)]
        public virtual extern bool SetTimeValue([In, Out] ref short TimeValue);
        /// <summary>
        /// SetNull and IsNull are two methods rather than one property, so clearing the null state
        /// and testing it take separate calls.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030019)]
        public virtual extern void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001a)]
        public virtual extern bool IsNull();
        /// <summary>
        /// DateTime marshals as an OLE DATE (a double), so precision finer than the DATE format
        /// allows is lost.
        /// </summary>
        [DispId(0x6003001b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void SetTime([In] DateTime t);
        [DispId(0x6003001c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
    }
}
