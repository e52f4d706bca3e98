/*
 * Completes sixteen event provider classes with one teardown routine that works the same way in
 * each of them. Under a monitor on the provider instance, and only while a connection point is
 * held, it unadvises the cookie of every listed sink helper, index 0 first. It then releases the
 * connection point's runtime callable wrapper and sets both m_ConnectionPoint and
 * m_aEventSinkHelpers to null. These are the fields the other parts of each partial class keep; in
 * the time and diagram providers, Init sets both of them. Any exception is caught and dropped, so
 * the routine always returns normally.
 */
namespace BriveVia
{
    using System;

    // The rest of each event provider: the Finalize that its Dispose calls.

    internal sealed partial class __BelrovioAccountPicker_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            // Locking the provider instance makes any other code that locks the same instance wait
            // until teardown has finished.
            System.Threading.Monitor.Enter(this);
            try
            {
                // A null connection point means nothing is connected: either no connection was
                // ever made or an earlier call already cleared it. The method then does nothing,
                // so a second call has no effect.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    // The guard is needed because a do-while body runs at least once; with an
                    // empty list, reading element 0 would throw.
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioAccountPicker_SinkHelper helper = ((__BelrovioAccountPicker_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Each helper's cookie is the value Advise returned for that helper,
                            // so Unadvise detaches exactly that sink and no other.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                // Exit sits in finally so the monitor is released on every path, including the one
                // where the catch has absorbed an exception.
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioBody_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The connection point is tested rather than the list; in the time provider, Init
                // sets both together and the remove and teardown paths clear both together.
                if ((m_ConnectionPoint != null))
                {
                    // A set connection point is expected to come with a non-null list. A null list
                    // here throws NullReferenceException, which the catch absorbs, and then
                    // nothing is released.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // The cast assumes every element is this provider's own sink helper
                            // type; any other element throws InvalidCastException, which ends the
                            // loop early.
                            __BelrovioBody_SinkHelper helper = ((__BelrovioBody_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    // With the connection point null, the check at the top skips all work on a
                    // later call.
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioButton_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Example: with four helpers, if Unadvise throws on the second, the catch swallows
                // it. Helpers three and four stay advised and m_ConnectionPoint stays set, so a
                // later call starts the loop again at index 0.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioButton_SinkHelper helper = ((__BelrovioButton_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Unadvise goes through the same connection point that issued the
                            // cookie; a cookie from another point would not match.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    // The release comes before the null assignment, so the field still holds the
                    // object that ReleaseComObject needs.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioCurrency_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            // The lock is taken before the try, so Exit in finally runs only once Enter has
            // succeeded.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    // count is read once at entry. Example: with three helpers, index takes the
                    // values 0, 1 and 2, and the loop stops when index reaches 3.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // The list is not changed inside the loop, so each index below count
                            // still holds the element that was there at entry.
                            __BelrovioCurrency_SinkHelper helper = ((__BelrovioCurrency_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioDate_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The fields change only inside this block, so every call that finds the
                // connection point null leaves the provider exactly as it was.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        // Sinks are detached one at a time in list order. The connection point is
                        // released only after the last Unadvise, because releasing it first would
                        // leave no object to call Unadvise on.
                        do
                        {
                            __BelrovioDate_SinkHelper helper = ((__BelrovioDate_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    // ReleaseComObject lowers the wrapper's reference count on the connection
                    // point; the reference from Init is dropped here.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioDuration_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            // The catch takes System.Exception, so a failing cast, Unadvise or ReleaseComObject
            // never reaches the caller of this method.
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // The helper is only read here, never removed from the list; the whole
                            // list is dropped at once after the loop.
                            __BelrovioDuration_SinkHelper helper = ((__BelrovioDuration_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Setting the list to null, and not just emptying it, is what the time
                    // provider's remove methods test to see that nothing is connected.
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioEntityPicker_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Teardown runs only when a connection point was obtained; a provider whose
                // constructor ran but that never connected skips straight to releasing the
                // monitor.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // Sinks are unadvised even though they stay referenced from the list;
                            // the list itself goes away after the loop.
                            __BelrovioEntityPicker_SinkHelper helper = ((__BelrovioEntityPicker_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Both fields become null together, so the two null checks used by the time
                    // provider's add and remove methods agree.
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioHelpMessage_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    // Example: with a single helper, count is 1, the body runs once for index 0,
                    // and then the loop test 1 < 1 fails.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioHelpMessage_SinkHelper helper = ((__BelrovioHelpMessage_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Unadvise stops the control from calling this sink; in the time
                            // provider, the remove methods do the same one helper at a time.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    // This release runs even when count was 0, so a connection point obtained
                    // without any sink advised is still let go.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioMdiViewer_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Only the null test guards the rest; the list is assumed to have been created
                // together with the connection point.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioMdiViewer_SinkHelper helper = ((__BelrovioMdiViewer_SinkHelper)(m_aEventSinkHelpers[index]));
                            // A cookie value of 0 is passed on unchanged; the helper constructor
                            // shown for the time control starts cookies at 0 until Advise sets
                            // them.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    // Reaching this line means every Unadvise returned without throwing.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioMultiSelect_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // An exception thrown here before the null assignments leaves both fields set, so
                // the provider still counts as connected.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // Elements are read by index, not with an enumerator, so nothing
                            // checks whether the list changed during the walk.
                            __BelrovioMultiSelect_SinkHelper helper = ((__BelrovioMultiSelect_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                // Releasing the monitor in finally pairs it with the Enter above, whether or not
                // the try block threw.
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioPickerPanel_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    // Reading Count on the list throws if the list is null, and the catch absorbs
                    // that.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioPickerPanel_SinkHelper helper = ((__BelrovioPickerPanel_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Each helper is unadvised exactly once per successful pass, since the
                            // index only moves forward by one.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // After this, the provider holds no reference to any sink helper, and the
                    // helpers can be collected once nothing else refers to them.
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioProgressBar_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            // Two threads entering here cannot interleave, so the second one sees the fields
            // already cleared and does nothing.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // The cast's type fixes which list this code expects: only this
                            // provider's helpers are ever unadvised here.
                            __BelrovioProgressBar_SinkHelper helper = ((__BelrovioProgressBar_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    // The release needs a live wrapper, which the null check at the top guarantees
                    // on the normal path.
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioSearchTextBox_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // Example: a provider that connected and then had all its handlers removed by
                // remove methods like the time provider's has both fields null already, so this
                // block is skipped.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioSearchTextBox_SinkHelper helper = ((__BelrovioSearchTextBox_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Unadvise uses the cookie stored on the helper; the helper's delegate
                            // fields are not consulted.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    // Nulling the field after release keeps this method from releasing the same
                    // wrapper twice.
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioSelector_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((m_ConnectionPoint != null))
                {
                    // The do-while plus the 0 < count test visits the same elements as a for loop
                    // from 0 to count - 1.
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            __BelrovioSelector_SinkHelper helper = ((__BelrovioSelector_SinkHelper)(m_aEventSinkHelpers[index]));
                            // Unadvise is called for every listed helper regardless of which event
                            // it serves.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                // The monitor is held for the whole teardown, from the null check to the last
                // assignment.
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioTime_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            // Enter takes the same monitor as add_Change, remove_Change and the other add and
            // remove methods, so no handler can be added or removed partway through teardown.
            System.Threading.Monitor.Enter(this);
            try
            {
                // After a remove method released the last helper, this is null and teardown is
                // skipped.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // Example: with one helper added for Change and one for KeyDown, both
                            // cookies are unadvised here even though no remove method was called.
                            __BelrovioTime_SinkHelper helper = ((__BelrovioTime_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    // With this null, a later add method runs Init again and reconnects, while the
                    // remove methods return at once because the list is null.
                    m_ConnectionPoint = null;
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }

    internal sealed partial class __BelrovioWFDiagram_EventProvider
    {
        // Unadvises every sink still connected and releases the connection point.
        void Finalize()
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // The constructor sets only the container, so a provider whose Init never ran
                // finds this null and skips teardown.
                if ((m_ConnectionPoint != null))
                {
                    Int32 count = m_aEventSinkHelpers.Count;
                    Int32 index = 0;
                    if ((0 < count))
                    {
                        do
                        {
                            // The cast to the diagram's own helper type matches the helpers this
                            // provider lists.
                            __BelrovioWFDiagram_SinkHelper helper = ((__BelrovioWFDiagram_SinkHelper)(m_aEventSinkHelpers[index]));
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            index = (index + 1);
                        }
                        while ((index < count));
                    }
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                    // Clearing the list together with the connection point leaves the provider in
                    // the same state it had before Init ran.
                    m_aEventSinkHelpers = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
