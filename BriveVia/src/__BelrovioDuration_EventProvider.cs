/*
 * Connects .NET handlers for the Change, DblClick, KeyDown and KeyPress events to a COM source
 * object through one connection point. The add and remove methods share one sink list and one
 * connection point, and they lock on the instance. An add runs Init if needed, advises a new sink
 * helper and stores the cookie and the delegate in that event's slot. A remove unadvises the first
 * helper whose slot for that event matches the argument. Removing the only remaining helper
 * releases the connection point and nulls both fields, so the next add calls Init again.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioDuration_EventProvider : __BelrovioDuration_Event, IDisposable
    {
        /// <summary>
        /// Kept from the constructor; Init uses it to find the connection point each time setup is
        /// needed.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One helper per subscription across all four events; null whenever m_ConnectionPoint is
        /// null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not set up, which the add methods test before running Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for the interface id built from the 16 bytes and starts an
        /// empty list; it is called only under the lock.
        /// </summary>
        void Init()
        {
            IConnectionPoint tmp1 = null;
            Guid tmp = new Guid(new byte[] { 14, 246, 35, 70, 200, 231, 194, 72, 134, 121, 152, 204, 189, 206, 116, 232 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out tmp1);
            m_ConnectionPoint = tmp1;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        // Adds a new event handler to Change
        public void add_Change(__BelrovioDuration_ChangeEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Setup is lazy, so the source object is queried only once a handler is added.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDuration_SinkHelper SinkHelper = new __BelrovioDuration_SinkHelper();
                Int32 cookie = 0;
                // Every handler gets its own Advise and cookie, and the cookie is saved so
                // remove_Change can Unadvise exactly this sink.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ChangeDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from Change
        public void remove_Change(__BelrovioDuration_ChangeEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // count covers all four events and is read before the removal; the teardown
                    // below depends on it being 1.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDuration_SinkHelper helper = ((__BelrovioDuration_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Only helpers created by add_Change have this slot set; an equal
                            // delegate, meaning the same target and method, is enough to match.
                            if (((helper.m_ChangeDelegate != null) && helper.m_ChangeDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: a Change helper and a KeyDown helper give count 2, so
                                // removing Change stops here and KeyDown keeps receiving events.
                                if ((count > 1))
                                {
                                    break;
                                }
                                // Reached only when the removed helper was the last of any event:
                                // the connection point is released and the state is reset for the
                                // next add.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Adds a new event handler to DblClick
        public void add_DblClick(__BelrovioDuration_DblClickEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Later DblClick adds find the connection point set and skip Init.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDuration_SinkHelper SinkHelper = new __BelrovioDuration_SinkHelper();
                Int32 cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                // The DblClick slot is the one remove_DblClick compares, so this helper is
                // invisible to the other remove methods.
                SinkHelper.m_DblClickDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from DblClick
        public void remove_DblClick(__BelrovioDuration_DblClickEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // The null check above covers the state after a full teardown, when no list
                    // exists.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDuration_SinkHelper helper = ((__BelrovioDuration_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers whose DblClick slot is null belong to other events and are
                            // skipped.
                            if (((helper.m_DblClickDelegate != null) && helper.m_DblClickDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                // Removed from the list first, then unadvised with the cookie
                                // recorded when it was added.
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Adds a new event handler to KeyDown
        public void add_KeyDown(__BelrovioDuration_KeyDownEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The null test and Init happen under the same lock as the list update, so
                // concurrent adds share one connection point.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDuration_SinkHelper SinkHelper = new __BelrovioDuration_SinkHelper();
                Int32 cookie = 0;
                // Two KeyDown handlers give two Advise calls and two list entries, and each is
                // removed separately.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_KeyDownDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from KeyDown
        public void remove_KeyDown(__BelrovioDuration_KeyDownEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDuration_SinkHelper helper = ((__BelrovioDuration_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A delegate added twice matches at its first position, and one call
                            // removes only that one.
                            if (((helper.m_KeyDownDelegate != null) && helper.m_KeyDownDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // count was 1, so no subscriptions remain for any event, and the
                                // connection point is released.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Adds a new event handler to KeyPress
        public void add_KeyPress(__BelrovioDuration_KeyPressEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // KeyPress follows the same add path as the other events; only the slot filled on
                // the helper differs.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDuration_SinkHelper SinkHelper = new __BelrovioDuration_SinkHelper();
                Int32 cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_KeyPressDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from KeyPress
        public void remove_KeyPress(__BelrovioDuration_KeyPressEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // This count is the list total for Change, DblClick, KeyDown and KeyPress
                    // combined.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDuration_SinkHelper helper = ((__BelrovioDuration_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Only helpers with an equal KeyPress delegate match, and other
                            // events' helpers have this slot null.
                            if (((helper.m_KeyPressDelegate != null) && helper.m_KeyPressDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // After this release and reset, a new add runs Init and finds the
                                // connection point again.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                                break;
                            }
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Constructor of the class
        public __BelrovioDuration_EventProvider(object obj)
        {
            // The cast queries the source for IConnectionPointContainer; a source without it
            // throws here.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(obj));
        }
        // Implementation of dispose
        public void Dispose()
        {
            // Finalize is called directly, then SuppressFinalize keeps the GC from running the
            // finalizer again for this object.
            Finalize();
            System.GC.SuppressFinalize(this);
        }//Dispose
    }
}
