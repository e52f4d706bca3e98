/*
 * Connects .NET handlers for six events (KeyDown, KeyPress, KeyUp, Changed, DateError and
 * DblClick) to a COM source object through a single connection point. All twelve add and remove
 * methods share one sink list and one connection point, and they lock on the instance. An add runs
 * Init lazily, advises a new sink helper and stores the cookie and delegate in that event's slot.
 * A remove unadvises the first helper whose slot for that event equals the argument. When the
 * removed helper was the only one left, the connection point is released and both fields are
 * reset, so the next add starts over.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioDate_EventProvider : __BelrovioDate_Event, IDisposable
    {
        /// <summary>
        /// The source object, set by the constructor and queried by Init each time the connection
        /// point must be found.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One entry per subscription, mixing all six events; each helper has just the one delegate
        /// slot that its add method filled.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null before the first add and after the last helper is removed; every add method tests
        /// it to decide whether to run Init.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Creates a fresh state by finding the connection point for the interface id given as 16
        /// bytes and creating an empty list; callers run it only while holding the lock.
        /// </summary>
        void Init()
        {
            IConnectionPoint tmp1 = null;
            Guid tmp = new Guid(new byte[] { 131, 195, 185, 202, 36, 18, 192, 70, 163, 254, 182, 171, 249, 236, 201, 102 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out tmp1);
            m_ConnectionPoint = tmp1;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        // Adds a new event handler to KeyDown
        public void add_KeyDown(__BelrovioDate_KeyDownEventHandler newDelegate)
        {
            // The lock keeps the null check, Init and the list update together, so two threads
            // adding at the same moment cannot both run Init.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
                Int32 cookie = 0;
                // Advise returns a cookie that identifies this sink to the source, and
                // remove_KeyDown passes it to Unadvise later.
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
        public void remove_KeyDown(__BelrovioDate_KeyDownEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // With no list, nothing is subscribed for any event and the call returns without
                // effect.
                if ((m_aEventSinkHelpers != null))
                {
                    // This is the total for all six events, read before any removal, and the test
                    // below compares it with 1 rather than with the number of KeyDown handlers.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers from the other five events have a null KeyDown slot and are
                            // passed over; Equals compares target and method, so an equal delegate
                            // created later still matches.
                            if (((helper.m_KeyDownDelegate != null) && helper.m_KeyDownDelegate.Equals(removeDelegate)))
                            {
                                // Only the first match is removed, so each remove call undoes one
                                // add of that delegate.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Example: with one KeyDown helper and one Changed helper, count
                                // is 2, so removing KeyDown stops here and the connection point
                                // stays advised for Changed.
                                if ((count > 1))
                                {
                                    break;
                                }
                                // count was 1, so the list is now empty; the COM reference is
                                // released and both fields are nulled so a later add calls Init
                                // again.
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
        public void add_KeyPress(__BelrovioDate_KeyPressEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // This follows the same add sequence as KeyDown. Only the slot set on the helper
                // differs, and that slot decides which remove method can find it.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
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
        public void remove_KeyPress(__BelrovioDate_KeyPressEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // As in remove_KeyDown, count covers helpers of every event, not only
                    // KeyPress.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Matches only helpers whose KeyPress slot was filled by add_KeyPress
                            // with an equal delegate.
                            if (((helper.m_KeyPressDelegate != null) && helper.m_KeyPressDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // Teardown happens only if the KeyPress helper found was the last
                                // subscription of any event.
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

        // Adds a new event handler to KeyUp
        public void add_KeyUp(__BelrovioDate_KeyUpEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Init also creates a new sink list; in this class the list and the connection
                // point are null together, so no existing helpers are dropped.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
                Int32 cookie = 0;
                // There is a separate Advise per handler: three KeyUp handlers give three cookies
                // and three helpers in the list.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_KeyUpDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from KeyUp
        public void remove_KeyUp(__BelrovioDate_KeyUpEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // count is fixed for the loop, and index runs from 0 until a match breaks out
                    // or every helper has been checked.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A null KeyUp slot means the helper belongs to another event.
                            if (((helper.m_KeyUpDelegate != null) && helper.m_KeyUpDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // Marshal.ReleaseComObject drops this runtime wrapper's reference
                                // to the connection point once the last sink is gone.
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

        // Adds a new event handler to Changed
        public void add_Changed(__BelrovioDate_ChangedEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The first add on a new provider, or the first after a full teardown, triggers
                // Init here.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
                Int32 cookie = 0;
                // The cookie is stored on the helper right after Advise, before it is added to the
                // list that remove_Changed scans.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ChangedDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from Changed
        public void remove_Changed(__BelrovioDate_ChangedEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // Example: a single Changed helper gives count 1, so a match skips the break
                    // below and reaches the teardown.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Delegates for other events are never compared here, because their
                            // Changed slot is null.
                            if (((helper.m_ChangedDelegate != null) && helper.m_ChangedDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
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

        // Adds a new event handler to DateError
        public void add_DateError(__BelrovioDate_DateErrorEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The finally block releases the lock even when Init or Advise throws, and in that
                // case no helper is added.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
                Int32 cookie = 0;
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_DateErrorDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from DateError
        public void remove_DateError(__BelrovioDate_DateErrorEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // The count is taken while the lock is held, so it cannot change during the
                    // scan except by the RemoveAt below.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Skips helpers of other events and any DateError helper whose
                            // delegate is not equal to the argument.
                            if (((helper.m_DateErrorDelegate != null) && helper.m_DateErrorDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    // More helpers remain in the list, for DateError or any other
                                    // event, so the connection point has to stay advised.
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

        // Adds a new event handler to DblClick
        public void add_DblClick(__BelrovioDate_DblClickEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Init runs only while the connection point is null, so later DblClick adds reuse
                // the same connection point.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioDate_SinkHelper SinkHelper = new __BelrovioDate_SinkHelper();
                Int32 cookie = 0;
                // The sink helper object is what the source calls back; it carries the cookie and
                // the DblClick delegate.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_DblClickDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from DblClick
        public void remove_DblClick(__BelrovioDate_DblClickEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // If DblClick was the only event subscribed and this delegate was added once,
                    // count is 1 and a match ends in teardown.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A delegate that was never added matches nothing; the loop ends when
                            // index reaches count and nothing changes.
                            if (((helper.m_DblClickDelegate != null) && helper.m_DblClickDelegate.Equals(removeDelegate)))
                            {
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // After this, m_aEventSinkHelpers is null, so another remove call
                                // returns at the null check.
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
        public __BelrovioDate_EventProvider(object obj)
        {
            // A source that does not expose IConnectionPointContainer makes this cast throw; null
            // passes and fails at the first add.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(obj));
        }
        // Implementation of dispose
        public void Dispose()
        {
            // Calls Finalize directly, then SuppressFinalize keeps the GC from running this
            // object's finalizer a second time.
            Finalize();
            System.GC.SuppressFinalize(this);
        }//Dispose
    }
}
