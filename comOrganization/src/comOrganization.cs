/*
 * Declares the managed view of a COM component: a dispatch event interface with two events, a dual
 * interface of properties and methods, two hidden interfaces with the same members, and an
 * imported class that forwards calls to the COM object. Events travel from the component through
 * IDispatch into __comOrganization1_SinkHelper, which passes each call on to a stored delegate.
 * __comOrganization1_EventProvider looks up the connection point on the first add, and makes one
 * sink and one Advise per added handler. On remove it calls Unadvise with that sink's cookie. The
 * connection point and the sink list are shared by both events and guarded by one lock on the
 * provider. They are dropped together when the last sink goes, and the next add looks them up
 * again.
 */
using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Threading;

namespace comOrganization
{
    /// <summary>
    /// Bound as a pure dispinterface, so the component reaches a sink only through
    /// IDispatch::Invoke. Member order here therefore has no effect on dispatch, unlike the dual
    /// interfaces below, where order fixes the slots.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("2BCC4820-31F0-4D6F-8A5D-C8E106474B6E")]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    [ComImport]
    public interface __comOrganization1
    {
        /// <summary>
        /// Events arrive through IDispatch::Invoke by DispId. Ids 1 and 2 must match what the
        /// component fires, or the sink never sees the call.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(1)]
        void FormClearShow([In] int FormTypeID, [In, MarshalAs(UnmanagedType.BStr)] string InvokeValueString);
        /// <summary>
        /// Takes one more string than FormClearShow, placed between the id and the value string.
        /// The parameter order must match the component's, or each argument lands in the wrong
        /// slot.
        /// </summary>
        [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispId(2)]
        void FormView([In] int FormTypeID, [In, MarshalAs(UnmanagedType.BStr)] string WhereClause, [In, MarshalAs(UnmanagedType.BStr)] string InvokeValueString);
    }

    /// <summary>
    /// ComVisible(false) keeps this delegate out of any type library exported from the assembly.
    /// The sink's matching method has the same parameters, so it can pass them straight through.
    /// </summary>
    [ComVisible(false)]
    public delegate void __comOrganization1_FormClearShowEventHandler([In] int FormTypeID, [In, MarshalAs(UnmanagedType.BStr)] string InvokeValueString);

    /// <summary>
    /// Has the same parameter list as the sink's FormView method, which invokes it with its three
    /// arguments unchanged.
    /// </summary>
    [ComVisible(false)]
    public delegate void __comOrganization1_FormViewEventHandler([In] int FormTypeID, [In, MarshalAs(UnmanagedType.BStr)] string WhereClause, [In, MarshalAs(UnmanagedType.BStr)] string InvokeValueString);

    /// <summary>
    /// This object is what gets passed to Advise. The component calls its methods through the
    /// __comOrganization1 dispinterface whenever it raises an event.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class __comOrganization1_SinkHelper : __comOrganization1
    {
        /// <summary>
        /// Set only on sinks made by add_FormClearShow. remove_FormClearShow compares against this
        /// field to find which sink to disconnect.
        /// </summary>
        public __comOrganization1_FormClearShowEventHandler m_FormClearShowDelegate;
        /// <summary>
        /// Set only on sinks made by add_FormView. remove_FormView compares against this field, and
        /// skips sinks where it is null.
        /// </summary>
        public __comOrganization1_FormViewEventHandler m_FormViewDelegate;
        /// <summary>
        /// Cookie returned by Advise. Unadvise needs it to cut this sink's connection.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Forwards the component's FormClearShow event. A null delegate means this sink was set up
        /// for FormView, and the call is ignored.
        /// </summary>
        public void FormClearShow(int FormTypeID, string InvokeValueString)
        {
            // If the stored delegate is multicast, all its targets run in invocation order before
            // this method returns to the component.
            if (m_FormClearShowDelegate != null)
            {
                m_FormClearShowDelegate(FormTypeID, InvokeValueString);
                return;
            }
        }

        /// <summary>
        /// Forwards the component's FormView event. A null delegate means this sink was set up for
        /// FormClearShow, and the call is ignored.
        /// </summary>
        public void FormView(int FormTypeID, string WhereClause, string InvokeValueString)
        {
            if (m_FormViewDelegate != null)
            {
                m_FormViewDelegate(FormTypeID, WhereClause, InvokeValueString);
                return;
            }
        }

        /// <summary>
        /// Internal, so only code in this assembly, such as the provider, creates sinks. The fields
        /// are set to their defaults explicitly, and the cookie stays 0 until the provider stores
        /// the one Advise returns.
        /// </summary>
        internal __comOrganization1_SinkHelper()
        {
            m_dwCookie = 0;
            m_FormClearShowDelegate = null;
            m_FormViewDelegate = null;
        }
    }

    internal sealed partial class __comOrganization1_EventProvider : __comOrganization1_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor and kept for the provider's lifetime. Init asks it for the
        /// connection point each time the point has been released.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink per add call, for both events. Removal searches it by the stored delegate
        /// and uses the sink's cookie for Unadvise.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null before the first add and after the last handler is removed. The add methods test it
        /// to decide whether Init must run, and both remove methods call Unadvise on it.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Replaces both the connection point and the sink list. The add methods call it only while
        /// the point is null, which holds before the first add and after the last remove has
        /// cleared both fields. It runs inside the lock the calling add method already holds.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pCP = null;
            // Identifies the outgoing interface whose connection point the component is asked for.
            // FindConnectionPoint reports failure as an exception, so an add that hits it leaves
            // m_ConnectionPoint null, and the next add tries Init again.
            Guid tmp = new Guid(new byte[] { 0x20, 0x48, 0xCC, 0x2B, 0xF0, 0x31, 0x6F, 0x4D, 0x8A, 0x5D, 0xC8, 0xE1, 0x06, 0x47, 0x4B, 0x6E });
            // An exception here propagates out of the add method that called Init, and that
            // method's finally block still releases the lock.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            m_ConnectionPoint = pCP;
            // A fresh, empty list is made each time the point is found again, so sinks from an
            // earlier connection never mix with new ones.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Subscribes one handler in three steps: make sure a connection point exists, connect a
        /// new sink to it, then record the sink so remove_FormClearShow can find it. A null d still
        /// gets a sink and a connection, but that sink forwards nothing, and no remove call matches
        /// it, because removal skips sinks whose delegate is null.
        /// </summary>
        public void add_FormClearShow(__comOrganization1_FormClearShowEventHandler d)
        {
            // Locks on the provider itself, so adds and removes of both events run one at a time.
            // They also share one connection point and one list.
            Monitor.Enter(this);
            try
            {
                // Null on the first add and after the last remove. In both cases the list is null
                // as well, so Init has to rebuild both before Advise can be called.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                // Every add call gets its own sink and its own Advise. Adding the same delegate
                // twice makes two connections, so it runs twice per event.
                __comOrganization1_SinkHelper Helper = new __comOrganization1_SinkHelper();
                // Only receives Advise's out value; Advise overwrites it.
                int Cookie = 0;
                // Advise runs before the delegate is stored. An event fired in between reaches a
                // sink whose delegates are still null and is dropped. If Advise throws, the helper
                // never enters the list.
                m_ConnectionPoint.Advise(Helper, out Cookie);
                // Kept on the sink because the cookie is the only thing Unadvise accepts. The
                // remove methods read it from here.
                Helper.m_dwCookie = Cookie;
                Helper.m_FormClearShowDelegate = d;
                // The sink is added last, after Advise has returned, so the list holds only sinks
                // whose connection was made.
                m_aEventSinkHelpers.Add(Helper);
            }
            finally
            {
                // Released in finally, so a throwing Init or Advise does not leave the provider
                // locked for later adds and removes.
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Disconnects at most one sink whose FormClearShow delegate equals d. The search runs in
        /// add order, so the earliest matching subscription goes first. A d that matches no sink
        /// leaves the list and the connection point unchanged.
        /// </summary>
        public void remove_FormClearShow(__comOrganization1_FormClearShowEventHandler d)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before the first add and after the last remove. In that state
                // removing a handler does nothing.
                if (m_aEventSinkHelpers != null)
                {
                    // Read once, before the loop. The loop breaks right after RemoveAt, so this
                    // stale count is never used to index past the shortened list.
                    int HelperCount = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < HelperCount; i++)
                    {
                        // Each item is a sink, since only the add methods put anything into this
                        // list.
                        __comOrganization1_SinkHelper helper = (__comOrganization1_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate Equals matches on target and method. Only the first matching
                        // sink is removed (break), so a delegate added twice needs two removes.
                        if (helper.m_FormClearShowDelegate != null && ((helper.m_FormClearShowDelegate.Equals(d))))
                        {
                            // The sink leaves the list before Unadvise runs, so an exception from
                            // Unadvise still leaves the list without this sink.
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Uses the cookie stored at add time. A sink enters the list only
                            // after its cookie has been stored.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // HelperCount was read before RemoveAt, so a value of 1 or less means
                            // the list is now empty. The list is shared by both events, so the
                            // connection point is released only when the last handler of either
                            // kind goes. The next add then runs Init again.
                            if (HelperCount <= 1)
                            {
                                // ReleaseComObject drops the runtime wrapper's reference to the
                                // connection point at once, instead of waiting for garbage
                                // collection.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Mirrors add_FormClearShow but fills the FormView slot. Both adds share the same lazy
        /// Init, so whichever event is subscribed first creates the connection point for both.
        /// </summary>
        public void add_FormView(__comOrganization1_FormViewEventHandler d)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                // A sink made here holds only the FormView delegate. It still gets FormClearShow
                // calls from the component, but ignores them because its other delegate is null.
                __comOrganization1_SinkHelper Helper = new __comOrganization1_SinkHelper();
                int Cookie = 0;
                // Same order as in add_FormClearShow: connect first, then store the cookie and the
                // delegate, then record the sink.
                m_ConnectionPoint.Advise(Helper, out Cookie);
                Helper.m_dwCookie = Cookie;
                Helper.m_FormViewDelegate = d;
                m_aEventSinkHelpers.Add(Helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Example: with one FormClearShow sink and one FormView sink listed, removing the FormView
        /// handler reads HelperCount as 2. One sink remains and the point stays. Removing the
        /// FormClearShow handler afterwards reads HelperCount as 1, which releases the point and
        /// clears the list.
        /// </summary>
        public void remove_FormView(__comOrganization1_FormViewEventHandler d)
        {
            Monitor.Enter(this);
            try
            {
                // Guards against a remove that comes before any add, or after the last handler is
                // gone.
                if (m_aEventSinkHelpers != null)
                {
                    int HelperCount = m_aEventSinkHelpers.Count;
                    for (int i = 0; i < HelperCount; i++)
                    {
                        __comOrganization1_SinkHelper helper = (__comOrganization1_SinkHelper)m_aEventSinkHelpers[i];
                        // Sinks made by add_FormClearShow have a null FormView delegate, so they
                        // are skipped here and need remove_FormClearShow instead.
                        if (helper.m_FormViewDelegate != null && ((helper.m_FormViewDelegate.Equals(d))))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if (HelperCount <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast queries the target for IConnectionPointContainer and throws if it has none. The
        /// connection point itself is looked up only on the first add.
        /// </summary>
        public __comOrganization1_EventProvider(object target)
        {
            // The reference is kept for the provider's lifetime, and every later Init call queries
            // it.
            m_ConnectionPointContainer = (IConnectionPointContainer)target;
        }

        /// <summary>
        /// Calls the provider's Finalize method directly, then tells the runtime not to run the
        /// finalizer for this instance at collection time.
        /// </summary>
        public void Dispose()
        {
            Finalize();
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// FDual is added to the flags of the event interface. With no InterfaceType given, the
    /// interface is bound as dual, so member order fixes the vtable slots. Reordering members calls
    /// the wrong method.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable)]
    [Guid("D7DA1427-34EB-4C55-9D47-ABB4F9A793A4")]
    [ComImport]
    public interface _comOrganization1
    {
        /// <summary>
        /// These DispIds must match the component's type library. They are repeated unchanged on
        /// the coclass and on both ___v interfaces.
        /// </summary>
        [DispId(1610809354)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ClearShow();
        /// <summary>
        /// In this interface, method ids start at 1610809354 while property ids count down from
        /// 1745289224 to 1745289216. The object type is marshalled as a VARIANT both ways, so
        /// callers must cast what the getter returns.
        /// </summary>
        [DispId(1745289224)]
        object DataSource
        {
            [DispId(1745289224)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289224)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// Another VARIANT property. The static type says nothing about what the component stores,
        /// so check the runtime type before using the value.
        /// </summary>
        [DispId(1745289223)]
        object UserName
        {
            [DispId(1745289223)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289223)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// A BSTR in both directions: the interop layer allocates the BSTR for the setter and frees
        /// the one the getter returns.
        /// </summary>
        [DispId(1745289222)]
        string Caption
        {
            [DispId(1745289222)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745289222)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// ID is passed by reference as a VARIANT in both directions, so the component may replace
        /// the caller's value. Read ID again after the call. The return value is a separate
        /// VARIANT.
        /// </summary>
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object View([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ID);
        /// <summary>
        /// In COM interop, bool defaults to VARIANT_BOOL, a 16-bit value where -1 means true and 0
        /// means false.
        /// </summary>
        [DispId(1745289221)]
        bool RefreshAlarm
        {
            [DispId(1745289221)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289221)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// These members are not PreserveSig, so a failure HRESULT from a getter or setter surfaces
        /// as an exception rather than a return code.
        /// </summary>
        [DispId(1745289220)]
        string OLEConnectionString
        {
            [DispId(1745289220)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745289220)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// 16-bit on the wire. Example: an int variable holding 40000, cast unchecked to short
        /// before setting, arrives as -25536.
        /// </summary>
        [DispId(1745289219)]
        short UserID
        {
            [DispId(1745289219)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289219)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// Has the same 16-bit range as UserID, so wider ids must be narrowed before they are set.
        /// </summary>
        [DispId(1745289218)]
        short PositionID
        {
            [DispId(1745289218)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289218)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745289217)]
        short EmployeeID
        {
            [DispId(1745289217)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289217)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// The last property, with the lowest property DispId in this interface, 1745289216.
        /// </summary>
        [DispId(1745289216)]
        object CallFromSaff
        {
            [DispId(1745289216)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289216)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// All three ints are passed by reference in both directions, so the component can
        /// overwrite each one, including inFormTypeID. The bool is the method's own result. A
        /// failure HRESULT becomes an exception because PreserveSig is not set.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool getNewOrg([In, Out] ref int outOrgID, [In, Out] ref int outIntroductionTypeID, [In, Out] ref int inFormTypeID);
    }

    /// <summary>
    /// Hidden interface, bound as dual by default. Member order fixes the vtable slots
    /// here too, so properties and methods must stay in this order.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [Guid("F54D280D-2247-414E-8C5F-9E584F9E8439")]
    [ComImport]
    public interface comOrganization1___v0
    {
        /// <summary>
        /// This method has the same DispId as on _comOrganization1, while each property id below is
        /// lower, counting down from 1745027080 instead of 1745289224.
        /// </summary>
        [DispId(1610809354)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ClearShow();
        /// <summary>
        /// Example: DataSource is 1745027080 here but 1745289224 on _comOrganization1, so a
        /// late-bound call must use the id of the interface it goes through.
        /// </summary>
        [DispId(1745027080)]
        object DataSource
        {
            [DispId(1745027080)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027080)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745027079)]
        object UserName
        {
            [DispId(1745027079)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027079)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745027078)]
        string Caption
        {
            [DispId(1745027078)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027078)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// The method ids 1610809354, 1610809361 and 1610809370 match those on _comOrganization1;
        /// only the property ids differ.
        /// </summary>
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object View([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ID);
        /// <summary>
        /// A VARIANT_BOOL here too, so the same -1 and 0 values cross the boundary.
        /// </summary>
        [DispId(1745027077)]
        bool RefreshAlarm
        {
            [DispId(1745027077)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027077)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027076)]
        string OLEConnectionString
        {
            [DispId(1745027076)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027076)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Marshalled as a 16-bit short. Values outside -32768..32767 cannot be set through this
        /// property.
        /// </summary>
        [DispId(1745027075)]
        short UserID
        {
            [DispId(1745027075)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027075)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027074)]
        short PositionID
        {
            [DispId(1745027074)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027074)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027073)]
        short EmployeeID
        {
            [DispId(1745027073)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027073)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// Also a VARIANT both ways; its id, 1745027072, is the lowest property id in this
        /// interface.
        /// </summary>
        [DispId(1745027072)]
        object CallFromSaff
        {
            [DispId(1745027072)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027072)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// Same by-reference signature as on _comOrganization1, so all three arguments must be
        /// assignable variables.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool getNewOrg([In, Out] ref int outOrgID, [In, Out] ref int outIntroductionTypeID, [In, Out] ref int inFormTypeID);
    }

    /// <summary>
    /// Same members, ids and order as comOrganization1___v0, under a different interface id.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [Guid("3854D138-0D9C-462A-8D95-F84128FF04F7")]
    [ComImport]
    public interface comOrganization1___v1
    {
        /// <summary>
        /// Matches comOrganization1___v0 member for member and id for id. Both are dual with the
        /// same order, so their vtable layouts are the same.
        /// </summary>
        [DispId(1610809354)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object ClearShow();
        /// <summary>
        /// DataSource uses 1745027080 here as well, the ___v property numbering, not the one on
        /// _comOrganization1.
        /// </summary>
        [DispId(1745027080)]
        object DataSource
        {
            [DispId(1745027080)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027080)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745027079)]
        object UserName
        {
            [DispId(1745027079)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027079)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745027078)]
        string Caption
        {
            [DispId(1745027078)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027078)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object View([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ID);
        [DispId(1745027077)]
        bool RefreshAlarm
        {
            [DispId(1745027077)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027077)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027076)]
        string OLEConnectionString
        {
            [DispId(1745027076)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745027076)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Marshalled as a 16-bit short, like UserID on comOrganization1___v0.
        /// </summary>
        [DispId(1745027075)]
        short UserID
        {
            [DispId(1745027075)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027075)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027074)]
        short PositionID
        {
            [DispId(1745027074)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027074)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027073)]
        short EmployeeID
        {
            [DispId(1745027073)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745027073)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745027072)]
        object CallFromSaff
        {
            [DispId(1745027072)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745027072)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// The last slot. Adding members before it would shift its slot and break calls bound by
        /// position.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        bool getNewOrg([In, Out] ref int outOrgID, [In, Out] ref int outIntroductionTypeID, [In, Out] ref int inFormTypeID);
    }

    /// <summary>
    /// The source-interface string ends in two null characters, the list terminator
    /// ComSourceInterfaces expects.
    /// </summary>
    [Guid("B03CAC1D-CC3A-45F5-962F-6A2B36B294AD")]
    [TypeLibType(TypeLibTypeFlags.FControl)]
    [ComSourceInterfaces("comOrganization.__comOrganization1\0\0")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComImport]
    public class comOrganization1Class : _comOrganization1, comOrganization1, __comOrganization1_Event
    {
        /// <summary>
        /// No body. The runtime forwards these calls to the COM object behind the instance.
        /// </summary>
        [DispId(1610809354)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object ClearShow();
        /// <summary>
        /// Creating this class with new asks COM for the object registered under the class Guid.
        /// The class uses the _comOrganization1 property ids, starting from 1745289224, not the
        /// ___v ones.
        /// </summary>
        [DispId(1745289224)]
        public virtual extern object DataSource
        {
            [DispId(1745289224)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289224)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745289223)]
        public virtual extern object UserName
        {
            [DispId(1745289223)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289223)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        [DispId(1745289222)]
        public virtual extern string Caption
        {
            [DispId(1745289222)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745289222)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// Calling through a class reference behaves the same as calling through _comOrganization1.
        /// The runtime maps the call to that interface's member.
        /// </summary>
        [DispId(1610809361)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        [return: MarshalAs(UnmanagedType.Struct)]
        public virtual extern object View([In, Out, MarshalAs(UnmanagedType.Struct)] ref object ID);
        /// <summary>
        /// A VARIANT_BOOL across the boundary, as on the interfaces this class implements.
        /// </summary>
        [DispId(1745289221)]
        public virtual extern bool RefreshAlarm
        {
            [DispId(1745289221)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289221)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745289220)]
        public virtual extern string OLEConnectionString
        {
            [DispId(1745289220)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [DispId(1745289220)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        /// <summary>
        /// The value is narrowed to 16 bits when set, the same as on _comOrganization1.
        /// </summary>
        [DispId(1745289219)]
        public virtual extern short UserID
        {
            [DispId(1745289219)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289219)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745289218)]
        public virtual extern short PositionID
        {
            [DispId(1745289218)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289218)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        [DispId(1745289217)]
        public virtual extern short EmployeeID
        {
            [DispId(1745289217)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            get;
            [DispId(1745289217)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            set;
        }
        /// <summary>
        /// Returned as a VARIANT, so the caller must cast it to the type the component stored.
        /// </summary>
        [DispId(1745289216)]
        public virtual extern object CallFromSaff
        {
            [DispId(1745289216)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [return: MarshalAs(UnmanagedType.Struct)]
            get;
            [DispId(1745289216)]
            [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
            [param: In]
            [param: MarshalAs(UnmanagedType.Struct)]
            set;
        }
        /// <summary>
        /// C# requires ref arguments to be assignable variables, so literals must be copied into
        /// locals before the call. All three locals may hold new values afterwards.
        /// </summary>
        [DispId(1610809370)]
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType = MethodCodeType.Runtime)]
        public virtual extern bool getNewOrg([In, Out] ref int outOrgID, [In, Out] ref int outIntroductionTypeID, [In, Out] ref int inFormTypeID);
    }
}
