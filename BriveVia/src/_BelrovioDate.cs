/*
 * Declares the dual COM interface of a date control that exposes a date both as a Farsi string
 * with separate year, month and day parts and as a DateTime through EnglishDate. IsValidFarsiDate
 * tests a string passed by reference. Error and isValid are properties read from the control, and
 * SetNull, IsNull and SetOnlyYear change or query what it holds. Colors, font, appearance, mouse
 * pointer and Locked sit on the same interface, and every member is forwarded by the runtime to
 * the control.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Dual interface. Keep the member order as declared, because the DispIds are not contiguous
    /// (0x1b, then 0x1e onward, then 0x32).
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("9DF1E5B5-C5E5-4305-9F2B-5D3FC69AB679")]
    public interface _BelrovioDate
    {
        /// <summary>
        /// The date string is passed [In, Out], so the control may rewrite it. Read it back after
        /// the call, not just the bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001b)]
        bool IsValidFarsiDate([In, MarshalAs(UnmanagedType.BStr), Out] ref string strFarsiDate);
        /// <summary>
        /// Error has both a getter and a setter, so callers can write it as well as read it. Its
        /// codes come from the control.
        /// </summary>
        [DispId(0x6803000d)]
        short Error { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000d)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000d)] set; }
        /// <summary>
        /// FarsiDate is one BSTR, while FarsiYear, FarsiMonth and FarsiDay are separate shorts,
        /// each reached by its own COM call, so setting all three parts takes three round trips.
        /// </summary>
        [DispId(0x6803000c)]
        string FarsiDate { [return: MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000c)] get; [param: In, MarshalAs(UnmanagedType.BStr)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000c)] set; }
        /// <summary>
        /// The property has the same name as its enum type, and the enum crosses COM as its
        /// underlying integer value.
        /// </summary>
        [DispId(0x6803000b)]
        TypeOfDate TypeOfDate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000b)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000b)] set; }
        /// <summary>
        /// EnglishDate marshals as an OLE DATE, a double whose fraction is the time of day, so a
        /// fraction of 0.5 arrives with a time of 12:00.
        /// </summary>
        [DispId(0x6803000a)]
        DateTime EnglishDate { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000a)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6803000a)] set; }
        [DispId(0x68030009)]
        short FarsiYear { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030009)] set; }
        [DispId(0x68030008)]
        short FarsiMonth { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030008)] set; }
        [DispId(0x68030007)]
        short FarsiDay { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030007)] set; }
        /// <summary>
        /// isValid is get-only, so it cannot be assigned. Unlike IsValidFarsiDate, which checks the
        /// string it is given, it takes no argument.
        /// </summary>
        [DispId(0x68030006)]
        bool isValid { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030006)] get; }
        /// <summary>
        /// This SetNull returns nothing, unlike the VARIANT-returning SetNull on the currency and
        /// entity picker interfaces, so its call cannot be used as a value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001e)]
        void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6003001f)]
        bool IsNull();
        /// <summary>
        /// MaxYear and MinYear return 16-bit shorts, which fit any year value.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030020)]
        short MaxYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030021)]
        short MinYear();
        /// <summary>
        /// DayOfWeek returns a BSTR rather than the System.DayOfWeek enum, so its result must be
        /// compared as text.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030022)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DayOfWeek();
        /// <summary>
        /// OLE_COLOR arrives as a 32-bit unsigned value. ComAliasName only records the alias, so
        /// 0x00FF0000 is passed as the uint 16711680.
        /// </summary>
        [DispId(0x68030005), ComAliasName("stdole.OLE_COLOR")]
        uint BackColor { [return: ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030005)] set; }
        [DispId(0x68030004), ComAliasName("stdole.OLE_COLOR")]
        uint ForeColor { [return: ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] get; [param: In, ComAliasName("stdole.OLE_COLOR")] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030004)] set; }
        [DispId(0x68030003)]
        bool Enabled { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] set; }
        /// <summary>
        /// MousePointer has only a setter, so code can change the pointer but cannot read it back
        /// through this interface.
        /// </summary>
        [DispId(0x68030002)]
        short MousePointer { [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] set; }
        /// <summary>
        /// DispId -512 is the standard stock Font id, the same one the time control's Font uses.
        /// </summary>
        [DispId(-512)]
        stdole.StdFont Font { [return: MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-512)] get; [param: In, MarshalAs(UnmanagedType.Interface)] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-512)] set; }
        [DispId(0x68030001)]
        short Appearance { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030001)] set; }
        [DispId(0x68030000)]
        bool Locked { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [param: In] [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] set; }
        /// <summary>
        /// The year is passed as a BSTR, not a number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60030032)]
        void SetOnlyYear([In, MarshalAs(UnmanagedType.BStr)] string YearSt);
    }
}
