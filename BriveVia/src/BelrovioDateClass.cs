/*
 * Wraps a licensed ActiveX date control, created by CLSID through the runtime's license-aware
 * path. Every extern member is forwarded to the control by dispatch id. The date is exposed
 * several ways at once: a Farsi string, separate year, month and day shorts, a DateTime and a
 * read-only validity flag. The class has no fields, so whatever ties these views together lives in
 * the control. IsValidFarsiDate, MinYear, MaxYear and DayOfWeek read from the control, while
 * SetNull and SetOnlyYear change it. The appearance properties use OLE_COLOR, StdFont and short
 * codes under standard COM marshalling.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
namespace BriveVia
{
    /// <summary>
    /// Licensed control for entering Persian-calendar dates; it cannot be created without a
    /// license.
    /// </summary>
    [ComImport]
    [TypeLibType(TypeLibTypeFlags.FControl | TypeLibTypeFlags.FLicensed)]
    [Guid("144DD4EC-FAEE-4BCC-B0FD-42A6E7FEFF32")]
    [ComSourceInterfaces("BriveVia.__BelrovioDate\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    public class BelrovioDateClass : _BelrovioDate, BelrovioDate, __BelrovioDate_Event
    {
        /// <summary>
        /// The date string is passed by reference, so the control may rewrite the caller's string
        /// during validation.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        public virtual extern bool IsValidFarsiDate([In][Out][MarshalAs(UnmanagedType.BStr)] ref string strFarsiDate);
        /// <summary>
        /// Error is a read-write short, so callers can both read a code from the control and assign
        /// one; no code values are defined on the managed side.
        /// </summary>
        [DispId(1745027085)]
        public virtual extern short Error
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            [param: In]
            set;
        }
        /// <summary>
        /// FarsiDate crosses as a BSTR in both directions; no parsing or formatting of the string
        /// happens in managed code, only in the control on the get or set.
        /// </summary>
        [DispId(1745027084)]
        public virtual extern string FarsiDate
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027084)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027084)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// The property shares its name with its type; in this declaration the first TypeOfDate
        /// resolves to the type and the second names the property.
        /// </summary>
        [DispId(1745027083)]
        public virtual extern TypeOfDate TypeOfDate
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027083)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027083)]
            [param: In]
            set;
        }
        /// <summary>
        /// EnglishDate uses DateTime's default COM marshalling as an OLE DATE, a double counting
        /// days from 30 December 1899. For example, 2.0 is 1 January 1900 at midnight and 2.5 is
        /// noon on that day.
        /// </summary>
        [DispId(1745027082)]
        public virtual extern DateTime EnglishDate
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027082)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027082)]
            [param: In]
            set;
        }
        /// <summary>
        /// FarsiYear, FarsiMonth and FarsiDay are 16-bit shorts, so the managed side accepts
        /// anything from -32768 to 32767 with no narrower check. Compare a year with MinYear and
        /// MaxYear before setting it if the control's limits matter.
        /// </summary>
        [DispId(1745027081)]
        public virtual extern short FarsiYear
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027081)]
            [param: In]
            set;
        }
        [DispId(1745027080)]
        public virtual extern short FarsiMonth
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027080)]
            [param: In]
            set;
        }
        [DispId(1745027079)]
        public virtual extern short FarsiDay
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027079)]
            [param: In]
            set;
        }
        /// <summary>
        /// isValid has only a getter, so managed code can read it but never assign it. It returns a
        /// VARIANT_BOOL, so any nonzero value reads as true.
        /// </summary>
        [DispId(1745027078)]
        public virtual extern bool isValid
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            get;
        }
        /// <summary>
        /// SetNull returns void here, unlike the currency, entity-picker and panel wrappers, whose
        /// SetNull returns a VARIANT, so there is no result to check.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        public virtual extern void SetNull();
        /// <summary>
        /// IsNull is a method here, not a property, so each use makes a separate dispatch call to
        /// the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        public virtual extern bool IsNull();
        /// <summary>
        /// MaxYear and MinYear are shorts, so the year range reported fits within 16 bits.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        public virtual extern short MaxYear();
        /// <summary>
        /// MinYear is a separate call from MaxYear, so reading the full range takes two round trips
        /// to the control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        public virtual extern short MinYear();
        /// <summary>
        /// DayOfWeek returns a newly marshalled BSTR on each call; the text itself comes from the
        /// control.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        [return: MarshalAs(UnmanagedType.BStr)]
        public virtual extern string DayOfWeek();
        /// <summary>
        /// OLE_COLOR is carried as a uint in 0x00BBGGRR order, so pure red is 0x000000FF. A value
        /// with the high bit set names a system color index rather than an RGB triple.
        /// </summary>
        [DispId(1745027077)]
        [ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint BackColor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [return: ComAliasName("stdole.OLE_COLOR")]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027077)]
            [param: In]
            [param: ComAliasName("stdole.OLE_COLOR")]
            set;
        }
        /// <summary>
        /// ForeColor uses the same OLE_COLOR layout as BackColor. A System.Drawing.Color must be
        /// converted before it is set, for example with ColorTranslator.ToOle, whose int result is
        /// then cast to uint.
        /// </summary>
        [DispId(1745027076)]
        [ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint ForeColor
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [return: ComAliasName("stdole.OLE_COLOR")]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027076)]
            [param: In]
            [param: ComAliasName("stdole.OLE_COLOR")]
            set;
        }
        [DispId(1745027075)]
        public virtual extern bool Enabled
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027075)]
            [param: In]
            set;
        }
        /// <summary>
        /// MousePointer has only a setter, so managed code can change the pointer code but cannot
        /// read the current one back.
        /// </summary>
        [DispId(1745027074)]
        public virtual extern short MousePointer
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [param: In]
            set;
        }
        /// <summary>
        /// Font uses dispatch id -512, outside the range used by the control's other members. It
        /// crosses as a COM interface pointer, which the runtime wraps as a StdFont on the get.
        /// </summary>
        [DispId(-512)]
        public virtual extern stdole.StdFont Font
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(-512)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(-512)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Interface)]
            set;
        }
        [DispId(1745027073)]
        public virtual extern short Appearance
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
        /// Locked is a VARIANT_BOOL: true is sent as -1 and false as 0.
        /// </summary>
        [DispId(1745027072)]
        public virtual extern bool Locked
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027072)]
            [param: In]
            set;
        }
        /// <summary>
        /// SetOnlyYear takes the year as a string rather than a number.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809394)]
        public virtual extern void SetOnlyYear([In][MarshalAs(UnmanagedType.BStr)] string YearSt);
    }
}
