/*
 * Managed COM interop declarations for an external component. Two interfaces describe the
 * component's calls, methods and properties, and the class binds them to the component. Every
 * member is extern with InternalCall, so each call goes straight to the COM object, matched by
 * dispatch id. Events run the other way: the component calls the sink helper through the event
 * interface, and the helper passes each call to a delegate if one is set.
 */
namespace pelrorixTaxCompany
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.CompilerServices;

    /// <summary>
    /// Same signature as the event method with dispatch id 1, so the sink can pass both ints to it
    /// unchanged. ComVisible(false) keeps the delegate out of what COM can see.
    /// </summary>
    [ComVisible(false)]
    public delegate void __pelrorixTax_CreateNewRelationshipEventHandler([In] int FormTypeID, [In] int FormID);

    /// <summary>
    /// Matches the event method with dispatch id 2.
    /// </summary>
    [ComVisible(false)]
    public delegate void __pelrorixTax_ShowRelationshipsEventHandler([In] int FormTypeID, [In] int FormID);
    
    /// <summary>
    /// Event source interface the component calls back through IDispatch; the dispatch ids 1 and 2
    /// must match what the component raises.
    /// </summary>
    [ComImport]
    [Guid("461085E6-7492-4EA4-95A2-0371AE1F9F0E")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface __pelrorixTax
    {
        /// <summary>
        /// InternalCall means there is no managed body here; the runtime's COM interop performs the
        /// call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void CreateNewRelationship([In] int FormTypeID, [In] int FormID);

        /// <summary>
        /// The component raises this with the same form type and form id pair as
        /// CreateNewRelationship, and the sink forwards that pair.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void ShowRelationships([In] int FormTypeID, [In] int FormID);
    }

    /// <summary>
    /// FDual lets callers bind either early through the vtable or late through IDispatch, so both
    /// paths depend on these dispatch ids.
    /// </summary>
    [ComImport]
    [Guid("9ED2178A-2ACE-4EF7-B2D7-2E30ED289F17")]
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    public interface _pelrorixTax
    {
        /// <summary>
        /// Dispatch ids here must stay identical to those on the class members, or late-bound calls
        /// reach the wrong method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030004)]
        bool ClearShow();

        /// <summary>
        /// The id is passed by reference, so the component may rewrite it; read it back after the
        /// call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030005)]
        bool View([In, Out] ref int inID);

        /// <summary>
        /// Both ids are in/out, so the component may change either one; read both back after the
        /// call.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030006)]
        bool ViewDetail([In, Out] ref int inID, [In, Out] ref int inSeq);

        /// <summary>
        /// The getter and setter share one dispatch id, because COM tells property get from
        /// property put by call kind, not by id.
        /// </summary>
        [DispId(0x68030002)]
        int UserID
        {
            [DispId(0x68030002)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x68030002)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }

        [DispId(0x68030001)]
        int PositionId
        {
            [DispId(0x68030001)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x68030001)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }

        /// <summary>
        /// The string crosses the boundary as a BSTR in both directions.
        /// </summary>
        [DispId(0x68030000)]
        string OLEConnectionString
        {
            [DispId(0x68030000)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(0x68030000)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
    }

    /// <summary>
    /// The class interface is None, so members are reached only through the interfaces it
    /// implements. ComSourceInterfaces names the event interface in a null-separated list that ends
    /// with a double null.
    /// </summary>
    [ComImport]
    [Guid("6BB4F63B-1E04-4A7B-B48D-85F70A245E82")]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("pelrorixTaxCompany.__pelrorixTax\0\0")]
    public class pelrorixTaxClass : _pelrorixTax, pelrorixTax, __pelrorixTax_Event
    {
        /// <summary>
        /// Each dispatch id here must equal the one on the matching _pelrorixTax member.
        /// </summary>
        [DispId(0x60030004)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ClearShow();

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60030005)]
        public virtual extern bool View([In, Out] ref int inID);

        [DispId(0x60030006)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        public virtual extern bool ViewDetail([In, Out] ref int inID, [In, Out] ref int inSeq);

        /// <summary>
        /// Read and written on the component itself; no value is stored in managed memory.
        /// </summary>
        [DispId(0x68030002)]
        public virtual extern int UserID
        {
            [DispId(0x68030002)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x68030002)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }

        [DispId(0x68030001)]
        public virtual extern int PositionId
        {
            [DispId(0x68030001)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            get;
            [DispId(0x68030001)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In]
            set;
        }

        [DispId(0x68030000)]
        public virtual extern string OLEConnectionString
        {
            [DispId(0x68030000)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(0x68030000)]
            [MethodImpl(MethodImplOptions.InternalCall)]
            [param: In, MarshalAs(UnmanagedType.BStr)]
            set;
        }
    }

    /// <summary>
    /// The component calls this object through __pelrorixTax's dispatch ids 1 and 2, and each
    /// method hands the call to its delegate field.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __pelrorixTax_SinkHelper : __pelrorixTax
    {
        /// <summary>
        /// The fields are public so code outside the class can set the handlers and the cookie
        /// directly.
        /// </summary>
        public __pelrorixTax_CreateNewRelationshipEventHandler m_CreateNewRelationshipDelegate;
        public __pelrorixTax_ShowRelationshipsEventHandler m_ShowRelationshipsDelegate;
        public int m_dwCookie;

        public void CreateNewRelationship(int FormTypeID, int FormID)
        {
            // A null delegate means nobody subscribed to this event, so the call from the
            // component is ignored rather than throwing.
            if (this.m_CreateNewRelationshipDelegate != null)
            {
                this.m_CreateNewRelationshipDelegate(FormTypeID, FormID);
                return;
            }
        }

        /// <summary>
        /// Same null check as CreateNewRelationship: with no handler set, the call is ignored.
        /// </summary>
        public void ShowRelationships(int FormTypeID, int FormID)
        {
            if (this.m_ShowRelationshipsDelegate != null)
            {
                this.m_ShowRelationshipsDelegate(FormTypeID, FormID);
                return;
            }
        }

        /// <summary>
        /// Only this assembly creates sinks; the cookie stays 0 and both handlers stay null until a
        /// subscriber fills them in.
        /// </summary>
        internal __pelrorixTax_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_CreateNewRelationshipDelegate = null;
            this.m_ShowRelationshipsDelegate = null;
        }
    }
}
