/*
 * Declares the hidden dispatch interface of a date control. Through it, managed code sets or reads
 * the date as a string, as separate year, month and day parts, or as a DateTime. It also checks
 * validity and null state, asks for year bounds and weekday text, and adjusts colors, font and
 * enabled or locked state. The COM interop layer supplies every member and routes it by DispId.
 * Property accessors reuse their property's DispId, while methods use a separate range starting at
 * 1610809371.
 */
using BriveVia;
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using stdole;
namespace BriveVia
{
    /// <summary>
    /// Hidden interface for the date control; its DispIds must match BelrovioDateClass, for example
    /// IsValidFarsiDate at 1610809371 in both.
    /// </summary>
    [ComImport]
    [Guid("37A16A0A-5579-4B92-B21F-829A7D0D64DB")]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface BelrovioDate___v0
    {
        /// <summary>
        /// The date string travels as a BSTR by reference in both directions, so the control may
        /// replace the caller's string while answering. The argument must therefore be a variable.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809371)]
        bool IsValidFarsiDate([In][Out][MarshalAs(UnmanagedType.BStr)] ref string strFarsiDate);
        [DispId(1745027085)]
        short Error
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027085)]
            [param: In]
            set;
        }
        [DispId(1745027084)]
        string FarsiDate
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
        [DispId(1745027083)]
        TypeOfDate TypeOfDate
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
        /// A DateTime crosses COM as an OLE Automation DATE, a double of whole days plus a day
        /// fraction, converted as by ToOADate and FromOADate.
        /// </summary>
        [DispId(1745027082)]
        DateTime EnglishDate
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
        /// FarsiYear, FarsiMonth and FarsiDay are separate 16-bit shorts, so setting a full date
        /// through them takes three COM calls.
        /// </summary>
        [DispId(1745027081)]
        short FarsiYear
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
        short FarsiMonth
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
        short FarsiDay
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
        /// isValid has only a getter, so it is read-only from managed code and assigning it does
        /// not compile.
        /// </summary>
        [DispId(1745027078)]
        bool isValid
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027078)]
            get;
        }
        /// <summary>
        /// Unlike the same-named member on the currency interface, SetNull here returns nothing.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809374)]
        void SetNull();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809375)]
        bool IsNull();
        /// <summary>
        /// MaxYear and MinYear are methods returning shorts, so each read is a separate COM call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809376)]
        short MaxYear();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809377)]
        short MinYear();
        /// <summary>
        /// DayOfWeek returns the weekday as a BSTR converted to a managed string, not as
        /// System.DayOfWeek.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809378)]
        [return: MarshalAs(UnmanagedType.BStr)]
        string DayOfWeek();
        /// <summary>
        /// OLE_COLOR is a 32-bit color value. ComAliasName keeps that type name in the metadata
        /// while the value crosses as a plain uint.
        /// </summary>
        [DispId(1745027077)]
        [ComAliasName("stdole.OLE_COLOR")]
        uint BackColor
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
        [DispId(1745027076)]
        [ComAliasName("stdole.OLE_COLOR")]
        uint ForeColor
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
        bool Enabled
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
        /// MousePointer is write-only here: there is no getter, so code that reads it does not
        /// compile.
        /// </summary>
        [DispId(1745027074)]
        short MousePointer
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027074)]
            [param: In]
            set;
        }
        /// <summary>
        /// -512 is the standard stock Font DispId that OLE containers use for a control's font.
        /// </summary>
        [DispId(-512)]
        StdFont Font
        {
            // The font crosses as a COM interface pointer to a StdFont object.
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
        short Appearance
        {
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            get;
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [DispId(1745027073)]
            [param: In]
            set;
        }
        [DispId(1745027072)]
        bool Locked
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
        /// SetOnlyYear takes the year as an in-only BSTR string, not as a short like FarsiYear.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [DispId(1610809394)]
        void SetOnlyYear([In][MarshalAs(UnmanagedType.BStr)] string YearSt);
    }
}
