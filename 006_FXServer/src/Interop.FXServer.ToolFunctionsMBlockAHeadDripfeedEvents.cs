/*
 * Bridges COM connection-point events to .NET delegates. Each event provider wraps an object that
 * must implement IConnectionPointContainer and looks up one connection point when the first
 * handler is added. For each handler added it creates a new sink helper, advises that sink on the
 * point, stores the returned cookie in the helper and keeps the helper in a list that all events
 * of that provider share. The COM source then calls the sink's interface methods, and a sink
 * forwards each call to the matching delegate it holds, if that delegate is set. Removing a
 * handler unadvises the first matching sink; removing the only remaining one, or disposing,
 * releases the point, so a later add starts over.
 */
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;
    
    /// <summary>
    /// Handler signature for the ToolDataChanged callback. Both arguments arrive marshalled as
    /// IDispatch COM objects, and ComVisible(false) keeps this delegate type out of what COM sees.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDToolEvents_ToolDataChangedEventHandler([In, MarshalAs(UnmanagedType.IDispatch)] object pSender, [In, MarshalAs(UnmanagedType.IDispatch)] object PiNewTool);
    
    /// <summary>
    /// COM sink for the tool event interface. ClassInterfaceType.None means COM sees only the
    /// implemented IDToolEvents interface and no generated class interface, and FHidden hides the
    /// class in type-library browsers. Each callback forwards to its own delegate field when that
    /// field is set and does nothing otherwise, so a callback that arrives before a field is
    /// assigned is dropped rather than throwing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDToolEvents_SinkHelper : IDToolEvents
    {
        /// <summary>
        /// Public delegate slots, one per callback of the interface. Each starts null in the
        /// constructor and stays null until outside code assigns it, and the matching method checks
        /// for null before invoking.
        /// </summary>
        public IDToolEvents_ToolDataChangedEventHandler m_ToolDataChangedDelegate;
        public IDToolEvents_ToolDataWrittenEventHandler m_ToolDataWrittenDelegate;
        public IDToolEvents_DynamicToolDataWrittenEventHandler m_DynamicToolDataWrittenDelegate;
        public IDToolEvents_ToolManagerDataChangedEventHandler m_ToolManagerDataChangedDelegate;
        public IDToolEvents_ToolManagerToolWrittenEventHandler m_ToolManagerToolWrittenDelegate;
        
        /// <summary>
        /// Passes both IDispatch arguments to the handler unchanged. An exception thrown by the
        /// handler is not caught here.
        /// </summary>
        public void ToolDataChanged([In, MarshalAs(UnmanagedType.IDispatch)] object pSender, [In, MarshalAs(UnmanagedType.IDispatch)] object PiNewTool)
        {
            if (this.m_ToolDataChangedDelegate != null)
            {
                this.m_ToolDataChangedDelegate.Invoke(pSender, PiNewTool);
            }
        }

        /// <summary>
        /// The int and short arguments are passed through exactly as received; nothing is validated
        /// or converted on the way.
        /// </summary>
        public void ToolDataWritten([In] int lToolNum, [In] short hFXPmcHandle)
        {
            if (this.m_ToolDataWrittenDelegate != null)
            {
                this.m_ToolDataWrittenDelegate.Invoke(lToolNum, hFXPmcHandle);
            }
        }

        /// <summary>
        /// Same pattern as the other callbacks: the integer and short arguments are handed on only
        /// if a DynamicToolDataWritten delegate has been assigned.
        /// </summary>
        public void DynamicToolDataWritten([In] int cMemType, [In] short hFXPmcHandle)
        {
            if (this.m_DynamicToolDataWrittenDelegate != null)
            {
                this.m_DynamicToolDataWrittenDelegate.Invoke(cMemType, hFXPmcHandle);
            }
        }

        /// <summary>
        /// Forwards the sender and the second IDispatch argument as plain objects; the handler must
        /// cast them itself.
        /// </summary>
        public void ToolManagerDataChanged([In, MarshalAs(UnmanagedType.IDispatch)] object pSender, [In, MarshalAs(UnmanagedType.IDispatch)] object pToolManager)
        {
            if (this.m_ToolManagerDataChangedDelegate != null)
            {
                this.m_ToolManagerDataChangedDelegate.Invoke(pSender, pToolManager);
            }
        }

        /// <summary>
        /// Forwarding stops at the null check, so with no delegate assigned the COM call returns
        /// without doing anything.
        /// </summary>
        public void ToolManagerToolWritten([In] int lToolManagerNum, [In] short hFXPmcHandle)
        {
            if (this.m_ToolManagerToolWrittenDelegate != null)
            {
                this.m_ToolManagerToolWrittenDelegate.Invoke(lToolManagerNum, hFXPmcHandle);
            }
        }
        /// <summary>
        /// Internal, so only code in this assembly can create these sinks. Every delegate starts
        /// null, and the cookie stays 0 until Advise supplies a real one.
        /// </summary>
        internal IDToolEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ToolDataChangedDelegate = null;
            this.m_ToolDataWrittenDelegate = null;
            this.m_DynamicToolDataWrittenDelegate = null;
            this.m_ToolManagerDataChangedDelegate = null;
            this.m_ToolManagerToolWrittenDelegate = null;
        }

        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise for this sink. Unadvise needs it to detach
        /// exactly this sink, so it must not change after advising.
        /// </summary>
        public int m_dwCookie;
    }
    
    /// <summary>
    /// Handler signature for ToolManagerDataChanged. Both arguments are marshalled as IDispatch,
    /// and the delegate type is hidden from COM.
    /// </summary>
    [ComVisible(false)]
    public delegate void IDToolEvents_ToolManagerDataChangedEventHandler([In, MarshalAs(UnmanagedType.IDispatch)] object pSender, [In, MarshalAs(UnmanagedType.IDispatch)] object pToolManager);




    internal sealed partial class IDFunctionsMEvents_EventProvider : IDFunctionsMEvents_Event, IDisposable
    {
        
        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add, and null again after the last sink is removed or after
        /// Cleanup. Add accessors test it to decide whether Init must run first.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Set once by the constructor and never cleared, so Init can ask it for the connection
        /// point again after a release.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        // Methods
        public IDFunctionsMEvents_EventProvider(object pointContainer)
        {
            // The cast throws InvalidCastException at construction if the object is not an
            // IConnectionPointContainer. No connection is made yet; that waits for the first add.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pointContainer;
        }

        /// <summary>
        /// Detaches every sink still on the list and drops the connection point. Locking on this
        /// takes the same monitor that the add and remove accessors enter, so cleanup cannot
        /// interleave with a subscription change.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // Either nothing was ever advised or everything was already released, so there is
                // nothing to undo. This also makes repeated Cleanup or Dispose calls harmless.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each helper's own cookie detaches that one sink from the source.
                foreach (IDFunctionsMEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Only a runtime-callable wrapper has a COM reference to release. A managed object
                // that implements the interface directly is left alone.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Nulling both fields returns the provider to its initial state. A later add then
                // runs Init again, and remove finds no list and does nothing.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Public teardown. GC.SuppressFinalize tells the runtime that no finalization is needed
        /// once Cleanup has run.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Looks up the connection point for the event interface identified below and starts an
        /// empty sink list. Callers already hold the monitor and call this only while
        /// m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            // These sixteen bytes form the interface id that is passed to FindConnectionPoint to
            // select the outgoing event interface.
            Guid riid = new Guid(new byte[] { 
                0xc4, 0x95, 0x5c, 0xe3, 0xce, 0, 0x5b, 0x4c, 0xaf, 0x4d, 0xeb, 0x38, 0xdc, 0xac, 0xc7, 0xc0
             });
            // The field is written only after the lookup returns. If the call throws,
            // m_ConnectionPoint stays null, no list is created, and the exception leaves the add
            // accessor through its finally block.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            // Always a fresh list, because any earlier list was set to null together with the
            // previous point.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each add creates its own sink. Adding the same delegate twice therefore advises two
        /// sinks, and the handler runs twice per event until it is removed twice.
        /// </summary>
        public event IDFunctionsMEvents_MFunctionsChangedEventHandler MFunctionsChanged
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Lazy connection: the first subscriber, or the first one after everything was
                    // released, triggers the lookup.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDFunctionsMEvents_SinkHelper helper = new IDFunctionsMEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise registers the sink with the COM source and returns its cookie.
                    // GetObjectValue returns the same reference here because the helper is a
                    // class, not a boxed value.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The delegate is set after advising. A callback that lands in between finds
                    // the field null and is ignored by the sink.
                    helper.m_MFunctionsChangedDelegate = value;
                    // If Advise throws, this line is never reached, so an unadvised helper never
                    // enters the list. The finally block still exits the monitor.
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            // Scans the shared list for the first sink whose MFunctionsChanged delegate equals the
            // given one, and detaches only that sink. Example: with sinks A and B, removing A sees
            // lastIndex 1, drops A and keeps the point; removing B next sees lastIndex 0 and
            // releases everything.
            remove
            {
                Monitor.Enter(this);
                try
                {
                    // A null list means no handler is attached, either never added or already
                    // released, so removal is a no-op.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // Last index taken before removal; lastIndex <= 0 means this was the only sink.
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        // An empty list gives lastIndex -1, and the loop is skipped entirely.
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDFunctionsMEvents_SinkHelper helper = (IDFunctionsMEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Uses delegate equality, not reference identity, so a new
                                // delegate built from the same method and target still matches.
                                if ((helper.m_MFunctionsChangedDelegate != null) && helper.m_MFunctionsChangedDelegate.Equals(value))
                                {
                                    // The helper leaves the list first, then its saved cookie
                                    // detaches it from the source.
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    if (lastIndex <= 0)
                                    {
                                        // Same release steps as Cleanup. They leave the provider
                                        // ready for a fresh Init on the next add.
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    // Only the first match is removed; a duplicate subscription of
                                    // the same delegate stays attached.
                                    break;
                                }
                                // Reaching the last index without a match ends the scan and leaves
                                // the list and the point unchanged.
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }
    }
    
    

    /// <summary>
    /// Sink for the single-callback functions event interface. The provider's add accessor sets its
    /// one delegate right after Advise, and the callback forwards only when that delegate is set.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDFunctionsMEvents_SinkHelper : IDFunctionsMEvents
    {
        public IDFunctionsMEvents_MFunctionsChangedEventHandler m_MFunctionsChangedDelegate;

        /// <summary>
        /// Both arguments go to the handler untouched. A call that arrives before the delegate is
        /// assigned is silently dropped.
        /// </summary>
        public void MFunctionsChanged(object pSender, object pFunctions)
        {
            if (this.m_MFunctionsChangedDelegate != null)
            {
                this.m_MFunctionsChangedDelegate.Invoke(pSender, pFunctions);
            }
        }
        /// <summary>
        /// Internal constructor, so only the provider in this assembly creates these sinks. The
        /// cookie stays 0 until Advise returns.
        /// </summary>
        internal IDFunctionsMEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_MFunctionsChangedDelegate = null;
        }
        /// <summary>
        /// Cookie from Advise that Cleanup and the remove accessor pass to Unadvise for this sink.
        /// </summary>
        public int m_dwCookie;
    }
    







    internal sealed partial class IDBlockAHeadEvents_EventProvider : IDBlockAHeadEvents_Event, IDisposable
    {
        
        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// One connection point shared by all three events of this provider. It is null before the
        /// first add of any of them and after the last sink of any kind is gone.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Kept for the provider's lifetime, so Init can query it again after a release.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        // Methods
        public IDBlockAHeadEvents_EventProvider(object pointContainer)
        {
            // A wrong object type fails here with InvalidCastException; no advising happens until
            // an event handler is added.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pointContainer;
        }

        /// <summary>
        /// Unadvises sinks of all three events in one pass, since they share the list, then
        /// releases the point under the same monitor the accessors use.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // Already released or never connected, so a second call returns at once.
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDBlockAHeadEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Release is limited to COM wrappers; a managed implementation has no reference
                // count to drop.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                // Both fields go back to null together, which is the state that add and remove
                // test for.
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup does the work; SuppressFinalize marks the object as needing no finalization
        /// afterwards.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }


        /// <summary>
        /// Finds the connection point for this event interface and starts the shared sink list. It
        /// runs under the monitor, only when no point is held.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            // Raw bytes of the interface id passed to FindConnectionPoint.
            Guid riid = new Guid(new byte[] { 
                0x68, 0x3b, 0xb8, 0x7a, 0x1a, 0x4d, 0xef, 0x48, 0xb3, 0x6d, 0x89, 0x91, 0x7c, 0x91, 0xdf, 0xd8
             });
            // If this call throws, the field and list stay null, and a later add retries the
            // lookup.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// All three events of this provider share one connection point and one list. Each add
        /// advises a separate sink that is given only its own event's delegate, so the source can
        /// call every method of the interface on every advised sink.
        /// </summary>
        public event IDBlockAHeadEvents_LineChangedEventHandler LineChanged
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Whichever of the three events subscribes first performs the lookup for all
                    // of them.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDBlockAHeadEvents_SinkHelper helper = new IDBlockAHeadEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The returned cookie identifies this one sink, not the event, so every
                    // subscription has its own.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The delegate is assigned after Advise; the null check inside the sink covers
                    // any callback that arrives before then.
                    helper.m_LineChangedDelegate = value;
                    // The list is appended only after a successful Advise, so every entry has a
                    // valid cookie.
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // lastIndex is read before any removal, so lastIndex <= 0 means the
                        // list held only the sink being removed.
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDBlockAHeadEvents_SinkHelper helper = (IDBlockAHeadEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Only the LineChanged field is tested, so sinks added through
                                // LineChanged2 or StatusChanged are passed over.
                                if ((helper.m_LineChangedDelegate != null) && helper.m_LineChangedDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // lastIndex counts sinks of all three events. The point is
                                    // released only when no sink of any event remains; removing
                                    // the last LineChanged handler while a StatusChanged sink
                                    // exists keeps the connection.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                // No match by the last index leaves everything unchanged.
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same subscription scheme as LineChanged, with the handler stored in the sink's
        /// LineChanged2 field.
        /// </summary>
        public event IDBlockAHeadEvents_LineChanged2EventHandler LineChanged2
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    // Reuses the point if another event already connected; otherwise the lookup
                    // happens now.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDBlockAHeadEvents_SinkHelper helper = new IDBlockAHeadEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Advise can throw before any state changes except the lazy Init, and the
                    // finally block still releases the monitor.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // The delegate is set only after advising, as in the other add accessors.
                    helper.m_LineChanged2Delegate = value;
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // Read once before the loop. The loop breaks right after any RemoveAt, so
                        // the stale count is never used to index past the end.
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDBlockAHeadEvents_SinkHelper helper = (IDBlockAHeadEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Matches by delegate equality on the LineChanged2 field only;
                                // handlers of the other events are ignored.
                                if ((helper.m_LineChanged2Delegate != null) && helper.m_LineChanged2Delegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // True only if this was the one sink on the whole shared list.
                                    // Example: one LineChanged2 sink and nothing else gives
                                    // lastIndex 0, so the point is released.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                // Advances to the next helper; the index never passes lastIndex
                                // because of the check above.
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// StatusChanged follows the same pattern, with its handler held in the sink's
        /// StatusChanged field.
        /// </summary>
        public event IDBlockAHeadEvents_StatusChangedEventHandler StatusChanged
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDBlockAHeadEvents_SinkHelper helper = new IDBlockAHeadEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Cookie and sink are paired here; the cookie is written into the helper on
                    // the next line for later Unadvise.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_StatusChangedDelegate = value;
                    // Adding only after Advise keeps the list a record of sinks actually attached
                    // to the source.
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDBlockAHeadEvents_SinkHelper helper = (IDBlockAHeadEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Delegates that are equal by target and method match, so removing
                                // with a newly created delegate for the same handler works.
                                if ((helper.m_StatusChangedDelegate != null) && helper.m_StatusChangedDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Release happens only when the shared list held just this
                                    // sink, counting the other two events' sinks as well.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    // End of list without a match; nothing is detached.
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

    }
    

    




    internal sealed partial class IDDripfeedTransferEvents_EventProvider : IDDripfeedTransferEvents_Event, IDisposable
    {
        
        // Fields
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Shared by all four dripfeed events. It is null before any subscription and after the
        /// last sink or Cleanup.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Assigned once and reused whenever Init needs to look the point up again.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        // Methods
        public IDDripfeedTransferEvents_EventProvider(object pointContainer)
        {
            // Throws InvalidCastException immediately if the object lacks
            // IConnectionPointContainer; the actual connection is deferred.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) pointContainer;
        }

        /// <summary>
        /// Detaches every remaining sink, whichever of the four events it was added for, then
        /// releases the point, under the accessors' monitor.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // Early return makes Cleanup idempotent.
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDripfeedTransferEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Only a runtime-callable wrapper holds a COM reference to release.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                // Back to the initial state, so a later add reconnects through Init.
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Calls Cleanup, then tells the runtime that finalization is unnecessary.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
        /// <summary>
        /// Looks up the dripfeed event interface's connection point and creates the sink list. It
        /// runs under the monitor, and only while no point is held.
        /// </summary>
        private void Init()
        {
            IConnectionPoint point = null;
            // Interface id bytes handed to FindConnectionPoint.
            Guid riid = new Guid(new byte[] { 
                0x39, 150, 0xf6, 0xcf, 0x9e, 0x6c, 0x87, 0x4a, 0x8f, 0x4a, 0x89, 0x68, 0x48, 0xe5, 0xef, 0xc1
             });
            // A throwing lookup leaves the point null, so the next add tries again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out point);
            this.m_ConnectionPoint = point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// The four dripfeed events share one point and list. Each subscription advises its own
        /// sink, which carries only that event's delegate.
        /// </summary>
        public event IDDripfeedTransferEvents_ActivateStatusEventHandler ActivateStatus
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDDripfeedTransferEvents_SinkHelper helper = new IDDripfeedTransferEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Registers the new sink; the cookie is what later detaches it.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    // Set after Advise; the sink's null check drops callbacks that arrive earlier.
                    helper.m_ActivateStatusDelegate = value;
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // Last index read before removal; lastIndex <= 0 means this sink was the only
                        // one.
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDDripfeedTransferEvents_SinkHelper helper = (IDDripfeedTransferEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Only the ActivateStatus field is compared, so sinks of the other
                                // three events are skipped.
                                if ((helper.m_ActivateStatusDelegate != null) && helper.m_ActivateStatusDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // The point is released only when this was the single sink
                                    // across all four events.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same lazy-connect and per-subscription sink scheme, storing the handler in the
        /// DeactivateStatus field.
        /// </summary>
        public event IDDripfeedTransferEvents_DeactivateStatusEventHandler DeactivateStatus
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDDripfeedTransferEvents_SinkHelper helper = new IDDripfeedTransferEvents_SinkHelper();
                    int pdwCookie = 0;
                    // If Advise fails, the exception propagates and the helper is discarded
                    // without entering the list.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_DeactivateStatusDelegate = value;
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // Count is taken before removal; after a RemoveAt the loop exits at once,
                        // so the value is never used again.
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDDripfeedTransferEvents_SinkHelper helper = (IDDripfeedTransferEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Matching uses delegate equality on DeactivateStatus only.
                                if ((helper.m_DeactivateStatusDelegate != null) && helper.m_DeactivateStatusDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Example: one ActivateStatus sink and one DeactivateStatus
                                    // sink give lastIndex 1, so removing either keeps the point;
                                    // removing the survivor later sees 0 and releases it.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Handlers for TransferFinished get their own sink each, in the shared list.
        /// </summary>
        public event IDDripfeedTransferEvents_TransferFinishedEventHandler TransferFinished
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDDripfeedTransferEvents_SinkHelper helper = new IDDripfeedTransferEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The cookie returned here is unique to this sink and is stored before the
                    // handler is attached.
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_TransferFinishedDelegate = value;
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDDripfeedTransferEvents_SinkHelper helper = (IDDripfeedTransferEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // Tests only the TransferFinished field; entries for other events
                                // are left in place.
                                if ((helper.m_TransferFinishedDelegate != null) && helper.m_TransferFinishedDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Releases the connection only if no sink of any dripfeed
                                    // event is left.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// TransferStatus subscriptions follow the same scheme, with the handler kept in the
        /// TransferStatus field.
        /// </summary>
        public event IDDripfeedTransferEvents_TransferStatusEventHandler TransferStatus
        {
            add
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }
                    IDDripfeedTransferEvents_SinkHelper helper = new IDDripfeedTransferEvents_SinkHelper();
                    int pdwCookie = 0;
                    this.m_ConnectionPoint.Advise(RuntimeHelpers.GetObjectValue(helper), out pdwCookie);
                    helper.m_dwCookie = pdwCookie;
                    helper.m_TransferStatusDelegate = value;
                    // Stored after a successful Advise so that Cleanup can unadvise it by cookie.
                    this.m_aEventSinkHelpers.Add(RuntimeHelpers.GetObjectValue(helper));
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
            remove
            {
                Monitor.Enter(this);
                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int lastIndex = this.m_aEventSinkHelpers.Count - 1;
                        int index = 0;
                        if (index <= lastIndex)
                        {
                            while (true)
                            {
                                IDDripfeedTransferEvents_SinkHelper helper = (IDDripfeedTransferEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                                // First sink whose TransferStatus delegate equals the argument is
                                // the one removed; later duplicates remain.
                                if ((helper.m_TransferStatusDelegate != null) && helper.m_TransferStatusDelegate.Equals(value))
                                {
                                    this.m_aEventSinkHelpers.RemoveAt(index);
                                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                                    // Reaching zero across the whole shared list tears down the
                                    // point, as Cleanup does.
                                    if (lastIndex <= 0)
                                    {
                                        if (Marshal.IsComObject(this.m_ConnectionPoint))
                                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                        this.m_ConnectionPoint = null;
                                        this.m_aEventSinkHelpers = null;
                                    }
                                    break;
                                }
                                if (index == lastIndex)
                                {
                                    // Nothing matched; list and point stay as they were.
                                    break;
                                }
                                index++;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }
    }
    
    /// <summary>
    /// COM sink for the dripfeed event interface. COM sees only the interface, and the class is
    /// hidden in type libraries. A provider's add accessor sets one of its four delegate fields,
    /// and each callback forwards only through its own field, so the other three callbacks on that
    /// sink do nothing.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDDripfeedTransferEvents_SinkHelper : IDDripfeedTransferEvents
    {
        /// <summary>
        /// Null unless this sink was created by the ActivateStatus add accessor; the other three
        /// fields work the same way for their events.
        /// </summary>
        public IDDripfeedTransferEvents_ActivateStatusEventHandler m_ActivateStatusDelegate;
        public IDDripfeedTransferEvents_TransferStatusEventHandler m_TransferStatusDelegate;
        public IDDripfeedTransferEvents_TransferFinishedEventHandler m_TransferFinishedDelegate;
        public IDDripfeedTransferEvents_DeactivateStatusEventHandler m_DeactivateStatusDelegate;
        
        /// <summary>
        /// Both short arguments are passed through unchanged when an ActivateStatus handler is
        /// attached.
        /// </summary>
        public void ActivateStatus(short nActive, short nReason)
        {
            if (this.m_ActivateStatusDelegate != null)
            {
                this.m_ActivateStatusDelegate.Invoke(nActive, nReason);
            }
        }

        /// <summary>
        /// Forwards the single short argument only if this sink was created for DeactivateStatus.
        /// </summary>
        public void DeactivateStatus(short nActive)
        {
            if (this.m_DeactivateStatusDelegate != null)
            {
                this.m_DeactivateStatusDelegate.Invoke(nActive);
            }
        }

        /// <summary>
        /// A call on a sink created for another event finds this field null and returns.
        /// </summary>
        public void TransferFinished(short nReason)
        {
            if (this.m_TransferFinishedDelegate != null)
            {
                this.m_TransferFinishedDelegate.Invoke(nReason);
            }
        }

        /// <summary>
        /// Forwards the int and both short arguments in the order received, with no range checks.
        /// </summary>
        public void TransferStatus(int lBlkNum, short nLastBlock, short nNxtBlkClient)
        {
            if (this.m_TransferStatusDelegate != null)
            {
                this.m_TransferStatusDelegate.Invoke(lBlkNum, nLastBlock, nNxtBlkClient);
            }
        }
        /// <summary>
        /// Internal constructor; every delegate starts null and the cookie 0 until the provider
        /// advises the sink.
        /// </summary>
        internal IDDripfeedTransferEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ActivateStatusDelegate = null;
            this.m_TransferStatusDelegate = null;
            this.m_TransferFinishedDelegate = null;
            this.m_DeactivateStatusDelegate = null;
        }

        /// <summary>
        /// Cookie from Advise, used by Cleanup and the remove accessors to detach this particular
        /// sink.
        /// </summary>
        public int m_dwCookie;
    }
}
