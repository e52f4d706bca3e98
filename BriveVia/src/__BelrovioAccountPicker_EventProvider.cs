/*
 * Routes .NET handlers for the AccountChanged and ObjectChange events to a COM source object
 * through one connection point. The constructor stores the source as an IConnectionPointContainer,
 * and the first add call runs Init to look up the connection point and create the shared sink
 * list. Each add advises a new sink helper that holds one delegate and its cookie. Each remove
 * unadvises the first helper whose slot for that event equals the argument, and releases the
 * connection point once no helper of either event is left. Every add and remove runs under a lock
 * on this instance.
 */
namespace BriveVia
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    internal sealed partial class __BelrovioAccountPicker_EventProvider : __BelrovioAccountPicker_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; Init queries it whenever the connection point has to be
        /// found again after a full teardown.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One helper per subscribed delegate for both events together; null before the first add
        /// and again after the last helper is removed.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null here means not set up, and both add methods call Init when they see it.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Finds the connection point for the event interface whose id is built from the 16 bytes,
        /// then starts an empty sink list; it runs only under the lock while m_ConnectionPoint is
        /// null.
        /// </summary>
        void Init()
        {
            IConnectionPoint tmp1 = null;
            Guid tmp = new Guid(new byte[] { 189, 139, 102, 89, 139, 207, 96, 68, 179, 40, 5, 171, 178, 226, 91, 223 });
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out tmp1);
            m_ConnectionPoint = tmp1;
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        // Adds a new event handler to AccountChanged
        public void add_AccountChanged(__BelrovioAccountPicker_AccountChangedEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Setup is lazy, so a provider that never gets a handler never asks the source
                // object for a connection point.
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioAccountPicker_SinkHelper SinkHelper = new __BelrovioAccountPicker_SinkHelper();
                Int32 cookie = 0;
                // Each handler gets its own sink and its own Advise call, so two handlers mean two
                // cookies and two entries in the list; the cookie is kept because Unadvise needs
                // it.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_AccountChangedDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from AccountChanged
        public void remove_AccountChanged(__BelrovioAccountPicker_AccountChangedEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_aEventSinkHelpers != null))
                {
                    // count is read before anything is removed and covers helpers of both events.
                    // Example: one AccountChanged and one ObjectChange helper give count 2, so
                    // removing either keeps the connection point.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioAccountPicker_SinkHelper helper = ((__BelrovioAccountPicker_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Equals matches a delegate with the same target and method, so a
                            // newly created delegate for the same handler method still finds its
                            // helper.
                            if (((helper.m_AccountChangedDelegate != null) && helper.m_AccountChangedDelegate.Equals(removeDelegate)))
                            {
                                // Only the first match is removed, so a delegate added twice needs
                                // two remove calls.
                                m_aEventSinkHelpers.RemoveAt(index);
                                m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                if ((count > 1))
                                {
                                    break;
                                }
                                // Reached only when count was 1: the list is now empty, so the COM
                                // reference is released and both fields are nulled, and the next
                                // add runs Init again.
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

        // Adds a new event handler to ObjectChange
        public void add_ObjectChange(__BelrovioAccountPicker_ObjectChangeEventHandler newDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint == null))
                {
                    Init();
                }
                __BelrovioAccountPicker_SinkHelper SinkHelper = new __BelrovioAccountPicker_SinkHelper();
                Int32 cookie = 0;
                // This uses the same per-handler Advise as AccountChanged, but the delegate goes
                // into the ObjectChange slot, which is the only slot remove_ObjectChange checks.
                m_ConnectionPoint.Advise(SinkHelper, out cookie);
                SinkHelper.m_dwCookie = cookie;
                SinkHelper.m_ObjectChangeDelegate = newDelegate;
                m_aEventSinkHelpers.Add(SinkHelper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        // Removes an event handler from ObjectChange
        public void remove_ObjectChange(__BelrovioAccountPicker_ObjectChangeEventHandler removeDelegate)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null list means nothing is subscribed, and the call then does nothing; the
                // same is true when no helper matches.
                if ((m_aEventSinkHelpers != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioAccountPicker_SinkHelper helper = ((__BelrovioAccountPicker_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Helpers made by add_AccountChanged leave this slot null and are
                            // skipped here.
                            if (((helper.m_ObjectChangeDelegate != null) && helper.m_ObjectChangeDelegate.Equals(removeDelegate)))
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

        // Constructor of the class
        public __BelrovioAccountPicker_EventProvider(object obj)
        {
            // The cast runs a QueryInterface on a COM object; a source without the interface
            // throws here, while null passes the cast and fails later when Init calls
            // FindConnectionPoint.
            m_ConnectionPointContainer = ((IConnectionPointContainer)(obj));
        }
        // Implementation of dispose
        public void Dispose()
        {
            // Calls Finalize directly, then SuppressFinalize keeps the GC from also running this
            // object's finalizer.
            Finalize();
            System.GC.SuppressFinalize(this);
        }//Dispose
    }
}
