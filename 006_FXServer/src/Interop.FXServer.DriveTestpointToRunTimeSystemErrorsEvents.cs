/*
 * Bridges COM connection-point events to .NET delegates. Each event provider wraps an object cast
 * to IConnectionPointContainer and, when the first handler is added, finds one connection point
 * for its events interface and keeps it together with a list of sink helpers. Every add accessor
 * creates a new sink helper, advises it on that connection point, and stores the returned cookie
 * and the handler in it before appending it to the list; the COM source then calls the helper's
 * interface methods, which forward to whichever delegate field is set. Remove accessors unadvise
 * the first helper whose field equals the handler and release the connection point once the list
 * empties, so the next add starts over. Add, remove and Cleanup all lock on the provider instance,
 * and Dispose runs Cleanup to unadvise whatever is left.
 */
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;
using Microsoft.Win32.SafeHandles;
using System;
using System.Runtime.CompilerServices;
using System.Collections;
using System.Runtime.ConstrainedExecution;
using System.Threading;
namespace FXServer
{
internal sealed partial class IDDriveTestpointEvents_EventProvider : IDDriveTestpointEvents_Event, IDisposable
{
    /// <summary>
    /// Assigned once by the constructor and read only by Init, which asks it for the connection
    /// point; it is not released here when the provider empties or is disposed.
    /// </summary>
    private IConnectionPointContainer m_ConnectionPointContainer;

    /// <summary>
    /// One entry per successful add, in subscription order, holding helpers for any of this
    /// provider's events; null before the first add and again after the last remove or Cleanup.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;

    /// <summary>
    /// Null means "not initialized": each add tests this field to decide whether Init must run, and
    /// remove or Cleanup set it back to null after releasing it.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Looks up the connection point and starts an empty helper list; runs only from the add
    /// accessors while the provider's monitor is held and m_ConnectionPoint is null.
    /// </summary>
    private void Init()
    {
        IConnectionPoint connectionPoint = null;
        // The Guid(byte[]) constructor needs exactly 16 bytes and throws ArgumentException for any
        // other length; the array here has 16.
        Guid eventsGuid = new Guid(new byte[] { 101, 33, 77, 5, 26, 164, 189, 65, 158, 50, 216, 196, 38, 244, 214, 219 });
        // If the container has no such connection point, connectionPoint is not assigned a usable
        // value. In that case the following Advise call fails inside add_, and nothing has been added
        // to the list.
        m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
        // The connection point is stored before the list is created, and if FindConnectionPoint
        // throws, neither field changes, so a later add simply retries Init.
        m_ConnectionPoint = connectionPoint;
        // A fresh list replaces any earlier one; this is safe because Init only runs after remove
        // or Cleanup has already set the list to null.
        m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Subscribes one handler by giving it its own sink helper and COM advise; adding the same
    /// handler twice yields two helpers, two cookies and two calls per event.
    /// </summary>
    public void add_ReadDriveTPSettingChanged(IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler value)
    {
        // Uses the same monitor that lock(this) takes in Cleanup, so adds, removes and Cleanup on
        // one provider never interleave.
        global::System.Threading.Monitor.Enter(this);
        try
        {
            // Lazy lookup: no COM call is made on the container until the first handler of any
            // event on this provider is added.
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            // A new helper per subscription keeps each cookie tied to exactly one delegate, which
            // lets remove unadvise one handler without touching the others.
            IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper = new IDDriveTestpointEvents_SinkHelper();
            int pdwCookie = 0;
            // Advise runs before the delegate is stored; an event raised in that gap reaches a
            // helper whose field is still null, and the helper's null check skips it.
            m_ConnectionPoint.Advise(iDDriveTestpointEvents_SinkHelper, out pdwCookie);
            // Kept so remove and Cleanup can pass the same cookie to Unadvise; the helper's own
            // default of zero is overwritten here.
            iDDriveTestpointEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDDriveTestpointEvents_SinkHelper.m_ReadDriveTPSettingChangedDelegate = value;
            // The helper joins the list only after Advise has returned, so if Advise throws
            // nothing is recorded and the lock is still released by the finally block.
            m_aEventSinkHelpers.Add(iDDriveTestpointEvents_SinkHelper);
        }
        finally
        {
            // Runs on every path, including an exception from Init or Advise, so the provider's
            // monitor is never left held.
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Finds the first helper whose ReadDriveTPSettingChanged field equals the handler, removes and
    /// unadvises it, and tears down the connection point if it was the last helper. Example: list
    /// [A, B], A holding the handler; count is 2, index 0 matches, A is removed and unadvised, and
    /// since 2 &gt; 1 the connection point stays for B.
    /// </summary>
    public void remove_ReadDriveTPSettingChanged(IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            // Null when nothing was ever added or everything was removed; the call then does
            // nothing, and a handler that was never added is ignored the same way.
            if (m_aEventSinkHelpers != null)
            {
                // Count is read before any removal, so count <= 1 below means the list held only
                // the matching helper and is now empty.
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper;
                    do
                    {
                        iDDriveTestpointEvents_SinkHelper = (IDDriveTestpointEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Only this event's field is compared, so helpers created for the other
                        // events never match. Delegate.Equals compares target and method, and
                        // passing null as the handler never matches.
                        if (iDDriveTestpointEvents_SinkHelper.m_ReadDriveTPSettingChangedDelegate != null && ((global::System.Delegate)iDDriveTestpointEvents_SinkHelper.m_ReadDriveTPSettingChangedDelegate).Equals(value))
                        {
                            // RemoveAt shifts later entries down, which is harmless because the
                            // loop breaks right after handling the match.
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDDriveTestpointEvents_SinkHelper.m_dwCookie);
                            // Example: list [A] with count 1 and A matches; after removal the list
                            // is empty, so the connection point is released and both fields are
                            // reset.
                            if (count <= 1)
                            {
                                // Marshal.ReleaseComObject throws ArgumentException for an object
                                // that is not a COM object, so the release is guarded.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Resetting both fields returns the provider to its constructed
                                // state, so the next add for any event runs Init again.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Stops at the first match: a handler added twice needs two remove
                            // calls before it stops receiving events.
                            break;
                        }
                        // No match at this index; the loop ends when index reaches the count read
                        // earlier, leaving the list unchanged if no helper matched.
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            // Releases the monitor even when Unadvise or ReleaseComObject throws.
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Same subscription steps as add_ReadDriveTPSettingChanged but fills
    /// m_ReadTestpointValueChangedDelegate; helpers for all three events share this provider's one
    /// connection point and list.
    /// </summary>
    public void add_ReadTestpointValueChanged(IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            // Whichever event is added first triggers Init; later adds for any event reuse the
            // connection point.
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper = new IDDriveTestpointEvents_SinkHelper();
            int pdwCookie = 0;
            // One Advise per handler, so with two handlers on this event the source holds two
            // sinks and calls each once per event.
            m_ConnectionPoint.Advise(iDDriveTestpointEvents_SinkHelper, out pdwCookie);
            iDDriveTestpointEvents_SinkHelper.m_dwCookie = pdwCookie;
            // This is the only delegate set on this helper, so it responds to
            // ReadTestpointValueChanged alone and its other methods do nothing.
            iDDriveTestpointEvents_SinkHelper.m_ReadTestpointValueChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDDriveTestpointEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes one ReadTestpointValueChanged subscription. Example: list [A (other event), B (this
    /// handler)]: count 2, index 0 fails the field check, index 1 matches, B is removed and
    /// unadvised, and A keeps the connection point alive.
    /// </summary>
    public void remove_ReadTestpointValueChanged(IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            // Nothing to remove if no handler of any event is currently subscribed.
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper;
                    do
                    {
                        iDDriveTestpointEvents_SinkHelper = (IDDriveTestpointEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // A helper subscribed to another event has a null field here and fails the
                        // first test before Equals is called.
                        if (iDDriveTestpointEvents_SinkHelper.m_ReadTestpointValueChangedDelegate != null && ((global::System.Delegate)iDDriveTestpointEvents_SinkHelper.m_ReadTestpointValueChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDDriveTestpointEvents_SinkHelper.m_dwCookie);
                            // Decided by the helper total across all events, not by this event's
                            // handlers alone.
                            if (count <= 1)
                            {
                                // Releases the runtime wrapper for the connection point; the
                                // container reference from the constructor is kept.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Leaves after one removal so any duplicate registration of the same
                            // handler stays advised.
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Subscribes a TestpointSettingChanged handler: initializes on first use, advises a new
    /// helper, records its cookie and delegate, then appends it.
    /// </summary>
    public void add_TestpointSettingChanged(IDDriveTestpointEvents_TestpointSettingChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                // Init runs here only if nothing is currently subscribed to any of this provider's
                // events.
                Init();
            }
            IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper = new IDDriveTestpointEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDDriveTestpointEvents_SinkHelper, out pdwCookie);
            iDDriveTestpointEvents_SinkHelper.m_dwCookie = pdwCookie;
            // Stored after the cookie, so both are in place before the helper becomes visible to
            // remove through the list.
            iDDriveTestpointEvents_SinkHelper.m_TestpointSettingChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDDriveTestpointEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first TestpointSettingChanged subscription equal to the handler; other events'
    /// helpers and any later duplicates are left in place.
    /// </summary>
    public void remove_TestpointSettingChanged(IDDriveTestpointEvents_TestpointSettingChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDDriveTestpointEvents_SinkHelper iDDriveTestpointEvents_SinkHelper;
                    do
                    {
                        iDDriveTestpointEvents_SinkHelper = (IDDriveTestpointEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Null guard first, so a helper with no handler for this event is skipped
                        // without calling Equals on null.
                        if (iDDriveTestpointEvents_SinkHelper.m_TestpointSettingChangedDelegate != null && ((global::System.Delegate)iDDriveTestpointEvents_SinkHelper.m_TestpointSettingChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDDriveTestpointEvents_SinkHelper.m_dwCookie);
                            // Example: handlers on two different events, this one removed first;
                            // count is 2, so the connection point survives until the other handler
                            // is also removed.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Casts immediately, so a container that does not implement IConnectionPointContainer fails
    /// here with InvalidCastException; the connection point itself is looked up later.
    /// </summary>
    public IDDriveTestpointEvents_EventProvider(object container)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer)container;
    }

    /// <summary>
    /// Explicit interface events forward to the public accessors, so subscribing with += through
    /// IDDriveTestpointEvents_Event and calling add_ directly behave the same.
    /// </summary>
    event IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler IDDriveTestpointEvents_Event.ReadDriveTPSettingChanged
    {
        add { this.add_ReadDriveTPSettingChanged(value); }
        remove { this.remove_ReadDriveTPSettingChanged(value); }
    }

    event IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler IDDriveTestpointEvents_Event.ReadTestpointValueChanged
    {
        add { this.add_ReadTestpointValueChanged(value); }
        remove { this.remove_ReadTestpointValueChanged(value); }
    }

    event IDDriveTestpointEvents_TestpointSettingChangedEventHandler IDDriveTestpointEvents_Event.TestpointSettingChanged
    {
        add { this.add_TestpointSettingChanged(value); }
        remove { this.remove_TestpointSettingChanged(value); }
    }

    /// <summary>
    /// Unadvises every remaining helper of every event, releases the connection point and resets
    /// the provider; afterwards a new add starts again from Init.
    /// </summary>
    private void Cleanup()
    {
        lock (this)
        {
            // Returns early when nothing is subscribed, so calling Cleanup, or Dispose, a second
            // time does nothing.
            if (this.m_ConnectionPoint == null)
                return;
            // Helpers are unadvised in subscription order with their stored cookies, regardless of
            // which event each one serves.
            foreach (IDDriveTestpointEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            if (Marshal.IsComObject(this.m_ConnectionPoint))
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
            // The list is dropped rather than cleared, matching the state that remove leaves after
            // the last handler goes.
            this.m_ConnectionPoint = null;
            this.m_aEventSinkHelpers = null;
        }
    }

    /// <summary>
    /// Public teardown: unadvises all sinks at once instead of removing handlers one by one.
    /// </summary>
    public void Dispose()
    {
        this.Cleanup();
        // Tells the garbage collector not to run a finalizer for this instance, since Cleanup has
        // already done the teardown.
        GC.SuppressFinalize(this);
    }
}
/// <summary>
/// ClassInterfaceType.None exposes no generated class interface, so COM sees the helper only
/// through IDReadAccelerationEvents; FHidden marks the type hidden in type-library browsers.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
[TypeLibType(TypeLibTypeFlags.FHidden)]
public sealed class IDReadAccelerationEvents_SinkHelper : IDReadAccelerationEvents
{
    /// <summary>
    /// Set by add_ValueChanged only; helpers created for ValueChanged2 leave it null.
    /// </summary>
    public IDReadAccelerationEvents_ValueChangedEventHandler m_ValueChangedDelegate;

    /// <summary>
    /// Set by add_ValueChanged2 only; helpers created for ValueChanged leave it null.
    /// </summary>
    public IDReadAccelerationEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;

    /// <summary>
    /// Cookie returned by Advise for this helper; the provider passes it to Unadvise.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Called by the event source through the connection point; forwards X to the handler when this
    /// helper was created for ValueChanged and does nothing otherwise.
    /// </summary>
    public void ValueChanged(int X)
    {
        if (m_ValueChangedDelegate != null)
        {
            m_ValueChangedDelegate(X);
        }
    }

    /// <summary>
    /// Forwards both values in the order received; a helper created for ValueChanged ignores this
    /// call.
    /// </summary>
    public void ValueChanged2(int X, int Y)
    {
        if (m_ValueChanged2Delegate != null)
        {
            m_ValueChanged2Delegate(X, Y);
        }
    }

    /// <summary>
    /// Internal constructor: only code in this assembly, such as the provider's add accessors,
    /// creates helpers.
    /// </summary>
    internal IDReadAccelerationEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_ValueChangedDelegate = null;
        m_ValueChanged2Delegate = null;
    }
}
internal sealed partial class IDReadAccelerationEvents_EventProvider : IDReadAccelerationEvents_Event, IDisposable
{
    /// <summary>
    /// Container from the constructor; read only by Init when the acceleration provider first needs
    /// its connection point.
    /// </summary>
    private IConnectionPointContainer m_ConnectionPointContainer;

    /// <summary>
    /// Helpers for both ValueChanged and ValueChanged2 share this one list, so teardown waits until
    /// handlers of both events are gone.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;

    /// <summary>
    /// Shared by both acceleration events; null until the first add and after the last remove or
    /// Cleanup.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Same lookup as the other providers' Init, using this provider's own 16-byte interface id;
    /// called under the lock when m_ConnectionPoint is null.
    /// </summary>
    private void Init()
    {
        IConnectionPoint connectionPoint = null;
        Guid eventsGuid = new Guid(new byte[] { 237, 87, 125, 76, 182, 94, 122, 70, 140, 224, 207, 137, 255, 66, 37, 7 });
        // If the lookup throws, both fields stay null and the exception reaches the caller of the
        // add accessor after the lock is released.
        m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
        m_ConnectionPoint = connectionPoint;
        m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Adds a ValueChanged handler: lazy Init, a new helper advised on the shared connection point,
    /// then cookie and delegate stored and the helper appended.
    /// </summary>
    public void add_ValueChanged(IDReadAccelerationEvents_ValueChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDReadAccelerationEvents_SinkHelper iDReadAccelerationEvents_SinkHelper = new IDReadAccelerationEvents_SinkHelper();
            int pdwCookie = 0;
            // The cookie comes back from Advise; until the delegate is set on the next lines,
            // events reaching this helper are skipped by its null check.
            m_ConnectionPoint.Advise(iDReadAccelerationEvents_SinkHelper, out pdwCookie);
            iDReadAccelerationEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDReadAccelerationEvents_SinkHelper.m_ValueChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDReadAccelerationEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first ValueChanged helper whose delegate equals the handler. Example: [A
    /// (ValueChanged2), B (ValueChanged h)] with h passed in: index 0 fails the field check, index
    /// 1 matches, B is unadvised, and A keeps the connection point.
    /// </summary>
    public void remove_ValueChanged(IDReadAccelerationEvents_ValueChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDReadAccelerationEvents_SinkHelper iDReadAccelerationEvents_SinkHelper;
                    do
                    {
                        iDReadAccelerationEvents_SinkHelper = (IDReadAccelerationEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // A ValueChanged2 helper fails the null test here, so one handler
                        // registered on both events is removed from each event separately.
                        if (iDReadAccelerationEvents_SinkHelper.m_ValueChangedDelegate != null && ((global::System.Delegate)iDReadAccelerationEvents_SinkHelper.m_ValueChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDReadAccelerationEvents_SinkHelper.m_dwCookie);
                            // Releases only when this removal emptied the list, counted across
                            // both events.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a ValueChanged2 handler the same way; it receives both integers passed by the source.
    /// </summary>
    public void add_ValueChanged2(IDReadAccelerationEvents_ValueChanged2EventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDReadAccelerationEvents_SinkHelper iDReadAccelerationEvents_SinkHelper = new IDReadAccelerationEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDReadAccelerationEvents_SinkHelper, out pdwCookie);
            iDReadAccelerationEvents_SinkHelper.m_dwCookie = pdwCookie;
            // Only m_ValueChanged2Delegate is set, so this helper ignores ValueChanged calls.
            iDReadAccelerationEvents_SinkHelper.m_ValueChanged2Delegate = value;
            m_aEventSinkHelpers.Add(iDReadAccelerationEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first ValueChanged2 helper whose delegate equals the handler, releasing the
    /// connection point if no helper of either event remains.
    /// </summary>
    public void remove_ValueChanged2(IDReadAccelerationEvents_ValueChanged2EventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDReadAccelerationEvents_SinkHelper iDReadAccelerationEvents_SinkHelper;
                    do
                    {
                        iDReadAccelerationEvents_SinkHelper = (IDReadAccelerationEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Compares only the ValueChanged2 field; ValueChanged helpers never match
                        // here.
                        if (iDReadAccelerationEvents_SinkHelper.m_ValueChanged2Delegate != null && ((global::System.Delegate)iDReadAccelerationEvents_SinkHelper.m_ValueChanged2Delegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDReadAccelerationEvents_SinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                // After this, the next add of either event calls Init and looks
                                // the connection point up again.
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Stores the container; a container without IConnectionPointContainer fails here with
    /// InvalidCastException.
    /// </summary>
    public IDReadAccelerationEvents_EventProvider(object container)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer)container;
    }

    /// <summary>
    /// Forwards interface subscriptions to the public accessors so both routes share the same
    /// locking and helper list.
    /// </summary>
    event IDReadAccelerationEvents_ValueChangedEventHandler IDReadAccelerationEvents_Event.ValueChanged
    {
        add { this.add_ValueChanged(value); }
        remove { this.remove_ValueChanged(value); }
    }

    event IDReadAccelerationEvents_ValueChanged2EventHandler IDReadAccelerationEvents_Event.ValueChanged2
    {
        add { this.add_ValueChanged2(value); }
        remove { this.remove_ValueChanged2(value); }
    }

    /// <summary>
    /// Unadvises all remaining helpers of both events, releases the connection point and resets the
    /// fields; a no-op when nothing is subscribed.
    /// </summary>
    private void Cleanup()
    {
        lock (this)
        {
            if (this.m_ConnectionPoint == null)
                return;
            // Each cookie is unadvised once; the list is then dropped, so a repeated Cleanup
            // cannot unadvise the same cookie twice.
            foreach (IDReadAccelerationEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            if (Marshal.IsComObject(this.m_ConnectionPoint))
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
            this.m_ConnectionPoint = null;
            this.m_aEventSinkHelpers = null;
        }
    }

    /// <summary>
    /// Unsubscribes everything at once; repeated calls are harmless because Cleanup returns early
    /// once reset.
    /// </summary>
    public void Dispose()
    {
        this.Cleanup();
        GC.SuppressFinalize(this);
    }
}
/// <summary>
/// Sink for the tool-management events interface; each helper holds at most one non-null delegate,
/// chosen by the add accessor that created it.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
[TypeLibType(TypeLibTypeFlags.FHidden)]
public sealed class IDToolManagementEvents_SinkHelper : IDToolManagementEvents
{
    /// <summary>
    /// The seven delegate fields below map one to one onto the seven interface methods; the
    /// provider sets exactly one of them per helper.
    /// </summary>
    public IDToolManagementEvents_ToolLoadedEventHandler m_ToolLoadedDelegate;

    public IDToolManagementEvents_ToolUnLoadedEventHandler m_ToolUnLoadedDelegate;

    public IDToolManagementEvents_MagazinDataChangedEventHandler m_MagazinDataChangedDelegate;

    public IDToolManagementEvents_SpindleCorrectionChangedEventHandler m_SpindleCorrectionChangedDelegate;

    public IDToolManagementEvents_SpindleCorrectionWrittenEventHandler m_SpindleCorrectionWrittenDelegate;

    public IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler m_SpindleDynToolCorrWrittenDelegate;

    public IDToolManagementEvents_ToolStatusChangedEventHandler m_ToolStatusChangedDelegate;

    /// <summary>
    /// Cookie from Advise, used by remove and Cleanup to unadvise exactly this helper.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Forwards D and M unchanged when this helper was created for ToolLoaded; otherwise the call
    /// does nothing.
    /// </summary>
    public void ToolLoaded(int D, int M)
    {
        if (m_ToolLoadedDelegate != null)
        {
            m_ToolLoadedDelegate(D, M);
        }
    }

    /// <summary>
    /// Same forwarding for ToolUnLoaded, with the same two integer arguments.
    /// </summary>
    public void ToolUnLoaded(int D, int M)
    {
        if (m_ToolUnLoadedDelegate != null)
        {
            m_ToolUnLoadedDelegate(D, M);
        }
    }

    /// <summary>
    /// Both arguments arrive as object and are handed on as received; the helper does not inspect
    /// their runtime types.
    /// </summary>
    public void MagazinDataChanged(object data1, object data2)
    {
        if (m_MagazinDataChangedDelegate != null)
        {
            m_MagazinDataChangedDelegate(data1, data2);
        }
    }

    /// <summary>
    /// Passes both object arguments through when this helper serves SpindleCorrectionChanged.
    /// </summary>
    public void SpindleCorrectionChanged(object data1, object data2)
    {
        if (m_SpindleCorrectionChangedDelegate != null)
        {
            m_SpindleCorrectionChangedDelegate(data1, data2);
        }
    }

    /// <summary>
    /// The status arrives as a 16-bit short and is passed on with the spindle number.
    /// </summary>
    public void SpindleCorrectionWritten(int spindle, short status)
    {
        if (m_SpindleCorrectionWrittenDelegate != null)
        {
            m_SpindleCorrectionWrittenDelegate(spindle, status);
        }
    }

    /// <summary>
    /// Same signature as SpindleCorrectionWritten but routed to its own delegate field, so handlers
    /// of the two events stay separate.
    /// </summary>
    public void SpindleDynToolCorrWritten(int spindle, short status)
    {
        if (m_SpindleDynToolCorrWrittenDelegate != null)
        {
            m_SpindleDynToolCorrWrittenDelegate(spindle, status);
        }
    }

    /// <summary>
    /// Forwards the integer id and the short status to the ToolStatusChanged handler, if this
    /// helper has one.
    /// </summary>
    public void ToolStatusChanged(int CCD, short toolStatus)
    {
        if (m_ToolStatusChangedDelegate != null)
        {
            m_ToolStatusChangedDelegate(CCD, toolStatus);
        }
    }

    /// <summary>
    /// Starts with no cookie and no handlers; the provider's add accessor fills in one delegate and
    /// the cookie.
    /// </summary>
    internal IDToolManagementEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_ToolLoadedDelegate = null;
        m_ToolUnLoadedDelegate = null;
        m_MagazinDataChangedDelegate = null;
        m_SpindleCorrectionChangedDelegate = null;
        m_SpindleCorrectionWrittenDelegate = null;
        m_SpindleDynToolCorrWrittenDelegate = null;
        m_ToolStatusChangedDelegate = null;
    }
}
internal sealed partial class IDToolManagementEvents_EventProvider : IDToolManagementEvents_Event, IDisposable
{
    /// <summary>
    /// Container given to the constructor; Init queries it once per initialization cycle.
    /// </summary>
    private IConnectionPointContainer m_ConnectionPointContainer;

    /// <summary>
    /// Shared by all seven tool-management events; teardown happens only when handlers of all of
    /// them are gone.
    /// </summary>
    private ArrayList m_aEventSinkHelpers;

    /// <summary>
    /// One connection point serves all seven events; each subscription is a separate Advise on it.
    /// </summary>
    private IConnectionPoint m_ConnectionPoint;

    /// <summary>
    /// Finds this provider's connection point by its 16-byte interface id and creates an empty
    /// list; reached only from the add accessors under the lock.
    /// </summary>
    private void Init()
    {
        IConnectionPoint connectionPoint = null;
        Guid eventsGuid = new Guid(new byte[] { 110, 116, 100, 42, 97, 139, 84, 67, 133, 21, 204, 116, 192, 0, 189, 110 });
        m_ConnectionPointContainer.FindConnectionPoint(ref eventsGuid, out connectionPoint);
        m_ConnectionPoint = connectionPoint;
        m_aEventSinkHelpers = new ArrayList();
    }

    /// <summary>
    /// Adds a ToolLoaded handler: lazy Init, a new helper advised on the shared connection point,
    /// cookie and delegate recorded, helper appended.
    /// </summary>
    public void add_ToolLoaded(IDToolManagementEvents_ToolLoadedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_ToolLoadedDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first ToolLoaded helper whose delegate equals the handler. Example: [A
    /// (ToolLoaded h), B (ToolUnLoaded)] with h: count 2, index 0 matches, A is unadvised, and B
    /// keeps the connection point.
    /// </summary>
    public void remove_ToolLoaded(IDToolManagementEvents_ToolLoadedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Only the ToolLoaded field is compared; helpers for the other six events
                        // have it null and are skipped.
                        if (iDToolManagementEvents_SinkHelper.m_ToolLoadedDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_ToolLoadedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            // Release happens only when the list had a single entry before this
                            // removal.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a ToolUnLoaded handler; the steps match add_ToolLoaded except for the delegate field
    /// that is filled.
    /// </summary>
    public void add_ToolUnLoaded(IDToolManagementEvents_ToolUnLoadedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_ToolUnLoadedDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first ToolUnLoaded helper equal to the handler; leaves the list unchanged when
    /// none matches.
    /// </summary>
    public void remove_ToolUnLoaded(IDToolManagementEvents_ToolUnLoadedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (iDToolManagementEvents_SinkHelper.m_ToolUnLoadedDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_ToolUnLoadedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            // Example: [A (ToolUnLoaded h)] and h removed: count 1, so the
                            // connection point is released and the next add calls Init.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a MagazinDataChanged handler; its helper will receive the two object arguments.
    /// </summary>
    public void add_MagazinDataChanged(IDToolManagementEvents_MagazinDataChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_MagazinDataChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes one MagazinDataChanged subscription by delegate equality, stopping at the first
    /// match.
    /// </summary>
    public void remove_MagazinDataChanged(IDToolManagementEvents_MagazinDataChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (iDToolManagementEvents_SinkHelper.m_MagazinDataChangedDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_MagazinDataChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            // Teardown is decided by the total helper count across all seven
                            // events, read before RemoveAt.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a SpindleCorrectionChanged handler on the shared connection point.
    /// </summary>
    public void add_SpindleCorrectionChanged(IDToolManagementEvents_SpindleCorrectionChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_SpindleCorrectionChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first SpindleCorrectionChanged helper whose delegate equals the handler.
    /// </summary>
    public void remove_SpindleCorrectionChanged(IDToolManagementEvents_SpindleCorrectionChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Delegate.Equals matches any delegate with the same target and method,
                        // not only the exact instance that was added.
                        if (iDToolManagementEvents_SinkHelper.m_SpindleCorrectionChangedDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_SpindleCorrectionChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a SpindleCorrectionWritten handler; its helper receives the spindle number and the
    /// short status.
    /// </summary>
    public void add_SpindleCorrectionWritten(IDToolManagementEvents_SpindleCorrectionWrittenEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_SpindleCorrectionWrittenDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes one SpindleCorrectionWritten subscription, releasing the connection point if it was
    /// the last helper of any event.
    /// </summary>
    public void remove_SpindleCorrectionWritten(IDToolManagementEvents_SpindleCorrectionWrittenEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // A handler added to SpindleDynToolCorrWritten is not matched here, even
                        // though the two events share a signature.
                        if (iDToolManagementEvents_SinkHelper.m_SpindleCorrectionWrittenDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_SpindleCorrectionWrittenDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a SpindleDynToolCorrWritten handler, kept in its own delegate field apart from
    /// SpindleCorrectionWritten.
    /// </summary>
    public void add_SpindleDynToolCorrWritten(IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_SpindleDynToolCorrWrittenDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first SpindleDynToolCorrWritten helper equal to the handler.
    /// </summary>
    public void remove_SpindleDynToolCorrWritten(IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (iDToolManagementEvents_SinkHelper.m_SpindleDynToolCorrWrittenDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_SpindleDynToolCorrWrittenDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            // Example: three helpers of different events, this one removed: count
                            // is 3, so the connection point stays for the other two.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Adds a ToolStatusChanged handler; it receives the integer id and the short status.
    /// </summary>
    public void add_ToolStatusChanged(IDToolManagementEvents_ToolStatusChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_ConnectionPoint == null)
            {
                Init();
            }
            IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper = new IDToolManagementEvents_SinkHelper();
            int pdwCookie = 0;
            m_ConnectionPoint.Advise(iDToolManagementEvents_SinkHelper, out pdwCookie);
            iDToolManagementEvents_SinkHelper.m_dwCookie = pdwCookie;
            iDToolManagementEvents_SinkHelper.m_ToolStatusChangedDelegate = value;
            m_aEventSinkHelpers.Add(iDToolManagementEvents_SinkHelper);
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Removes the first ToolStatusChanged helper whose delegate equals the handler; a null handler
    /// never matches.
    /// </summary>
    public void remove_ToolStatusChanged(IDToolManagementEvents_ToolStatusChangedEventHandler value)
    {
        global::System.Threading.Monitor.Enter(this);
        try
        {
            if (m_aEventSinkHelpers != null)
            {
                int count = m_aEventSinkHelpers.Count;
                int index = 0;
                if (0 < count)
                {
                    IDToolManagementEvents_SinkHelper iDToolManagementEvents_SinkHelper;
                    do
                    {
                        iDToolManagementEvents_SinkHelper = (IDToolManagementEvents_SinkHelper)m_aEventSinkHelpers[index];
                        if (iDToolManagementEvents_SinkHelper.m_ToolStatusChangedDelegate != null && ((global::System.Delegate)iDToolManagementEvents_SinkHelper.m_ToolStatusChangedDelegate).Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(iDToolManagementEvents_SinkHelper.m_dwCookie);
                            // Only when the list is now empty are the connection point released
                            // and both fields reset.
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                    while (index < count);
                }
            }
        }
        finally
        {
            global::System.Threading.Monitor.Exit(this);
        }
    }

    /// <summary>
    /// Stores the container after casting it; the connection point lookup waits for the first add.
    /// </summary>
    public IDToolManagementEvents_EventProvider(object container)
    {
        m_ConnectionPointContainer = (IConnectionPointContainer)container;
    }

    /// <summary>
    /// Each explicit interface event forwards to its public accessor pair, so subscribing via
    /// IDToolManagementEvents_Event goes through the same lock and list.
    /// </summary>
    event IDToolManagementEvents_ToolLoadedEventHandler IDToolManagementEvents_Event.ToolLoaded
    {
        add { this.add_ToolLoaded(value); }
        remove { this.remove_ToolLoaded(value); }
    }

    event IDToolManagementEvents_ToolUnLoadedEventHandler IDToolManagementEvents_Event.ToolUnLoaded
    {
        add { this.add_ToolUnLoaded(value); }
        remove { this.remove_ToolUnLoaded(value); }
    }

    event IDToolManagementEvents_MagazinDataChangedEventHandler IDToolManagementEvents_Event.MagazinDataChanged
    {
        add { this.add_MagazinDataChanged(value); }
        remove { this.remove_MagazinDataChanged(value); }
    }

    event IDToolManagementEvents_SpindleCorrectionChangedEventHandler IDToolManagementEvents_Event.SpindleCorrectionChanged
    {
        add { this.add_SpindleCorrectionChanged(value); }
        remove { this.remove_SpindleCorrectionChanged(value); }
    }

    event IDToolManagementEvents_SpindleCorrectionWrittenEventHandler IDToolManagementEvents_Event.SpindleCorrectionWritten
    {
        add { this.add_SpindleCorrectionWritten(value); }
        remove { this.remove_SpindleCorrectionWritten(value); }
    }

    event IDToolManagementEvents_SpindleDynToolCorrWrittenEventHandler IDToolManagementEvents_Event.SpindleDynToolCorrWritten
    {
        add { this.add_SpindleDynToolCorrWritten(value); }
        remove { this.remove_SpindleDynToolCorrWritten(value); }
    }

    event IDToolManagementEvents_ToolStatusChangedEventHandler IDToolManagementEvents_Event.ToolStatusChanged
    {
        add { this.add_ToolStatusChanged(value); }
        remove { this.remove_ToolStatusChanged(value); }
    }

    /// <summary>
    /// Unadvises every remaining helper across all seven events, releases the connection point and
    /// resets the fields; returns at once if already reset.
    /// </summary>
    private void Cleanup()
    {
        lock (this)
        {
            if (this.m_ConnectionPoint == null)
                return;
            // Uses each helper's stored cookie; a helper for any event is unadvised the same way.
            foreach (IDToolManagementEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
            if (Marshal.IsComObject(this.m_ConnectionPoint))
                Marshal.ReleaseComObject(this.m_ConnectionPoint);
            this.m_ConnectionPoint = null;
            this.m_aEventSinkHelpers = null;
        }
    }

    /// <summary>
    /// Tears down all tool-management subscriptions; a second call returns early inside Cleanup.
    /// </summary>
    public void Dispose()
    {
        this.Cleanup();
        GC.SuppressFinalize(this);
    }
}
/// <summary>
/// Sink for the run-time system errors interface, whose single event is ValueChanged; COM sees it
/// only through that interface.
/// </summary>
[ClassInterface(ClassInterfaceType.None)]
[TypeLibType(TypeLibTypeFlags.FHidden)]
public sealed class IDRunTimeSystemErrorsEvents_SinkHelper : IDRunTimeSystemErrorsEvents
{
    /// <summary>
    /// Holds the handler for the one event; null until a subscriber sets it.
    /// </summary>
    public IDRunTimeSystemErrorsEvents_ValueChangedEventHandler m_ValueChangedDelegate;

    /// <summary>
    /// Cookie from Advise, kept for the matching Unadvise call.
    /// </summary>
    public int m_dwCookie;

    /// <summary>
    /// Forwards the error value to the handler when one is set; with no handler the call is
    /// ignored.
    /// </summary>
    public void ValueChanged(int Error)
    {
        if (m_ValueChangedDelegate != null)
        {
            m_ValueChangedDelegate(Error);
        }
    }

    /// <summary>
    /// Starts with a zero cookie and no handler, both filled in after Advise succeeds.
    /// </summary>
    internal IDRunTimeSystemErrorsEvents_SinkHelper()
    {
        m_dwCookie = 0;
        m_ValueChangedDelegate = null;
    }
}
}
