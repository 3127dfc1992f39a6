/*
 * Bridges COM connection-point events to .NET delegates for several event interfaces. Each event
 * provider wraps a container object and, on the first subscription, asks it for the connection
 * point of one outgoing interface. Each subscription then gets a fresh sink helper, which is
 * advised on that connection point, and its cookie is kept in a shared list. COM callbacks land on
 * the sink helper's methods, which forward them to the one delegate stored in that helper.
 * Removing a handler unadvises its helper and releases the connection point once the list is
 * empty, while Dispose unadvises all helpers left, all under a lock on the provider itself.
 */
using System;

namespace FXServer {


    internal sealed partial class IDHomeStatusEvents_EventProvider : IDHomeStatusEvents_Event, System.IDisposable
    {
        /// <summary>
        /// The container passed to the constructor is the only source of connection points, and it
        /// is kept for the provider's whole life so Init can run again after the connection point
        /// has been released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per subscription, whatever the event. It is null before the first
        /// add and again after the last remove or Cleanup, and its count decides when the
        /// connection point is released.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected: the add methods test it to decide whether Init must run, and
        /// remove and Cleanup set it back to null after releasing it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and starts an empty helper list. It is only reached from
        /// the add methods, with the lock held and the connection point null, so it runs once per
        /// connect cycle; if the lookup throws, neither field is assigned and the next add tries
        /// again.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The sixteen bytes form the identifier of the outgoing interface the container is
            // asked for; it has to match the source interface the sink helper implements, or the
            // helpers would not receive these callbacks.
            System.Guid tmp = new System.Guid(new Byte[]	{
                                                  121,
                                                  155,
                                                  254,
                                                  233,
                                                  169,
                                                  193,
                                                  112,
                                                  76,
                                                  140,
                                                  69,
                                                  200,
                                                  243,
                                                  67,
                                                  128,
                                                  11,
                                                  29});
            // The ComTypes declaration of FindConnectionPoint returns no HRESULT, so a container
            // without this connection point makes the call throw rather than hand back null.
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            // A new list per connect cycle, so helpers from an earlier cycle, already unadvised,
            // are never mixed with new ones.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Subscriptions are independent: a handler added twice gets two helpers and two cookies,
        /// so the COM source calls it twice per event until it is removed twice.
        /// </summary>
        public void add_ValueChanged(IDHomeStatusEvents_ValueChangedEventHandler _handler)
        {
            // Locks the provider itself, the same monitor Cleanup takes with lock(this), so add,
            // remove and Cleanup never interleave on the list or the connection point.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // The helper carries only this one delegate; its other delegate fields stay null,
                // so ReadOnceValue or Written callbacks that reach it do nothing.
                IDHomeStatusEvents_SinkHelper helper = new IDHomeStatusEvents_SinkHelper();
                int cookie = 0;
                // Advise registers the helper with the COM source and returns the cookie that
                // Unadvise needs later. If Advise throws, the helper never enters the list and the
                // finally block still releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValueChangedDelegate = _handler;
                // The list pairs each helper with its cookie so that remove and Cleanup can find
                // it, and keeps the helper reachable from managed code while it is advised.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes only the first helper whose delegate equals the handler; Delegate.Equals
        /// compares method and target, so a newly built delegate for the same method still matches.
        /// A handler never added, or a null list, leaves everything unchanged.
        /// </summary>
        public void remove_ValueChanged(IDHomeStatusEvents_ValueChangedEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    // cnt is the count before removal, so cnt == 1 below means the list has just
                    // become empty. Example: with one ValueChanged and one Written helper,
                    // removing Written sees cnt 2 and keeps the connection; removing ValueChanged
                    // afterwards sees cnt 1 and releases it.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDHomeStatusEvents_SinkHelper eventSinkHelper = ((IDHomeStatusEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Helpers subscribed for ReadOnceValue or Written have no ValueChanged
                        // delegate and are skipped, so removing one event's handler never detaches
                        // another event's helper.
                        if (((eventSinkHelper.m_ValueChangedDelegate != null) 
                                    && (eventSinkHelper.m_ValueChangedDelegate.Equals(_handler) == true)))
                        {
                            // The loop breaks right after this removal, so the shifted indexes and
                            // the stale cnt are never used again.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // Unadvise stops the COM source from calling this helper, using the
                            // cookie Advise returned in the matching add method.
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                // ReleaseComObject throws for an object that is not a runtime
                                // callable wrapper, hence the IsComObject test. Clearing both
                                // fields means the next add runs Init again and fetches a new
                                // connection point.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same subscribe sequence as add_ValueChanged, except that the new helper carries only the
        /// ReadOnceValue delegate; it shares the helper list and the connection point with the
        /// other two events.
        /// </summary>
        public void add_ReadOnceValue(IDHomeStatusEvents_ReadOnceValueEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                // A connection opened by any of the three add methods serves this one too, so Init
                // runs only when nothing at all is subscribed.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDHomeStatusEvents_SinkHelper helper = new IDHomeStatusEvents_SinkHelper();
                int cookie = 0;
                // Each helper is advised on its own, even when an equal handler is already
                // subscribed.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ReadOnceValueDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Finds the first helper holding an equal ReadOnceValue delegate; helpers for the other
        /// events are skipped by the null test, and no match means no change.
        /// </summary>
        public void remove_ReadOnceValue(IDHomeStatusEvents_ReadOnceValueEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDHomeStatusEvents_SinkHelper eventSinkHelper = ((IDHomeStatusEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ReadOnceValueDelegate != null) 
                                    && (eventSinkHelper.m_ReadOnceValueDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            // cnt counts helpers of all three events, so the connection is
                            // released only once the last subscription of any kind is removed.
                            if ((cnt == 1))
                            {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a Written handler through its own helper, following the same lock, lazy Init,
        /// Advise and store order as the other add methods.
        /// </summary>
        public void add_Written(IDHomeStatusEvents_WrittenEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDHomeStatusEvents_SinkHelper helper = new IDHomeStatusEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is set only after Advise has filled the cookie; until then the
                // helper's null check turns any Written callback into a no-op.
                helper.m_WrittenDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Mirrors the other remove methods, matching on the Written delegate only and taking down
        /// the connection when this was the last helper in the list.
        /// </summary>
        public void remove_Written(IDHomeStatusEvents_WrittenEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDHomeStatusEvents_SinkHelper eventSinkHelper = ((IDHomeStatusEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_WrittenDelegate != null) 
                                    && (eventSinkHelper.m_WrittenDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast queries the container for IConnectionPointContainer; a COM object without that
        /// interface throws InvalidCastException here, not at the first subscription. No connection
        /// is made until a handler is added.
        /// </summary>
        public IDHomeStatusEvents_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Explicit interface implementation: += and -= on an IDHomeStatusEvents_Event reference
        /// run these accessors, which route to the public add_ and remove_ methods.
        /// </summary>
        event IDHomeStatusEvents_ValueChangedEventHandler IDHomeStatusEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDHomeStatusEvents_ReadOnceValueEventHandler IDHomeStatusEvents_Event.ReadOnceValue
        {
            add { this.add_ReadOnceValue(value); }
            remove { this.remove_ReadOnceValue(value); }
        }

        event IDHomeStatusEvents_WrittenEventHandler IDHomeStatusEvents_Event.Written
        {
            add { this.add_Written(value); }
            remove { this.remove_Written(value); }
        }

        /// <summary>
        /// Unadvises every helper still in the list, whichever event it serves, then releases the
        /// connection point. It returns early when there is no connection, so calling it twice, or
        /// before any add, does nothing.
        /// </summary>
        private void Cleanup()
        {
            // lock(this) takes the same monitor the add and remove methods enter explicitly.
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // The loop only reads the list, which stays intact until it is set to null after
                // the connection point is released.
                foreach (IDHomeStatusEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends all subscriptions of this provider; a later add would start a new connect cycle
        /// through Init, since both fields are null. SuppressFinalize then tells the garbage
        /// collector not to run a finalizer for this object.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// FHidden marks the type as hidden in a type library, and ClassInterfaceType.None stops a
    /// class interface from being generated, so COM reaches the helper only through
    /// IDReadDriveAvailableEvents, the interface the connection point calls back on.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDReadDriveAvailableEvents_SinkHelper : IDReadDriveAvailableEvents
    {

        /// <summary>
        /// Set by the provider after Advise; it stays null until then, and the callback checks it.
        /// </summary>
        public IDReadDriveAvailableEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        /// <summary>
        /// Cookie returned by Advise; it is 0 until the provider stores it, and the provider hands
        /// it back to Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the COM source when the event fires. Both values are passed on unchanged as
        /// objects, and with no delegate set the call returns without doing anything.
        /// </summary>
        public void ValueChanged(object ParameterNumber, object ReadValue)
        {
            if ((this.m_ValueChangedDelegate != null))
            {
                this.m_ValueChangedDelegate(ParameterNumber, ReadValue);
            }
        }

        /// <summary>
        /// Internal, so only this assembly creates helpers; the provider fills the cookie and the
        /// delegate after construction.
        /// </summary>
        internal IDReadDriveAvailableEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadDriveAvailableEvents_EventProvider : IDReadDriveAvailableEvents_Event, System.IDisposable
    {

        /// <summary>
        /// Container given to the constructor, asked for the connection point by Init in each
        /// connect cycle.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// One helper per ValueChanged subscription; null whenever no connection is open.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null until the first add and again after the last remove or Cleanup.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Fetches the connection point for this provider's outgoing interface and starts an empty
        /// helper list; if FindConnectionPoint throws, neither field changes.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Identifier of the outgoing interface requested from the container; it must match the
            // interface IDReadDriveAvailableEvents_SinkHelper implements.
            System.Guid tmp = new System.Guid(new Byte[]	{
                                                  221,
                                                  127,
                                                  66,
                                                  38,
                                                  249,
                                                  147,
                                                  103,
                                                  64,
                                                  156,
                                                  145,
                                                  207,
                                                  159,
                                                  198,
                                                  180,
                                                  118,
                                                  6});
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        ///Add a Sink for this event
        ///</summary>
        ///<param name="_handler">EventHandler to add Sink</param>
        public void add_ValueChanged(IDReadDriveAvailableEvents_ValueChangedEventHandler _handler)
        {
            // Enters the provider's own monitor, which Cleanup shares through lock(this).
            System.Threading.Monitor.Enter(this);
            try
            {
                // Only the first subscription, or the first after a full release, opens a
                // connection.
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDReadDriveAvailableEvents_SinkHelper helper = new IDReadDriveAvailableEvents_SinkHelper();
                int cookie = 0;
                // A failing Advise throws before the helper is listed, and the finally block still
                // releases the lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValueChangedDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        ///Remove a Sink for this event
        ///</summary>
        ///<param name="_handler">EventHandler to remove from Sink</param>
        public void remove_ValueChanged(IDReadDriveAvailableEvents_ValueChangedEventHandler _handler)
        {
            // Same monitor as add and Cleanup, so the list cannot change during the scan.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    // Count taken before removal: cnt == 1 means the removed helper was the last
                    // one, and the connection is then released.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDReadDriveAvailableEvents_SinkHelper eventSinkHelper = ((IDReadDriveAvailableEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // Delegate.Equals matches on method and target; only the first matching
                        // helper is removed, so a handler added twice needs two removals.
                        if (((eventSinkHelper.m_ValueChangedDelegate != null) 
                                    && (eventSinkHelper.m_ValueChangedDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                // Release only applies to a runtime callable wrapper; nulling both
                                // fields lets a later add reconnect through Init.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Stores the container after a cast that throws InvalidCastException if it is not an
        /// IConnectionPointContainer; no COM calls are made until the first add.
        /// </summary>
        public IDReadDriveAvailableEvents_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Routes += and -= on the interface event to the public add and remove methods.
        /// </summary>
        event IDReadDriveAvailableEvents_ValueChangedEventHandler IDReadDriveAvailableEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every listed helper and releases the connection point; does nothing when no
        /// connection is open.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadDriveAvailableEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends all subscriptions and tells the garbage collector not to finalize this object; the
        /// provider can still reconnect on a later add.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// COM-visible only through IDDat3AffectedAxisEvents; one instance serves a single subscription
    /// and holds either the ValueChanged or the Written delegate, as set by the provider.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDDat3AffectedAxisEvents_SinkHelper : IDDat3AffectedAxisEvents
    {

        /// <summary>
        /// Set when the helper was created for a ValueChanged subscription; otherwise it stays
        /// null.
        /// </summary>
        public IDDat3AffectedAxisEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        /// <summary>
        /// Set when the helper was created for a Written subscription; otherwise it stays null.
        /// </summary>
        public IDDat3AffectedAxisEvents_WrittenEventHandler m_WrittenDelegate;

        /// <summary>
        /// Cookie from Advise, which the provider passes to Unadvise; 0 until assigned.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Every advised helper receives this callback, and only those holding a ValueChanged
        /// delegate forward it.
        /// </summary>
        public void ValueChanged(short pos)
        {
            if ((this.m_ValueChangedDelegate != null))
            {
                this.m_ValueChangedDelegate(pos);
            }
        }

        /// <summary>
        /// Forwards the axis value to the Written handler, or ignores the call when this helper was
        /// subscribed for ValueChanged.
        /// </summary>
        public void Written(short Axis)
        {
            if ((this.m_WrittenDelegate != null))
            {
                this.m_WrittenDelegate(Axis);
            }
        }

        /// <summary>
        /// Only the provider in this assembly creates helpers; both delegates start null until one
        /// is assigned.
        /// </summary>
        internal IDDat3AffectedAxisEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_WrittenDelegate = null;
        }
    }

    internal sealed partial class IDDat3AffectedAxisEvents_EventProvider : IDDat3AffectedAxisEvents_Event, System.IDisposable
    {

        /// <summary>
        /// Source of the connection point, kept for reconnecting after a full release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Helpers of both events share this list, and its total count controls the release.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null while nothing is subscribed.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Runs from an add method under the lock, when the connection point is null.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Identifies the outgoing interface this provider connects to; it must match
            // IDDat3AffectedAxisEvents.
            System.Guid tmp = new System.Guid(new Byte[]	{
                                                  90,
                                                  142,
                                                  202,
                                                  230,
                                                  199,
                                                  163,
                                                  106,
                                                  76,
                                                  165,
                                                  217,
                                                  221,
                                                  147,
                                                  148,
                                                  228,
                                                  78,
                                                  23});
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Subscribes a ValueChanged handler through a new helper; each call adds a separate
        /// advise.
        /// </summary>
        public void add_ValueChanged(IDDat3AffectedAxisEvents_ValueChangedEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDDat3AffectedAxisEvents_SinkHelper helper = new IDDat3AffectedAxisEvents_SinkHelper();
                int cookie = 0;
                // The cookie is written into the helper straight after Advise, before the helper
                // joins the list.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValueChangedDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper with an equal ValueChanged delegate; Written helpers are passed
        /// over.
        /// </summary>
        public void remove_ValueChanged(IDDat3AffectedAxisEvents_ValueChangedEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    // cnt includes Written helpers too. Example: two ValueChanged helpers and one
                    // Written give cnt 3, so removing a ValueChanged handler leaves the connection
                    // open.
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDDat3AffectedAxisEvents_SinkHelper eventSinkHelper = ((IDDat3AffectedAxisEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ValueChangedDelegate != null) 
                                    && (eventSinkHelper.m_ValueChangedDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a Written handler, opening the shared connection first if needed.
        /// </summary>
        public void add_Written(IDDat3AffectedAxisEvents_WrittenEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDDat3AffectedAxisEvents_SinkHelper helper = new IDDat3AffectedAxisEvents_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the Written slot is filled, so ValueChanged callbacks reaching this helper
                // are dropped by its null check.
                helper.m_WrittenDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Mirrors remove_ValueChanged, matching on the Written delegate instead.
        /// </summary>
        public void remove_Written(IDDat3AffectedAxisEvents_WrittenEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDDat3AffectedAxisEvents_SinkHelper eventSinkHelper = ((IDDat3AffectedAxisEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        // A null Written delegate marks a ValueChanged helper, which is never
                        // removed here.
                        if (((eventSinkHelper.m_WrittenDelegate != null) 
                                    && (eventSinkHelper.m_WrittenDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Casts the container to IConnectionPointContainer, throwing InvalidCastException if
        /// unsupported; connecting waits for the first add.
        /// </summary>
        public IDDat3AffectedAxisEvents_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Interface event accessors forward to the public methods, so both routes share the same
        /// lock and list.
        /// </summary>
        event IDDat3AffectedAxisEvents_ValueChangedEventHandler IDDat3AffectedAxisEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Same forwarding for the Written event.
        /// </summary>
        event IDDat3AffectedAxisEvents_WrittenEventHandler IDDat3AffectedAxisEvents_Event.Written
        {
            add { this.add_Written(value); }
            remove { this.remove_Written(value); }
        }

        /// <summary>
        /// Unadvises helpers of both events and releases the connection; an early return when no
        /// connection exists makes repeated calls harmless.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDat3AffectedAxisEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup followed by SuppressFinalize; a later add still reconnects.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Receives FeedOverride callbacks from COM through IDFeedOverrideEvents only, since no class
    /// interface is generated and the type is hidden in a type library.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDFeedOverrideEvents_SinkHelper : IDFeedOverrideEvents
    {

        /// <summary>
        /// Null until the provider stores the subscribed handler after Advise.
        /// </summary>
        public IDFeedOverrideEvents_ValueChangedEventHandler m_ValueChangedDelegate;

        /// <summary>
        /// Advise cookie; 0 until assigned, later passed to Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Passes both values to the handler unchanged, or does nothing while no delegate is set.
        /// </summary>
        public void ValueChanged(object ParameterNumber, object ReadValue)
        {
            if ((this.m_ValueChangedDelegate != null))
            {
                this.m_ValueChangedDelegate(ParameterNumber, ReadValue);
            }
        }

        /// <summary>
        /// Helpers are created only inside this assembly, by the provider's add method.
        /// </summary>
        internal IDFeedOverrideEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDFeedOverrideEvents_EventProvider : IDFeedOverrideEvents_Event, System.IDisposable
    {

        /// <summary>
        /// Container asked for the FeedOverride connection point on each connect cycle.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Null whenever no handler is subscribed; otherwise one helper per subscription.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Checked by add_ValueChanged to decide whether Init must run first.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Fetches the connection point and starts an empty helper list; a throwing lookup leaves
        /// both fields unchanged.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Identifier of the outgoing interface requested from the container; it must match
            // IDFeedOverrideEvents.
            System.Guid tmp = new System.Guid(new Byte[]	{
                                                  202,
                                                  186,
                                                  12,
                                                  210,
                                                  68,
                                                  144,
                                                  208,
                                                  74,
                                                  162,
                                                  97,
                                                  147,
                                                  90,
                                                  104,
                                                  162,
                                                  252,
                                                  111});
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Locks the provider, connects when needed, advises a new helper and records it; the
        /// finally block releases the lock even if Advise throws.
        /// </summary>
        public void add_ValueChanged(IDFeedOverrideEvents_ValueChangedEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDFeedOverrideEvents_SinkHelper helper = new IDFeedOverrideEvents_SinkHelper();
                int cookie = 0;
                // The cookie returned here is the only handle Unadvise accepts for this helper.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValueChangedDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Detaches the first helper with an equal delegate; with cnt 1 the list has just become
        /// empty, so the connection point is released and both fields are cleared.
        /// </summary>
        public void remove_ValueChanged(IDFeedOverrideEvents_ValueChangedEventHandler _handler)
        {
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDFeedOverrideEvents_SinkHelper eventSinkHelper = ((IDFeedOverrideEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ValueChangedDelegate != null) 
                                    && (eventSinkHelper.m_ValueChangedDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Casts the container and stores it; no connection point is fetched yet.
        /// </summary>
        public IDFeedOverrideEvents_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Maps += and -= on the interface event to the public methods.
        /// </summary>
        event IDFeedOverrideEvents_ValueChangedEventHandler IDFeedOverrideEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises each remaining helper, then releases and clears the connection; does nothing
        /// when nothing is connected.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDFeedOverrideEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Ends all subscriptions and suppresses finalization; the provider can still reconnect on
        /// a later add.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Hidden, class-interface-free sink that COM calls through IDReadDATEvents; one instance per
    /// subscription.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDReadDATEvents_SinkHelper : IDReadDATEvents
    {
        /// <summary>
        /// Handler for this subscription; null until assigned after Advise.
        /// </summary>
        public IDReadDATEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Advise cookie, kept for Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Forwards both values unchanged; when no delegate is set the callback does nothing.
        /// </summary>
        public void ValueChanged(object ParameterNumber, object ReadValue)
        {
            if ((this.m_ValueChangedDelegate != null))
            {
                this.m_ValueChangedDelegate(ParameterNumber, ReadValue);
            }
        }

        /// <summary>
        /// Creation is limited to this assembly; the provider fills both fields after Advise.
        /// </summary>
        internal IDReadDATEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadDATEvents_EventProvider : IDReadDATEvents_Event, System.IDisposable
    {
        /// <summary>
        /// Container used by Init to locate the connection point.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Helpers currently advised; null while disconnected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Open connection point, or null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Connects to the outgoing interface named below and starts an empty helper list.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Identifier of the outgoing interface requested from the container; it must match
            // IDReadDATEvents.
            System.Guid tmp = new System.Guid(new Byte[]	{
                                                  78,
                                                  104,
                                                  200,
                                                  210,
                                                  233,
                                                  157,
                                                  216,
                                                  71,
                                                  135,
                                                  165,
                                                  138,
                                                  180,
                                                  200,
                                                  143,
                                                  12,
                                                  18});
            m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        ///Add a Sink for this event
        ///</summary>
        ///<param name="_handler">EventHandler to add Sink</param>
        public void add_ValueChanged(IDReadDATEvents_ValueChangedEventHandler _handler)
        {
            // Shares the provider monitor with remove_ValueChanged and Cleanup.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_ConnectionPoint == null))
                {
                    this.Init();
                }
                IDReadDATEvents_SinkHelper helper = new IDReadDATEvents_SinkHelper();
                int cookie = 0;
                // If Advise throws, nothing is recorded and the lock is still released.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ValueChangedDelegate = _handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        ///Remove a Sink for this event
        ///</summary>
        ///<param name="_handler">EventHandler to remove from Sink</param>
        public void remove_ValueChanged(IDReadDATEvents_ValueChangedEventHandler _handler)
        {
            // Under the same monitor, removes and unadvises the first equal handler; the
            // connection is dropped when the list becomes empty.
            System.Threading.Monitor.Enter(this);
            try
            {
                if ((this.m_aEventSinkHelpers != null))
                {
                    int cnt = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    for (; (index < cnt); index++)
                    {
                        IDReadDATEvents_SinkHelper eventSinkHelper = ((IDReadDATEvents_SinkHelper)(this.m_aEventSinkHelpers[index]));
                        if (((eventSinkHelper.m_ValueChangedDelegate != null) 
                                    && (eventSinkHelper.m_ValueChangedDelegate.Equals(_handler) == true)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(eventSinkHelper.m_dwCookie);
                            if ((cnt == 1))
                            {
                                // ReleaseComObject is called only for a runtime callable wrapper;
                                // afterwards both fields are null and a later add reconnects.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally
            {
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Cast fails at construction for a container without IConnectionPointContainer.
        /// </summary>
        public IDReadDATEvents_EventProvider(Object container)
        {
            this.m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }

        /// <summary>
        /// Interface event accessors call the public methods.
        /// </summary>
        event IDReadDATEvents_ValueChangedEventHandler IDReadDATEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every listed helper and releases the connection; returns at once if none is
        /// open.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadDATEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup plus SuppressFinalize.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// COM calls this helper through IDRunTimeSystemFileEvents; each of its eleven callbacks
    /// forwards to its own delegate field and does nothing while that field is null.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDRunTimeSystemFileEvents_SinkHelper : IDRunTimeSystemFileEvents
    {
        /// <summary>
        /// One delegate slot per callback; a slot left null makes its callback a no-op.
        /// </summary>
        public IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler m_DownloadFileFinishedDelegate;
        public IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler m_UploadFileFinishedDelegate;
        public IDRunTimeSystemFileEvents_DirectoryEntryEventHandler m_DirectoryEntryDelegate;
        public IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler m_DirectoryCreatedDelegate;
        public IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler m_DirectoryRenamedDelegate;
        public IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler m_DirectoryDeletedDelegate;
        public IDRunTimeSystemFileEvents_FileRenamedEventHandler m_FileRenamedDelegate;
        public IDRunTimeSystemFileEvents_FileDeletedEventHandler m_FileDeletedDelegate;
        public IDRunTimeSystemFileEvents_DirectoryReadedEventHandler m_DirectoryReadedDelegate;
        public IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler m_SysFileMapEntryDelegate;
        public IDRunTimeSystemFileEvents_SysFileMapReadEventHandler m_SysFileMapReadDelegate;
        /// <summary>
        /// Cookie for Unadvise, 0 until set.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Passes the file handle and result code through to the download handler as received.
        /// </summary>
        public void DownloadFileFinished(int FileHandle, int Result)
        {
            if ((this.m_DownloadFileFinishedDelegate != null))
            {
                this.m_DownloadFileFinishedDelegate(FileHandle, Result);
            }
        }

        public void UploadFileFinished(int FileHandle, int Result)
        {
            if ((this.m_UploadFileFinishedDelegate != null))
            {
                this.m_UploadFileFinishedDelegate(FileHandle, Result);
            }
        }

        /// <summary>
        /// Forwards one directory entry's handle, name and isDir flag unchanged; isDir stays a
        /// short and is not converted to bool.
        /// </summary>
        public void DirectoryEntry(int DirHandle, string FileNameFat, short isDir)
        {
            if ((this.m_DirectoryEntryDelegate != null))
            {
                this.m_DirectoryEntryDelegate(DirHandle, FileNameFat, isDir);
            }
        }

        public void DirectoryCreated(int DirHandle, int Result)
        {
            if ((this.m_DirectoryCreatedDelegate != null))
            {
                this.m_DirectoryCreatedDelegate(DirHandle, Result);
            }
        }

        public void DirectoryRenamed(int DirHandle, int Result)
        {
            if ((this.m_DirectoryRenamedDelegate != null))
            {
                this.m_DirectoryRenamedDelegate(DirHandle, Result);
            }
        }

        public void DirectoryDeleted(int DirHandle, int Result)
        {
            if ((this.m_DirectoryDeletedDelegate != null))
            {
                this.m_DirectoryDeletedDelegate(DirHandle, Result);
            }
        }

        public void FileRenamed(int FileHandle, int Result)
        {
            if ((this.m_FileRenamedDelegate != null))
            {
                this.m_FileRenamedDelegate(FileHandle, Result);
            }
        }

        public void FileDeleted(int FileHandle, int Result)
        {
            if ((this.m_FileDeletedDelegate != null))
            {
                this.m_FileDeletedDelegate(FileHandle, Result);
            }
        }

        /// <summary>
        /// The result arrives as a short here, unlike the int results of the other callbacks, and
        /// is forwarded as received.
        /// </summary>
        public void DirectoryReaded(int DirHandle, short Result)
        {
            if ((this.m_DirectoryReadedDelegate != null))
            {
                this.m_DirectoryReadedDelegate(DirHandle, Result);
            }
        }

        /// <summary>
        /// Forwards the handle together with the data file name string.
        /// </summary>
        public void SysFileMapEntry(int FileHandle, string DataFileName)
        {
            if ((this.m_SysFileMapEntryDelegate != null))
            {
                this.m_SysFileMapEntryDelegate(FileHandle, DataFileName);
            }
        }

        public void SysFileMapRead(int FileHandle, int Result)
        {
            if ((this.m_SysFileMapReadDelegate != null))
            {
                this.m_SysFileMapReadDelegate(FileHandle, Result);
            }
        }

        /// <summary>
        /// Starts with a zero cookie and all eleven delegates null, so no callback does anything
        /// until a slot is assigned.
        /// </summary>
        internal IDRunTimeSystemFileEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_DownloadFileFinishedDelegate = null;
            this.m_UploadFileFinishedDelegate = null;
            this.m_DirectoryEntryDelegate = null;
            this.m_DirectoryCreatedDelegate = null;
            this.m_DirectoryRenamedDelegate = null;
            this.m_DirectoryDeletedDelegate = null;
            this.m_FileRenamedDelegate = null;
            this.m_FileDeletedDelegate = null;
            this.m_DirectoryReadedDelegate = null;
            this.m_SysFileMapEntryDelegate = null;
            this.m_SysFileMapReadDelegate = null;
        }
    }
}
