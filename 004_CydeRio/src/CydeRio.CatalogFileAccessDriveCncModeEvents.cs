/*
 * Connects COM connection-point events to .NET delegates for several event interfaces, and
 * declares one COM-imported class with extern methods and events. Each event provider holds a weak
 * reference to a connection point container. On the first handler add, it looks up one connection
 * point by interface GUID and starts a list of sink helpers. Each added handler gets its own sink
 * helper, advised separately, and its cookie is kept so a remove can unadvise exactly that
 * connection. When the last sink is removed, or on Dispose, the connection point is released and
 * the state is reset, so a later add starts over; add, remove and cleanup all lock the provider
 * instance.
 */
namespace CydeRio {
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    internal sealed partial class IDCatalogEvents_EventProvider : IDCatalogEvents_Event, System.IDisposable {
        /// <summary>
        /// Weak reference to the object passed to the constructor. Init reads Target each time it
        /// runs, so this provider does not keep the container alive on its own.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Advised sink helpers, in the order they were added. It is null before the first add, and
        /// again after the last remove or Cleanup.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point found by Init. Null here is the "not initialized" state that every add
        /// method and Cleanup test.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point whose interface GUID is built from the byte array below,
        /// then starts an empty sink list. It is called under the provider lock only while
        /// m_ConnectionPoint is null, so it runs on the first add and again after a full release.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        19, 
                        134, 
                        214, 
                        192, 
                        67, 
                        187, 
                        88, 
                        65, 
                        183, 
                        141, 
                        134, 
                        132, 
                        232, 
                        242, 
                        152, 
                        19});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            // Once this is non-null, later adds skip Init and reuse the same connection point.
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call advises a new sink helper. Adding the same delegate twice makes two
        /// connections and two list entries, and each one needs its own remove call.
        /// </summary>
        public void add_DirectoryItem(IDCatalogEvents_DirectoryItemEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDCatalogEvents_SinkHelper newSinkHelper = new IDCatalogEvents_SinkHelper();
                int nCookie = 0;
                // Advise runs before the helper is added to the list, so if it throws, the list is
                // unchanged. The returned cookie names this one connection for Unadvise.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                // The cookie is kept on the helper so remove and Cleanup can unadvise exactly this
                // connection.
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_DirectoryItemDelegate = newDelegate;
                // The helper is listed only after Advise succeeded and the delegate is attached.
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Finds the first helper whose DirectoryItem delegate equals the argument; Delegate.Equals
        /// matches the same target and method, not only the same instance. That helper is removed
        /// and its cookie unadvised. A null list or no match changes nothing, and only one entry is
        /// removed per call.
        /// </summary>
        public void remove_DirectoryItem(IDCatalogEvents_DirectoryItemEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    // The count is read once before the loop. The loop ends with break right after
                    // RemoveAt, so indices never shift under it.
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDCatalogEvents_SinkHelper sinkHelper = ((IDCatalogEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_DirectoryItemDelegate != null
                                    && sinkHelper.m_DirectoryItemDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // eventSinkCount is the count before RemoveAt, so a value of 1 or less
                            // means the list is now empty. Example: with list [A], removing A sees
                            // count 1 and releases the connection point. With list [A,B,C],
                            // removing B stops at counter 1, runs RemoveAt(1), sees count 3 and
                            // keeps the connection.
                            if (eventSinkCount <= 1) {
                                // ReleaseComObject applies only to runtime callable wrappers,
                                // hence the IsComObject check first.
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // With both fields null, the next add goes through Init again, and
                                // the next remove returns without doing anything.
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Only records the container; no connection point is looked up until the first handler is
        /// added. The cast throws InvalidCastException if the object does not implement
        /// IConnectionPointContainer.
        /// </summary>
        public IDCatalogEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Subscribing through the IDCatalogEvents_Event interface routes to add_DirectoryItem and
        /// remove_DirectoryItem.
        /// </summary>
        event IDCatalogEvents_DirectoryItemEventHandler IDCatalogEvents_Event.DirectoryItem {
            add { this.add_DirectoryItem(value); }
            remove { this.remove_DirectoryItem(value); }
        }

        /// <summary>
        /// Unadvises each listed helper's cookie, releases the connection point and nulls both
        /// fields. It returns at once when nothing is initialized, so a second call does nothing.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDCatalogEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Drops all connections through Cleanup, then tells the runtime not to finalize this
        /// object. The provider can still accept handlers afterwards, because the next add calls
        /// Init again.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink object passed to Advise. The COM server calls ValueChanged on it, and it hands both
    /// arguments unchanged to its delegate. ClassInterfaceType.None exposes only the implemented
    /// event interface to COM, and FHidden hides the type from type library browsers.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadOffsetOnBlockEvents_SinkHelper : IDReadOffsetOnBlockEvents {
        /// <summary>
        /// Set by the provider after Advise returns; null until then.
        /// </summary>
        public IDReadOffsetOnBlockEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Cookie returned by IConnectionPoint.Advise; the provider passes it back to Unadvise.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// With no delegate set, the call simply returns, so an event that arrives before the
        /// provider attaches the delegate is dropped.
        /// </summary>
        public void ValueChanged(object vtArrayIndex, object vtArrayValues) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        /// <summary>
        /// Internal, so only this assembly creates helpers. Each starts with cookie 0 and no
        /// delegate.
        /// </summary>
        internal IDReadOffsetOnBlockEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDReadOffsetOnBlockEvents_EventProvider : IDReadOffsetOnBlockEvents_Event, System.IDisposable {
        /// <summary>
        /// Weak link to the container; it does not keep the container alive. Init casts its Target
        /// each time a connection point is needed.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Listed helpers for ValueChanged. The list is null whenever no connection is active.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add, and again after the last remove or Cleanup.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Finds the connection point for the GUID built below and starts a new helper list. It
        /// runs only while m_ConnectionPoint is null, under the lock taken by add_ValueChanged.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        123, 
                        190, 
                        98, 
                        151, 
                        182, 
                        50, 
                        196, 
                        73, 
                        183, 
                        239, 
                        170, 
                        67, 
                        225, 
                        144, 
                        163, 
                        209});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call makes one helper and one COM connection for the given delegate, creating the
        /// connection point first if needed.
        /// </summary>
        public void add_ValueChanged(IDReadOffsetOnBlockEvents_ValueChangedEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDReadOffsetOnBlockEvents_SinkHelper newSinkHelper = new IDReadOffsetOnBlockEvents_SinkHelper();
                int nCookie = 0;
                // If Advise throws, the helper is never listed and earlier subscriptions are
                // untouched.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_ValueChangedDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Removes only the first helper whose delegate equals the argument, then unadvises it. A
        /// null list or no match changes nothing.
        /// </summary>
        public void remove_ValueChanged(IDReadOffsetOnBlockEvents_ValueChangedEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDReadOffsetOnBlockEvents_SinkHelper sinkHelper = ((IDReadOffsetOnBlockEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_ValueChangedDelegate != null
                                    && sinkHelper.m_ValueChangedDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The count from before RemoveAt: 1 means the removed helper was the
                            // last one. Example: with two helpers, removing one sees count 2 and
                            // keeps the connection, and removing the other sees count 1 and
                            // releases it.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Nulling both fields makes the next add call Init again.
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Casts and stores the container; Init looks up the connection point later, on the first
        /// add.
        /// </summary>
        public IDReadOffsetOnBlockEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Interface event accessors forward to the public add and remove methods, so both paths
        /// share the same lock and list.
        /// </summary>
        event IDReadOffsetOnBlockEvents_ValueChangedEventHandler IDReadOffsetOnBlockEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every listed helper, then releases and clears the connection point. It returns
        /// at once if nothing is connected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDReadOffsetOnBlockEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup ends all connections; SuppressFinalize then stops the runtime from finalizing
        /// this object.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Sink for two events, with one delegate slot for each. A provider add fills only one slot, so
    /// each helper forwards one event, and the other method finds a null delegate and returns.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDFileAccessDirectEvents_SinkHelper : IDFileAccessDirectEvents {
        /// <summary>
        /// Set only by add_LineRead.
        /// </summary>
        public IDFileAccessDirectEvents_LineReadEventHandler m_LineReadDelegate;
        /// <summary>
        /// Set only by add_LineWritten.
        /// </summary>
        public IDFileAccessDirectEvents_LineWrittenEventHandler m_LineWrittenDelegate;
        /// <summary>
        /// Cookie from Advise, used by the provider to unadvise this helper.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Hands id, offset, errorcode and line to the delegate unchanged, and does nothing if no
        /// LineRead delegate is attached.
        /// </summary>
        public void LineRead(short id, short offset, short errorcode, string line) {
            if ((this.m_LineReadDelegate != null)) {
                this.m_LineReadDelegate(id, offset, errorcode, line);
            }
        }

        /// <summary>
        /// Hands id and errorcode to the delegate unchanged, and does nothing if no LineWritten
        /// delegate is attached.
        /// </summary>
        public void LineWritten(short id, short errorcode) {
            if ((this.m_LineWrittenDelegate != null)) {
                this.m_LineWrittenDelegate(id, errorcode);
            }
        }

        /// <summary>
        /// Starts with cookie 0 and both delegates null; the provider fills in one of them.
        /// </summary>
        internal IDFileAccessDirectEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_LineReadDelegate = null;
            this.m_LineWrittenDelegate = null;
        }
    }

    internal sealed partial class IDFileAccessDirectEvents_EventProvider : IDFileAccessDirectEvents_Event, System.IDisposable {
        /// <summary>
        /// Container held weakly; Init casts its Target when a connection point is needed.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// One list holds helpers for both LineRead and LineWritten.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// One connection point serves both events; null means not initialized.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Runs on the first add of either event, and again after a full release, and looks up the
        /// connection point for the GUID below.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        216, 
                        206, 
                        14, 
                        243, 
                        9, 
                        207, 
                        242, 
                        76, 
                        142, 
                        93, 
                        138, 
                        31, 
                        180, 
                        32, 
                        43, 
                        206});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Advises a new helper that carries only the LineRead delegate. The server still calls
        /// LineWritten on this helper, and that call does nothing.
        /// </summary>
        public void add_LineRead(IDFileAccessDirectEvents_LineReadEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDFileAccessDirectEvents_SinkHelper newSinkHelper = new IDFileAccessDirectEvents_SinkHelper();
                int nCookie = 0;
                // The helper is listed only if Advise succeeds.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_LineReadDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at helpers with a LineRead delegate. LineWritten helpers are skipped because
        /// their m_LineReadDelegate is null.
        /// </summary>
        public void remove_LineRead(IDFileAccessDirectEvents_LineReadEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDFileAccessDirectEvents_SinkHelper sinkHelper = ((IDFileAccessDirectEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_LineReadDelegate != null
                                    && sinkHelper.m_LineReadDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The count covers helpers of both events. Example: with list [R1,
                            // W1], removing R1 sees count 2 and keeps the connection for W1, and
                            // removing W1 afterwards sees count 1 and releases it.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Same as add_LineRead, but the helper carries only the LineWritten delegate.
        /// </summary>
        public void add_LineWritten(IDFileAccessDirectEvents_LineWrittenEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDFileAccessDirectEvents_SinkHelper newSinkHelper = new IDFileAccessDirectEvents_SinkHelper();
                int nCookie = 0;
                // Each handler gets its own cookie, so a later Unadvise affects only this
                // subscription.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_LineWrittenDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at helpers with a LineWritten delegate and removes the first one that
        /// matches.
        /// </summary>
        public void remove_LineWritten(IDFileAccessDirectEvents_LineWrittenEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDFileAccessDirectEvents_SinkHelper sinkHelper = ((IDFileAccessDirectEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_LineWrittenDelegate != null
                                    && sinkHelper.m_LineWrittenDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Checks the count taken before RemoveAt, so the connection is
                            // released only when no helper of either event remains.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Records the container and defers the lookup to the first add.
        /// </summary>
        public IDFileAccessDirectEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Routes subscriptions made through the event interface to add_LineRead and
        /// remove_LineRead.
        /// </summary>
        event IDFileAccessDirectEvents_LineReadEventHandler IDFileAccessDirectEvents_Event.LineRead {
            add { this.add_LineRead(value); }
            remove { this.remove_LineRead(value); }
        }

        /// <summary>
        /// Routes subscriptions made through the event interface to add_LineWritten and
        /// remove_LineWritten.
        /// </summary>
        event IDFileAccessDirectEvents_LineWrittenEventHandler IDFileAccessDirectEvents_Event.LineWritten {
            add { this.add_LineWritten(value); }
            remove { this.remove_LineWritten(value); }
        }

        /// <summary>
        /// Unadvises helpers of both events in list order, then releases the shared connection
        /// point.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDFileAccessDirectEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Releases everything through Cleanup and then calls SuppressFinalize.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDDriveMemoryEvents_SinkHelper : IDDriveMemoryEvents {
        /// <summary>
        /// Filled in by add_MemoryRead after the helper is advised.
        /// </summary>
        public IDDriveMemoryEvents_MemoryReadEventHandler m_MemoryReadDelegate;
        /// <summary>
        /// Cookie from Advise; remove and Cleanup pass it to Unadvise.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// The id and buffer are passed through unchanged. The buffer is an object, so its actual
        /// type is whatever the server marshals.
        /// </summary>
        public void MemoryRead(short id, object buffer) {
            // Without a delegate, the event is ignored.
            if ((this.m_MemoryReadDelegate != null)) {
                this.m_MemoryReadDelegate(id, buffer);
            }
        }

        /// <summary>
        /// Starts with cookie 0 and no delegate.
        /// </summary>
        internal IDDriveMemoryEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_MemoryReadDelegate = null;
        }
    }

    internal sealed partial class IDDriveMemoryEvents_EventProvider : IDDriveMemoryEvents_Event, System.IDisposable {
        /// <summary>
        /// Weak reference; Init reads its Target to find the connection point.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Advised MemoryRead helpers; null when nothing is connected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means Init has not run, or everything was released.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the GUID below and creates the helper list. It is
        /// reached only from add_MemoryRead, inside its lock.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        192, 
                        162, 
                        63, 
                        221, 
                        117, 
                        224, 
                        101, 
                        65, 
                        138, 
                        171, 
                        70, 
                        30, 
                        64, 
                        183, 
                        130, 
                        113});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// One helper and one COM connection per call; duplicates are allowed and each is removed
        /// separately.
        /// </summary>
        public void add_MemoryRead(IDDriveMemoryEvents_MemoryReadEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveMemoryEvents_SinkHelper newSinkHelper = new IDDriveMemoryEvents_SinkHelper();
                int nCookie = 0;
                // Advise runs before the helper is listed, so a failed Advise leaves the list as
                // it was.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_MemoryReadDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Removes and unadvises the first helper whose delegate equals the argument. With no
        /// helpers or no match, nothing changes.
        /// </summary>
        public void remove_MemoryRead(IDDriveMemoryEvents_MemoryReadEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDDriveMemoryEvents_SinkHelper sinkHelper = ((IDDriveMemoryEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_MemoryReadDelegate != null
                                    && sinkHelper.m_MemoryReadDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // A count of 1 or less, taken before RemoveAt, means no helpers
                            // remain, so the connection point is released and both fields are
                            // cleared.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the container only; the connection point is found on the first add.
        /// </summary>
        public IDDriveMemoryEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Routes the interface event to add_MemoryRead and remove_MemoryRead.
        /// </summary>
        event IDDriveMemoryEvents_MemoryReadEventHandler IDDriveMemoryEvents_Event.MemoryRead {
            add { this.add_MemoryRead(value); }
            remove { this.remove_MemoryRead(value); }
        }

        /// <summary>
        /// Ends every listed connection, then releases and clears the connection point. If nothing
        /// is connected, it returns immediately.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDriveMemoryEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Calls Cleanup, then SuppressFinalize.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// COM-imported class: creating it creates the COM object identified by the Guid attribute, and
    /// the runtime dispatches each extern member to that object. ComSourceInterfaces names
    /// IDBatteryTimeEvents as the event source the runtime uses to connect this class's events.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [ComSourceInterfaces("CydeRio.IDBatteryTimeEvents\0\0")]
    [Guid("9777103B-6D3F-43F1-B90B-82E8CA547F39")]
    [TypeLibType(TypeLibTypeFlags.FCanCreate)]
    [ComImport]
    public class DBatteryTimeClass : IDBatteryTime, DBatteryTime, IDBatteryTimeEvents_Event {
        /// <summary>
        /// Passes the int handle to the COM object and returns its short result. DispId 3 selects
        /// the dispatch member.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(3)]
        public virtual extern short Init(int groupManagerHandle);
        /// <summary>
        /// Dispatches to DispId 4 with no arguments or result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(4)]
        public virtual extern void Close();
        /// <summary>
        /// Passes nDay, nMonth and nYear to DispId 5 and returns the COM object's short result.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall | MethodImplOptions.PreserveSig)]
        [DispId(5)]
        public virtual extern short SetBatteryTime(short nDay, short nMonth, short nYear);

        /// <summary>
        /// Extern event: subscribing is handled by the runtime for this COM class, not by code in
        /// this class.
        /// </summary>
        public virtual extern event IDBatteryTimeEvents_ValueChangedEventHandler ValueChanged;
        public virtual extern event IDBatteryTimeEvents_TimeWrittenEventHandler TimeWritten;
    }

    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDCncModeEvents_SinkHelper : IDCncModeEvents {
        /// <summary>
        /// Filled in only by add_ValueChanged.
        /// </summary>
        public IDCncModeEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Filled in only by add_CncModeWritten.
        /// </summary>
        public IDCncModeEvents_CncModeWrittenEventHandler m_CncModeWrittenDelegate;
        /// <summary>
        /// Cookie from Advise, used to unadvise this helper.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Hands mode and preselected to the delegate unchanged, and does nothing if none is
        /// attached.
        /// </summary>
        public void ValueChanged(short mode, short preselected) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(mode, preselected);
            }
        }

        /// <summary>
        /// Hands errorcode to the delegate, and does nothing if none is attached.
        /// </summary>
        public void CncModeWritten(short errorcode) {
            if ((this.m_CncModeWrittenDelegate != null)) {
                this.m_CncModeWrittenDelegate(errorcode);
            }
        }

        /// <summary>
        /// Starts with cookie 0 and both delegates null.
        /// </summary>
        internal IDCncModeEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_CncModeWrittenDelegate = null;
        }
    }

    internal sealed partial class IDCncModeEvents_EventProvider : IDCncModeEvents_Event, System.IDisposable {
        /// <summary>
        /// Container held weakly and cast again in each Init.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Helpers for ValueChanged and CncModeWritten share this one list.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Shared by both events; null until the first add of either.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Looks up the connection point for the GUID below and creates the shared helper list.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        230, 
                        176, 
                        216, 
                        227, 
                        126, 
                        202, 
                        102, 
                        75, 
                        177, 
                        4, 
                        136, 
                        220, 
                        194, 
                        83, 
                        236, 
                        35});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Each call advises a helper that carries only the ValueChanged delegate.
        /// </summary>
        public void add_ValueChanged(IDCncModeEvents_ValueChangedEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper newSinkHelper = new IDCncModeEvents_SinkHelper();
                int nCookie = 0;
                // The helper is listed only after Advise succeeds, which keeps the list matched to
                // live connections.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_ValueChangedDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Skips helpers without a ValueChanged delegate, including every CncModeWritten helper,
        /// and removes the first match.
        /// </summary>
        public void remove_ValueChanged(IDCncModeEvents_ValueChangedEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDCncModeEvents_SinkHelper sinkHelper = ((IDCncModeEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_ValueChangedDelegate != null
                                    && sinkHelper.m_ValueChangedDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The release happens only when this was the last helper of either
                            // event. Example: with one ValueChanged helper and one CncModeWritten
                            // helper, count 2 keeps the connection.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Same as add_ValueChanged, but the helper carries only the CncModeWritten delegate.
        /// </summary>
        public void add_CncModeWritten(IDCncModeEvents_CncModeWrittenEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDCncModeEvents_SinkHelper newSinkHelper = new IDCncModeEvents_SinkHelper();
                int nCookie = 0;
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_CncModeWrittenDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Looks only at helpers with a CncModeWritten delegate, and unadvises the first one that
        /// matches.
        /// </summary>
        public void remove_CncModeWritten(IDCncModeEvents_CncModeWrittenEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDCncModeEvents_SinkHelper sinkHelper = ((IDCncModeEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_CncModeWrittenDelegate != null
                                    && sinkHelper.m_CncModeWrittenDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The count from before RemoveAt includes both events' helpers.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Stores the container; the lookup waits for the first add.
        /// </summary>
        public IDCncModeEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Interface event forwarding to add_ValueChanged and remove_ValueChanged.
        /// </summary>
        event IDCncModeEvents_ValueChangedEventHandler IDCncModeEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Interface event forwarding to add_CncModeWritten and remove_CncModeWritten.
        /// </summary>
        event IDCncModeEvents_CncModeWrittenEventHandler IDCncModeEvents_Event.CncModeWritten {
            add { this.add_CncModeWritten(value); }
            remove { this.remove_CncModeWritten(value); }
        }

        /// <summary>
        /// Unadvises helpers of both events, releases the connection point and resets both fields.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDCncModeEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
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

    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDDriveStatusEvents_SinkHelper : IDDriveStatusEvents {
        /// <summary>
        /// Set by the provider's add method after Advise.
        /// </summary>
        public IDDriveStatusEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        /// <summary>
        /// Cookie used by the provider for Unadvise.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Does nothing when no delegate is attached.
        /// </summary>
        public void ValueChanged(object vtArrayIndex, object vtArrayValues) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(vtArrayIndex, vtArrayValues);
            }
        }

        /// <summary>
        /// Starts with cookie 0 and no delegate.
        /// </summary>
        internal IDDriveStatusEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
        }
    }

    internal sealed partial class IDDriveStatusEvents_EventProvider : IDDriveStatusEvents_Event, System.IDisposable {
        /// <summary>
        /// Weak reference; Init casts its Target to reach the connection point.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Advised ValueChanged helpers; null when nothing is connected.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add, and again after a full release.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Finds the connection point for the GUID below and creates the helper list; it runs only
        /// under the add lock.
        /// </summary>
        private void Init() {
            IConnectionPoint tmpConnectionPoint = null;
            Guid g = new Guid(new byte[] {
                        234, 
                        178, 
                        49, 
                        99, 
                        139, 
                        37, 
                        253, 
                        79, 
                        140, 
                        204, 
                        128, 
                        25, 
                        64, 
                        226, 
                        20, 
                        141});
            ((IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref g, out tmpConnectionPoint);
            this.m_ConnectionPoint = tmpConnectionPoint;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Creates and advises one helper per call; adding the same delegate twice gives two
        /// connections.
        /// </summary>
        public void add_ValueChanged(IDDriveStatusEvents_ValueChangedEventHandler newDelegate) {
            lock (this) {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveStatusEvents_SinkHelper newSinkHelper = new IDDriveStatusEvents_SinkHelper();
                int nCookie = 0;
                // If Advise throws, nothing is added to the list.
                this.m_ConnectionPoint.Advise(newSinkHelper, out nCookie);
                newSinkHelper.m_dwCookie = nCookie;
                newSinkHelper.m_ValueChangedDelegate = newDelegate;
                this.m_aEventSinkHelpers.Add(newSinkHelper);
            }
        }

        /// <summary>
        /// Removes the first helper whose delegate equals the argument, one per call, and unadvises
        /// its cookie.
        /// </summary>
        public void remove_ValueChanged(IDDriveStatusEvents_ValueChangedEventHandler delegateToRemove) {
            lock (this) {
                if ((this.m_aEventSinkHelpers != null)) {
                    int eventSinkCount = this.m_aEventSinkHelpers.Count;
                    int eventSinkCounter = 0;
                    for (
                    ; (eventSinkCounter < eventSinkCount); 
                    ) {
                        IDDriveStatusEvents_SinkHelper sinkHelper = ((IDDriveStatusEvents_SinkHelper)(this.m_aEventSinkHelpers[eventSinkCounter]));
                        if (sinkHelper.m_ValueChangedDelegate != null
                                    && sinkHelper.m_ValueChangedDelegate.Equals(delegateToRemove)) {
                            this.m_aEventSinkHelpers.RemoveAt(eventSinkCounter);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The count from before RemoveAt: 1 means the list is now empty, so
                            // the connection point is released and both fields are set to null.
                            if (eventSinkCount <= 1) {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        eventSinkCounter = (eventSinkCounter + 1);
                    }
                }
            }
        }

        /// <summary>
        /// Casts and stores the container; the connection point is looked up on the first add.
        /// </summary>
        public IDDriveStatusEvents_EventProvider(object connectionPointContainer) {
            this.m_wkConnectionPointContainer = new System.WeakReference(((IConnectionPointContainer)(connectionPointContainer)), false);
        }

        /// <summary>
        /// Interface event forwarding to add_ValueChanged and remove_ValueChanged.
        /// </summary>
        event IDDriveStatusEvents_ValueChangedEventHandler IDDriveStatusEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        /// <summary>
        /// Unadvises every listed helper, then releases and clears the connection point. It does
        /// nothing if nothing is connected.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDDriveStatusEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Cleanup ends all connections, then SuppressFinalize is called.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
