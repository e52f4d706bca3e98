/*
 * Declares the dual COM interface _BelrovioTime, with the same GUID as the BelrovioTime coclass
 * interface, for the time control's hour, minute, colours and font and for its get, set, null and
 * clear methods. Properties run from 0x68030004 down to 0x68030000, Font uses the standard font
 * DispId -512, and the methods run from 0x60030015 to 0x6003001C in declaration order.
 */
using System;
using System.Runtime.InteropServices;
namespace BriveVia
{
    /// <summary>
    /// Dual interface of the time control; the GUID and DispIds must stay identical to the
    /// control's registration.
    /// </summary>
    [Guid("6517C4EF-23E7-4DAC-B568-58F2B5EA2FE7")]
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _BelrovioTime
    {
        /// <summary>
        /// Minute and Hour are shorts and cross as 16-bit VT_I2 values.
        /// </summary>
        [DispId(0x68030004)]
        short Minute { [DispId(0x68030004)] get; [param: In] [DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        short Hour { [DispId(0x68030003)] get; [param: In] [DispId(0x68030003)] set; }
        [DispId(0x68030002), ComAliasName("stdole.OLE_COLOR")]
        uint ForeColor { [return: ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030002)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030002)] set; }
        [DispId(0x68030001)]
        bool Enabled { [DispId(0x68030001)] get; [param: In] [DispId(0x68030001)] set; }
        [DispId(0x68030000), ComAliasName("stdole.OLE_COLOR")]
        uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030000)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [DispId(0x68030000)] set; }
        /// <summary>
        /// Font is passed as a stdole.StdFont interface pointer, not as a managed Font.
        /// </summary>
        [DispId(-512)]
        stdole.StdFont Font { [return: MarshalAs(UnmanagedType.Interface)] [DispId(-512)] get; [param: In, MarshalAs(UnmanagedType.Interface)] [DispId(-512)] set; }
        [DispId(0x60030015)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string GetTimeFormatted();
        /// <summary>
        /// A DateTime crosses a COM interface as an OLE Automation DATE, a double that counts days,
        /// so converting it may lose some precision.
        /// </summary>
        [DispId(0x60030016)]
        DateTime GetTime();
        /// <summary>
        /// GetTimeValue returns a 16-bit short, the same type that SetTimeValue takes by reference.
        /// </summary>
        [DispId(0x60030017)]
        short GetTimeValue();
        /// <summary>
        /// TimeValue is passed by reference, so the control may write back to the caller's
        /// variable.
        /// </summary>
        [DispId(0x60030018)]
        bool SetTimeValue(ref short TimeValue);
        [DispId(0x60030019)]
        void SetNull();
        /// <summary>
        /// Here IsNull is a method, while the selector and the multi-select expose IsNull as a
        /// property.
        /// </summary>
        [DispId(0x6003001A)]
        bool IsNull();
        /// <summary>
        /// SetTime takes the DateTime by value, so it is marshalled to a DATE one way only.
        /// </summary>
        [DispId(0x6003001B)]
        void SetTime([In] DateTime t);
        [DispId(0x6003001C)]
        void Clear();
    }
}
