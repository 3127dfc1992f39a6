/*
 * Connects .NET delegates to COM connection-point events, one provider per event interface. Each
 * provider keeps a weak reference to the COM container. On the first subscription it finds the
 * connection point for one fixed interface id, then for every added handler creates a sink object,
 * advises it to get a cookie and keeps that sink in a list. The COM server calls the sink's
 * method, and the sink forwards the arguments to its stored delegate if one is set. Removing a
 * handler unadvises its sink; removing the last one, or Dispose, releases the connection point and
 * clears the state, so a later add reconnects through Init. All of a provider's subscription state
 * is guarded by a lock on the provider instance.
 */
namespace CydeRio {
    using System;
    using System.Runtime.InteropServices;
    
    
    internal sealed partial class IDBlockAHeadEvents_EventProvider : IDBlockAHeadEvents_Event, IDisposable {
        
        /// <summary>
        /// Holds the object passed to the constructor without keeping it alive; Init reads Target
        /// each time it has to look up the connection point again.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Sinks currently advised, one per added handler, in subscription order; null before the
        /// first add and again after the last remove or Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null means not connected: the add methods test it to decide whether to call Init, and
        /// Cleanup tests it to return early.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point for the interface id below and starts an empty sink list;
        /// both fields are assigned together, so they are null or non-null together.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Guid(byte[]) requires exactly 16 bytes; this id picks which outgoing interface of
            // the container is requested.
            System.Guid tmpIID = new System.Guid(new byte[] {114, 78, 84, 95, 17, 44, 112, 70, 137, 105, 95, 193, 91, 125, 211, 211});
            // Target yields the container only while it is still reachable from elsewhere, because
            // only a weak reference is kept.
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            // FindConnectionPoint reports a failing HRESULT by throwing COMException; then neither
            // field is assigned and the calling add method leaves through its finally.
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes one LineChanged handler: connects on first use, advises a new sink to obtain
        /// a cookie, then records cookie and handler on that sink and keeps it. Adding the same
        /// handler twice creates two sinks and two cookies, so it is called twice per event.
        /// </summary>
        public void add_LineChanged(IDBlockAHeadEvents_LineChangedEventHandler handler) {
            // Uses the same monitor as the lock(this) in Cleanup, so adds, removes and cleanup on
            // one provider never interleave.
            System.Threading.Monitor.Enter(this);
            try {
                // The first add, or the first add after the last handler was removed, connects
                // through Init.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDBlockAHeadEvents_SinkHelper tmpSink = new IDBlockAHeadEvents_SinkHelper();
                int tmpCookie;
                // Advise registers the sink with the server and returns the cookie for this
                // subscription; if it throws, the sink never reaches the list and nothing has to
                // be undone.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                // The cookie is kept on the sink because Unadvise needs it at removal or cleanup.
                tmpSink.m_dwCookie = tmpCookie;
                // Storing the handler on the same sink lets remove_LineChanged find the cookie by
                // handler.
                tmpSink.m_LineChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unsubscribes one LineChanged handler: scans sinks in subscription order and, for the
        /// first whose LineChanged delegate equals handler, drops it from the list and unadvises
        /// its cookie. An unknown handler, or a call before any add, changes nothing.
        /// </summary>
        public void remove_LineChanged(IDBlockAHeadEvents_LineChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means no connection was made yet or it has already been released.
                if ((this.m_aEventSinkHelpers != null)) {
                    // Size before removal; the loop breaks right after RemoveAt, so shifted
                    // indexes are never read.
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDBlockAHeadEvents_SinkHelper tmpSink = ((IDBlockAHeadEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // add_StatusChanged assigns only m_StatusChangedDelegate, so this test
                        // looks at line handlers; delegate Equals compares target and method, so a
                        // new delegate for the same method and object still matches.
                        if (((tmpSink.m_LineChangedDelegate != null) 
                                    && tmpSink.m_LineChangedDelegate.Equals(handler))) {
                            // The sink leaves the list before Unadvise runs, so Cleanup will not
                            // try this cookie again.
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // A count of 1 before removal means the list is now empty. Example:
                            // two handlers give count 2; removing the first keeps the connection,
                            // removing the second sees 1 and releases it.
                            if ((tmpCount <= 1)) {
                                // ReleaseComObject accepts only runtime callable wrappers, hence
                                // the IsComObject test; it drops this provider's reference to the
                                // connection point.
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Clearing both fields returns the provider to its starting state,
                                // so the next add calls Init again.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Only one matching sink goes per call; a handler added twice needs
                            // two removes.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Same steps as add_LineChanged, for a StatusChanged handler; sinks for both events share
        /// one connection point, one list and one cookie space.
        /// </summary>
        public void add_StatusChanged(IDBlockAHeadEvents_StatusChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDBlockAHeadEvents_SinkHelper tmpSink = new IDBlockAHeadEvents_SinkHelper();
                int tmpCookie;
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_StatusChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The last-sink test counts sinks of both events. Example: one line and one status handler
        /// give count 2, so removing the status handler leaves the connection point open for the
        /// line handler.
        /// </summary>
        public void remove_StatusChanged(IDBlockAHeadEvents_StatusChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDBlockAHeadEvents_SinkHelper tmpSink = ((IDBlockAHeadEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // add_LineChanged assigns only m_LineChangedDelegate, so this test looks
                        // at status handlers.
                        if (((tmpSink.m_StatusChangedDelegate != null) 
                                    && tmpSink.m_StatusChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Reached only when the removed sink was the sole one of either kind.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// No connection is made here, only a weak reference is stored; the cast throws
        /// InvalidCastException if container does not implement IConnectionPointContainer.
        /// </summary>
        public IDBlockAHeadEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Routes += and -= on IDBlockAHeadEvents_Event.LineChanged to the public add and remove
        /// methods above.
        /// </summary>
        event IDBlockAHeadEvents_LineChangedEventHandler IDBlockAHeadEvents_Event.LineChanged {
            add { this.add_LineChanged(value); }
            remove { this.remove_LineChanged(value); }
        }

        /// <summary>
        /// Routes += and -= on IDBlockAHeadEvents_Event.StatusChanged to the status add and remove
        /// methods.
        /// </summary>
        event IDBlockAHeadEvents_StatusChangedEventHandler IDBlockAHeadEvents_Event.StatusChanged {
            add { this.add_StatusChanged(value); }
            remove { this.remove_StatusChanged(value); }
        }

        /// <summary>
        /// Unadvises every remaining sink by its cookie, then releases the connection point and
        /// clears both fields, under the same monitor as add and remove. A second call finds
        /// m_ConnectionPoint null and returns, so repeated Dispose calls do nothing more.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                // Line and status sinks share this one list, so both kinds are disconnected here.
                foreach (IDBlockAHeadEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Dispose runs the clean-up: every sink is unadvised and the connection point released;
        /// finalization is then suppressed.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Object handed to the COM server by Advise; the server calls ValueChanged through
    /// IDReadOperatorMessageEvents and the call goes on to the one delegate the provider stored.
    /// ClassInterfaceType.None exposes only the implemented interface to COM.
    /// </summary>
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IDReadOperatorMessageEvents_SinkHelper : IDReadOperatorMessageEvents {
        
        /// <summary>
        /// Assigned by the provider right after Advise; the provider's remove method compares it
        /// with the handler to find this sink.
        /// </summary>
        public IDReadOperatorMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Cookie from Advise; passing it to Unadvise ends this sink's subscription.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Forwards the message to the handler; with no handler set the call does nothing, which
        /// covers a callback arriving between Advise and the provider assigning the delegate.
        /// </summary>
        public void ValueChanged(string statusMessage) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(statusMessage);
            }
        }
        
        /// <summary>
        /// Starts without cookie or handler; the provider fills both once Advise has returned.
        /// </summary>
        internal IDReadOperatorMessageEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadOperatorMessageEvents_EventProvider : IDReadOperatorMessageEvents_Event, IDisposable {
        
        /// <summary>
        /// Kept weakly so the provider alone does not hold the container; read only by Init.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// One sink per added ValueChanged handler; null while disconnected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Non-null exactly while the list is non-null; set by Init and cleared together with it.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Connects lazily: asks the container for the connection point of the interface id below
        /// and starts an empty sink list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // This id differs from those of the other providers, so each provider connects to a
            // different outgoing interface of the container.
            System.Guid tmpIID = new System.Guid(new byte[] {55, 74, 252, 251, 93, 164, 49, 71, 128, 72, 180, 13, 226, 113, 34, 147});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Adds one handler: connects if needed, advises a fresh sink, then stores cookie and
        /// handler on it and appends it to the list. Each add is its own subscription, even for a
        /// duplicate handler.
        /// </summary>
        public void add_ValueChanged(IDReadOperatorMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadOperatorMessageEvents_SinkHelper tmpSink = new IDReadOperatorMessageEvents_SinkHelper();
                int tmpCookie;
                // On failure Advise throws, the finally releases the lock, and the list is left as
                // it was.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first sink whose delegate equals handler and unadvises its cookie; when that
        /// was the last sink the connection point is released and the provider disconnects.
        /// </summary>
        public void remove_ValueChanged(IDReadOperatorMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    // Count before removal; safe because the loop stops right after the one
                    // RemoveAt.
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadOperatorMessageEvents_SinkHelper tmpSink = ((IDReadOperatorMessageEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Example: a single handler gives count 1, so removing it also
                            // releases the connection point and nulls both fields.
                            if ((tmpCount <= 1)) {
                                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Later duplicates of the same handler stay subscribed.
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The cast fails with InvalidCastException for an object without
        /// IConnectionPointContainer; connecting is left to the first add.
        /// </summary>
        public IDReadOperatorMessageEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Maps the interface event's add and remove accessors to the public methods.
        /// </summary>
        event IDReadOperatorMessageEvents_ValueChangedEventHandler IDReadOperatorMessageEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises all sinks and releases the connection point under the provider lock; returns
        /// at once when nothing is connected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadOperatorMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Drops all subscriptions through Cleanup; a later add still reconnects through Init while
        /// the weakly held container is alive.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Sink the server calls through IDReadCncErrorEvents; the provider creates one per handler and
    /// keeps its cookie here.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadCncErrorEvents_SinkHelper : IDReadCncErrorEvents {
        
        /// <summary>
        /// Handler this sink forwards to; also the key the provider's remove method matches on.
        /// </summary>
        public IDReadCncErrorEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Subscription cookie from Advise, needed by Unadvise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Passes error line, error number and text to the handler unchanged; their ranges and
        /// meaning come from the server.
        /// </summary>
        public void ValueChanged(short nErrorLine, short nErrorNumber, string message) {
            // A call arriving before the provider sets the delegate is dropped here.
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(nErrorLine, nErrorNumber, message);
            }
        }
        
        /// <summary>
        /// Zero cookie and no handler until the provider assigns them after Advise.
        /// </summary>
        internal IDReadCncErrorEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadCncErrorEvents_EventProvider : IDReadCncErrorEvents_Event, IDisposable {
        
        /// <summary>
        /// Weak link to the container, read again by Init whenever the provider reconnects.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Sinks in subscription order; null while disconnected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Connection point for the interface id in Init; null means disconnected.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Looks up the connection point and starts a new sink list, so the add method below can
        /// advise into it.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Interface id of the outgoing interface this provider subscribes to.
            System.Guid tmpIID = new System.Guid(new byte[] {105, 61, 37, 134, 153, 96, 253, 67, 178, 155, 114, 103, 92, 50, 149, 182});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Subscribes a handler through a new sink and cookie, connecting first if no connection
        /// point is held.
        /// </summary>
        public void add_ValueChanged(IDReadCncErrorEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadCncErrorEvents_SinkHelper tmpSink = new IDReadCncErrorEvents_SinkHelper();
                int tmpCookie;
                // Advise returns the cookie only after the server has accepted the sink.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unsubscribes the first sink whose handler equals the argument; the last removal also
        /// releases the connection point.
        /// </summary>
        public void remove_ValueChanged(IDReadCncErrorEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadCncErrorEvents_SinkHelper tmpSink = ((IDReadCncErrorEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Delegate Equals compares target and method, so an equivalent delegate
                        // built later still matches.
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // The list was reduced to empty, so the provider disconnects fully.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only the weak reference is made here; the connection is deferred to the first add.
        /// </summary>
        public IDReadCncErrorEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Explicit event accessors delegate to the public add and remove methods.
        /// </summary>
        event IDReadCncErrorEvents_ValueChangedEventHandler IDReadCncErrorEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Ends every remaining subscription and releases the connection point; a second call
        /// returns early.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadCncErrorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup first, then SuppressFinalize; the provider can still reconnect later through
        /// Init.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Sink advised to the server for IDReadPlcMessageEvents; ClassInterfaceType.None keeps the COM
    /// view to that interface.
    /// </summary>
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IDReadPlcMessageEvents_SinkHelper : IDReadPlcMessageEvents {
        
        /// <summary>
        /// Set by the provider after Advise; remove compares handlers against it.
        /// </summary>
        public IDReadPlcMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Cookie for Unadvise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Passes the line number, message number and text through unchanged, in the order the
        /// server gave them.
        /// </summary>
        public void ValueChanged(short nLineNumber, short nMsgNumer, string message) {
            // No handler set means the server's call is ignored.
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(nLineNumber, nMsgNumer, message);
            }
        }
        
        /// <summary>
        /// Cookie and handler start empty and are filled by the provider.
        /// </summary>
        internal IDReadPlcMessageEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadPlcMessageEvents_EventProvider : IDReadPlcMessageEvents_Event, IDisposable {
        
        /// <summary>
        /// Weakly held container; Init casts its Target back to IConnectionPointContainer.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Grows by one per add and shrinks by one per matching remove.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Shared by all sinks of this provider; released only when the last sink goes or on
        /// Cleanup.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Connects to the interface id below and resets the sink list to empty.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Guid(byte[]) needs 16 bytes.
            System.Guid tmpIID = new System.Guid(new byte[] {65, 216, 193, 82, 62, 94, 187, 79, 163, 176, 104, 115, 93, 204, 96, 166});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Advises a new sink for handler and records it; the first call connects through Init.
        /// </summary>
        public void add_ValueChanged(IDReadPlcMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadPlcMessageEvents_SinkHelper tmpSink = new IDReadPlcMessageEvents_SinkHelper();
                int tmpCookie;
                // If Advise throws, the lock is released by the finally and no sink is recorded.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unadvises and forgets the first sink for handler; disconnects when it was the last.
        /// </summary>
        public void remove_ValueChanged(IDReadPlcMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadPlcMessageEvents_SinkHelper tmpSink = ((IDReadPlcMessageEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        // Sinks are compared by delegate equality, not by reference to the sink.
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Example: three adds give count 3, so only the third matching remove
                            // reaches this release.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Throws InvalidCastException right here if container lacks IConnectionPointContainer.
        /// </summary>
        public IDReadPlcMessageEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Accessors of IDReadPlcMessageEvents_Event.ValueChanged forward to the public methods.
        /// </summary>
        event IDReadPlcMessageEvents_ValueChangedEventHandler IDReadPlcMessageEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every sink, releases the connection point and clears state; returns early when
        /// disconnected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadPlcMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Runs Cleanup, then suppresses finalization.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Sink for IDReadSystemMessageEvents; one instance per handler, carrying that handler and its
    /// cookie.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadSystemMessageEvents_SinkHelper : IDReadSystemMessageEvents {
        
        /// <summary>
        /// Handler set by the provider after Advise.
        /// </summary>
        public IDReadSystemMessageEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Advise cookie for Unadvise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Passes the message number and text through unchanged.
        /// </summary>
        public void ValueChanged(short nMessageNumber, string message) {
            // Calls arriving before a handler is set are dropped.
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(nMessageNumber, message);
            }
        }
        
        /// <summary>
        /// Starts without cookie or handler.
        /// </summary>
        internal IDReadSystemMessageEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadSystemMessageEvents_EventProvider : IDReadSystemMessageEvents_Event, IDisposable {
        
        /// <summary>
        /// Weak reference; Init reads Target when connecting.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Advised sinks; null when disconnected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null while disconnected, which is what add checks before calling Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point for the id below and starts the sink list empty.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Selects the outgoing interface this provider listens to.
            System.Guid tmpIID = new System.Guid(new byte[] {52, 81, 168, 157, 169, 45, 155, 65, 164, 220, 130, 197, 171, 137, 218, 226});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Connects if needed, advises a new sink, then records cookie and handler.
        /// </summary>
        public void add_ValueChanged(IDReadSystemMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadSystemMessageEvents_SinkHelper tmpSink = new IDReadSystemMessageEvents_SinkHelper();
                int tmpCookie;
                // The cookie is valid only for this connection point; it is passed back to
                // Unadvise on it later.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Drops the first sink matching handler; the last one also releases the connection point.
        /// </summary>
        public void remove_ValueChanged(IDReadSystemMessageEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadSystemMessageEvents_SinkHelper tmpSink = ((IDReadSystemMessageEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Count 1 before removal: the list is now empty, so disconnect.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Defers connecting to the first add; stores only the weak reference.
        /// </summary>
        public IDReadSystemMessageEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Forwards the interface event's accessors.
        /// </summary>
        event IDReadSystemMessageEvents_ValueChangedEventHandler IDReadSystemMessageEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises remaining sinks and releases the connection point; a second call returns
        /// early.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadSystemMessageEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup, then SuppressFinalize; a later add reconnects.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Sink for IDReadELSEvents; the server calls ValueChanged on it.
    /// </summary>
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    public sealed class IDReadELSEvents_SinkHelper : IDReadELSEvents {
        
        /// <summary>
        /// Handler compared by the provider's remove method.
        /// </summary>
        public IDReadELSEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Cookie from Advise.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Passes the handle, value and error code through unchanged.
        /// </summary>
        public void ValueChanged(short nHandle, double dValue, short nErrorcode) {
            // Without a handler the server's call has no effect.
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(nHandle, dValue, nErrorcode);
            }
        }
        
        /// <summary>
        /// Empty cookie and handler until the provider fills them.
        /// </summary>
        internal IDReadELSEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadELSEvents_EventProvider : IDReadELSEvents_Event, IDisposable {
        
        /// <summary>
        /// Weakly held container, read by Init.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// One entry per added handler.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null while disconnected.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Connects to the id below and starts an empty sink list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Interface id for this provider's outgoing interface.
            System.Guid tmpIID = new System.Guid(new byte[] {235, 88, 95, 50, 170, 209, 207, 67, 164, 100, 111, 107, 72, 252, 44, 151});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Advises a new sink for handler, connecting first if needed.
        /// </summary>
        public void add_ValueChanged(IDReadELSEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadELSEvents_SinkHelper tmpSink = new IDReadELSEvents_SinkHelper();
                int tmpCookie;
                // If this throws, the sink is not added.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unadvises the first matching sink and disconnects if it was the last.
        /// </summary>
        public void remove_ValueChanged(IDReadELSEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadELSEvents_SinkHelper tmpSink = ((IDReadELSEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Example: one handler left means count 1, so removing it releases the
                            // connection point.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Stores a weak reference only; the cast can throw InvalidCastException.
        /// </summary>
        public IDReadELSEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Explicit accessors forward to the public methods.
        /// </summary>
        event IDReadELSEvents_ValueChangedEventHandler IDReadELSEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Ends all subscriptions, releases the connection point; early return when disconnected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadELSEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup, then SuppressFinalize.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
    
    /// <summary>
    /// Sink for IDReadDriveErrorEvents, created by the provider for each handler.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class IDReadDriveErrorEvents_SinkHelper : IDReadDriveErrorEvents {
        
        /// <summary>
        /// Handler; the provider's remove method matches on it.
        /// </summary>
        public IDReadDriveErrorEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        
        /// <summary>
        /// Advise cookie.
        /// </summary>
        public int m_dwCookie;
        
        /// <summary>
        /// Both arguments arrive as object, so their runtime types depend on what the server sends;
        /// they are passed on without conversion.
        /// </summary>
        public void ValueChanged(object driveId, object alarmCode) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(driveId, alarmCode);
            }
        }
        
        /// <summary>
        /// Starts without cookie or handler.
        /// </summary>
        internal IDReadDriveErrorEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }
    
    internal sealed partial class IDReadDriveErrorEvents_EventProvider : IDReadDriveErrorEvents_Event, IDisposable {
        
        /// <summary>
        /// Weak container reference, used by Init.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        
        /// <summary>
        /// Sinks for the added handlers.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Null until the first add and after the last remove.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Finds the connection point for the id below and starts a fresh list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmpConnectionPoint = null;
            // Selects this provider's outgoing interface.
            System.Guid tmpIID = new System.Guid(new byte[] {182, 84, 56, 248, 185, 81, 86, 66, 180, 16, 143, 89, 255, 42, 33, 85});
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpCPC = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target));
            tmpCPC.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Connects on first use and advises one new sink per call.
        /// </summary>
        public void add_ValueChanged(IDReadDriveErrorEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadDriveErrorEvents_SinkHelper tmpSink = new IDReadDriveErrorEvents_SinkHelper();
                int tmpCookie;
                // A throw here leaves the list unchanged.
                this.m_ConnectionPoint.Advise(tmpSink, out tmpCookie);
                tmpSink.m_dwCookie = tmpCookie;
                tmpSink.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpSink);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Removes the first matching sink; the last removal disconnects.
        /// </summary>
        public void remove_ValueChanged(IDReadDriveErrorEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    for (int i = 0; (i < tmpCount); i++) {
                        IDReadDriveErrorEvents_SinkHelper tmpSink = ((IDReadDriveErrorEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                        if (((tmpSink.m_ValueChangedDelegate != null) 
                                    && tmpSink.m_ValueChangedDelegate.Equals(handler))) {
                            this.m_aEventSinkHelpers.RemoveAt(i);
                            this.m_ConnectionPoint.Unadvise(tmpSink.m_dwCookie);
                            // Only when the list is now empty.
                            if ((tmpCount <= 1)) {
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
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Only a weak reference is taken; no connection is made yet.
        /// </summary>
        public IDReadDriveErrorEvents_EventProvider(object container) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container)));
        }
        
        /// <summary>
        /// Accessors forward to the public methods.
        /// </summary>
        event IDReadDriveErrorEvents_ValueChangedEventHandler IDReadDriveErrorEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises all sinks, releases the connection point; safe to call when already
        /// disconnected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadDriveErrorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup, then SuppressFinalize; a later add reconnects through Init.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
