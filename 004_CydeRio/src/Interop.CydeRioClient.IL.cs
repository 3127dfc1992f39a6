/*
 * Bridges .NET event handlers to COM connection points for five read-event interfaces, with one
 * provider class for each interface. Each provider holds its connection point container only
 * through a weak reference. On the first handler added, it finds the connection point for its
 * event interface ID and starts a list of sink helpers. Every added handler gets its own sink,
 * advised separately, and the cookie from Advise is kept on that sink so remove and Cleanup can
 * unadvise it. Add, remove and Cleanup all lock on the provider itself. Removing the last sink, or
 * calling Cleanup, releases the connection point, so a later add starts again with Init.
 */
namespace CydeRio
{
    using System;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    internal sealed partial class IDReadEquivalentAddressEvents_EventProvider : IDReadEquivalentAddressEvents_Event, IDisposable
    {
        /// <summary>
        /// One sink helper per added handler, in the order they were added. Null until Init runs,
        /// and null again after the last handler is removed or Cleanup runs.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null also serves as the not-initialized flag: add calls Init whenever it is null, and
        /// Cleanup returns early on null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Weak, so the provider does not keep the COM container alive on its own; the container is
        /// only read back through Target when Init runs.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// The cast throws InvalidCastException here, at construction, if the object does not
        /// implement IConnectionPointContainer, before any handler is added.
        /// </summary>
        public IDReadEquivalentAddressEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Called only from add, under the provider lock. Looks up the connection point for this
        /// event interface on the container and starts a fresh, empty sink list.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of the outgoing event interface; FindConnectionPoint uses it to pick
            // the matching connection point on the container.
            Guid riid = new Guid(new byte[] { 0xfc, 0x85, 0x63, 0x51, 0x77, 90, 0x7f, 0x42, 130, 160, 0xcc, 0xbc, 0x7a, 0x1c, 0xb3, 0xdd });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Each add creates and advises a separate sink, so adding the same delegate twice gives
        /// two sinks and two calls for each event; each remove takes away only the first matching
        /// sink.
        /// </summary>
        public event IDReadEquivalentAddressEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    // Monitor.Enter with lockTaken lets the finally block call Exit only when the
                    // lock was actually acquired, even if Enter itself is interrupted.
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    // True on the first add, and again after the last handler was removed or
                    // Cleanup ran, so the connection point is looked up afresh each time.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDReadEquivalentAddressEvents_SinkHelper phSink = new IDReadEquivalentAddressEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise runs before the sink is stored. If it throws, the sink never enters
                    // the list and there is nothing to undo; the finally block still releases the
                    // lock.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    // A callback arriving between Advise and this assignment finds a null delegate
                    // in the sink, which then ignores it.
                    phSink.m_ValueChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    // Null when no handler was ever added, or after the last removal or Cleanup;
                    // in that case remove does nothing and the connection point is not touched.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is read before RemoveAt, so it holds the size before removal. The
                        // loop breaks straight after a removal, so it never indexes past the
                        // shortened list.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadEquivalentAddressEvents_SinkHelper helper = (IDReadEquivalentAddressEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Delegate.Equals compares target and method, so a newly built
                            // delegate for the same handler still matches. If no sink matches,
                            // nothing is removed or unadvised.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The cookie saved at add tells the connection point which of its
                                // advises to cancel.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count is the size before removal, so a value of 1 means the list
                                // is now empty. For example, with two handlers count is 2 and the
                                // connection point stays; removing the remaining one later gives
                                // count 1, which releases it and resets both fields so the next
                                // add runs Init again.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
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
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Unadvises every remaining sink and then releases the connection point. The null check
        /// makes a repeat call, or a call when no handler was ever added, do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadEquivalentAddressEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // ReleaseComObject throws ArgumentException for an object that is not a COM
                // object, so it is called only after IsComObject confirms one.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs Cleanup, then tells the runtime to skip finalization for this provider.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    internal sealed partial class IDReadPlcVarListEvents_EventProvider : IDReadPlcVarListEvents_Event, IDisposable
    {
        /// <summary>
        /// Sinks in add order. Index order matters only to remove, which unadvises the first sink
        /// whose delegate matches.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Held from the first add until the last remove or Cleanup; it is released through Marshal
        /// rather than left to the garbage collector.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Stores the container weakly; no COM call is made until the first handler is added.
        /// </summary>
        public IDReadPlcVarListEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Runs lazily from the add accessor. Assigning a new list here discards nothing, because
        /// the list is only null whenever the connection point is null.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID passed to FindConnectionPoint to select this provider's event
            // interface.
            Guid riid = new Guid(new byte[] { 0xe7, 13, 0x2b, 0xe7, 0x23, 0x4c, 0xfe, 0x41, 0x8a, 170, 0x1a, 0xc6, 0x9f, 0x92, 2, 0xea });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        public event IDReadPlcVarListEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    // The same monitor guards remove and Cleanup, so a sink cannot be added while
                    // the list is being cleared or replaced.
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDReadPlcVarListEvents_SinkHelper phSink = new IDReadPlcVarListEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The connection point hands back a cookie for this one sink; that cookie is
                    // the only handle remove and Cleanup have for cancelling it.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    // The handler is stored after Advise, so the sink forwards nothing until this
                    // line runs.
                    phSink.m_ValueChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    // Skips removal entirely when the provider has no sinks, for example before
                    // the first add or after Dispose.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadPlcVarListEvents_SinkHelper helper = (IDReadPlcVarListEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Null delegates are skipped before Equals is called, so a sink
                            // without a handler never matches.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                // The sink is removed from the list before Unadvise; if Unadvise
                                // throws, the sink is already gone from the list while the lock is
                                // still released in finally.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Only the removal of the last sink releases the connection point;
                                // earlier removals leave it shared by the remaining sinks.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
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
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Same teardown as the final remove, applied to every sink at once.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Every sink still in the list is unadvised with its own cookie before the
                // connection point itself is released.
                foreach (IDReadPlcVarListEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Releases all advises and the connection point, then suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    internal sealed partial class IDReadProgramTreeEvents_EventProvider : IDReadProgramTreeEvents_Event, IDisposable
    {
        /// <summary>
        /// List of sinks, one per handler; it and the connection point are set together in Init and
        /// cleared together.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Weak reference to the container passed to the constructor.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;

        public IDReadProgramTreeEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Finds the connection point once for each run of subscriptions; it is called again only
        /// after the previous connection point was released.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of the event interface whose connection point this provider uses.
            Guid riid = new Guid(new byte[] { 0xd8, 0xb9, 0xf8, 0xc0, 0x41, 5, 0x26, 0x4a, 190, 0xc6, 0xc0, 0xff, 0xe6, 0xcb, 0x8b, 0x39 });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Handlers receive a single string argument, forwarded unchanged by the sink helper.
        /// </summary>
        public event IDReadProgramTreeEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        // Lazy lookup keeps the constructor free of COM calls until a handler is
                        // actually added.
                        this.Init();
                    }
                    IDReadProgramTreeEvents_SinkHelper phSink = new IDReadProgramTreeEvents_SinkHelper();
                    int pdwCookie = 0;
                    // One Advise per handler: N handlers mean N independent callbacks from the
                    // source for each event.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    phSink.m_ValueChangedDelegate = value;
                    // Stored only after Advise succeeds, so the list holds exactly the sinks that
                    // have a live cookie.
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadProgramTreeEvents_SinkHelper helper = (IDReadProgramTreeEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Matches on delegate equality rather than reference identity, so the
                            // caller need not keep the exact delegate instance it passed to add.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // With one sink left, count is 1 and the connection point is
                                // released; with three sinks, count is 3 and the two others stay
                                // advised.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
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
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Takes the provider lock, so it waits for any add or remove already in progress.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // Nothing to undo when no handler was added or everything was already released.
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadProgramTreeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Public teardown for callers that no longer want any events from this provider.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    internal sealed partial class IDReadSingleMachineparamEvents_EventProvider : IDReadSingleMachineparamEvents_Event, IDisposable
    {
        /// <summary>
        /// Sink list, null while no connection point is held.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Only captures the container; Init later reads it back through the weak reference.
        /// </summary>
        public IDReadSingleMachineparamEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Resolves the connection point under the lock held by the add accessor and resets the
        /// sink list.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID of this provider's event interface, used only in the
            // FindConnectionPoint call below.
            Guid riid = new Guid(new byte[] { 0xfc, 0xb7, 0xa7, 0x95, 0x71, 0x53, 0x62, 0x42, 0xba, 0xe2, 0x9a, 0xd4, 30, 0x8a, 0xc9, 0x13 });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Handlers receive a single string argument from the source.
        /// </summary>
        public event IDReadSingleMachineparamEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    // After a full removal both fields are null, so this check sends the next add
                    // through Init again.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDReadSingleMachineparamEvents_SinkHelper phSink = new IDReadSingleMachineparamEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise registers the sink with the source, and the source calls it back
                    // through the event interface.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    phSink.m_ValueChangedDelegate = value;
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadSingleMachineparamEvents_SinkHelper helper = (IDReadSingleMachineparamEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // The first sink holding an equal delegate is the one removed; later
                            // duplicates stay advised.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // count was taken before RemoveAt, so 1 means this was the last
                                // sink.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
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
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }

        /// <summary>
        /// Unadvises all sinks and releases the connection point under the provider lock.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadSingleMachineparamEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Releases the runtime wrapper's reference only when the connection point is a COM
                // object.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup followed by suppressing finalization.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }

    internal sealed partial class IDReadSolicitedInputEvents_EventProvider : IDReadSolicitedInputEvents_Event, IDisposable
    {
        /// <summary>
        /// Sinks for added handlers; null outside the span between Init and the final removal or
        /// Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        private System.WeakReference m_wkConnectionPointContainer;

        /// <summary>
        /// Only the weak reference is set here; the connection point is found on first
        /// subscription.
        /// </summary>
        public IDReadSolicitedInputEvents_EventProvider(object pConnectionPointContainer)
        {
            this.m_wkConnectionPointContainer = new System.WeakReference((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) pConnectionPointContainer, false);
        }

        /// <summary>
        /// Lazy initialization called from add while the provider lock is held.
        /// </summary>
        private void Init()
        {
            object connectionPointContainer = this.m_wkConnectionPointContainer.Target;
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // Interface ID that identifies this event interface's connection point on the
            // container.
            Guid riid = new Guid(new byte[] { 10, 0xf6, 0x59, 0x43, 40, 0x36, 0x3c, 0x47, 0x9b, 0xf7, 0xbf, 0x5c, 14, 0xf9, 0x36, 0xb7 });
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer) connectionPointContainer).FindConnectionPoint(ref riid, out pCP);
            this.m_ConnectionPoint = pCP;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// Handlers receive two short values, forwarded unchanged by the sink.
        /// </summary>
        public event IDReadSolicitedInputEvents_ValueChangedEventHandler ValueChanged
        {
            add
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDReadSolicitedInputEvents_SinkHelper phSink = new IDReadSolicitedInputEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The cookie returned here is written to the sink right after, before the sink
                    // is listed.
                    this.m_ConnectionPoint.Advise(phSink, out pdwCookie);
                    phSink.m_dwCookie = pdwCookie;
                    phSink.m_ValueChangedDelegate = value;
                    // Listing the sink makes it visible to remove and Cleanup, which unadvise by
                    // its cookie.
                    this.m_aEventSinkHelpers.Add(phSink);
                }
                finally
                {
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
            remove
            {
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(this, ref lockTaken);
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            IDReadSolicitedInputEvents_SinkHelper helper = (IDReadSolicitedInputEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // A handler never added, or already removed, matches no sink, so this
                            // remove does nothing.
                            if ((helper.m_ValueChangedDelegate != null) && helper.m_ValueChangedDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                // Releasing on the last removal means a later add looks up the
                                // connection point again through Init.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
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
                    if (lockTaken)
                    {
                        System.Threading.Monitor.Exit(this);
                    }
                }
            }
        }

        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Iterates the list without removing from it; the whole list is dropped afterward.
                foreach (IDReadSolicitedInputEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs Cleanup, then suppresses finalization.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
