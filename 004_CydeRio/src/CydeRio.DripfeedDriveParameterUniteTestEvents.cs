/*
 * Bridges COM connection-point events to .NET delegates for three event sources: drip feed
 * transfer, drive parameter and unite test. Each provider is built from a COM object that must
 * expose IConnectionPointContainer and keeps only a weak reference to it. The first subscription
 * looks up the connection point for one event interface id. Every subscription then creates its
 * own sink helper, advises it, and records the returned cookie and the handler on it. The two sink
 * helpers shown are what the COM source calls, and each forwards a call to its assigned delegate.
 * The helper list and connection point are shared state guarded by the provider's own monitor;
 * removing the last helper, or calling Dispose, unadvises and releases the connection point.
 */
namespace CydeRio {
    using System;


    internal sealed partial class IDDripfeedTransferEvents_EventProvider : IDDripfeedTransferEvents_Event, IDisposable {
        
        #region "member variables"
        /// <summary>
        /// Held weakly so this provider does not keep the COM source object alive; Init assumes the
        /// target is still alive when the first handler is added.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// Every helper advised through m_ConnectionPoint, in Advise order; helpers for all three
        /// drip feed events share this one list.
        /// </summary>
        private	System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Obtained by Init from the container; the add methods treat null as the signal to run
        /// Init, while the remove methods test the list instead.
        /// </summary>
        private	System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// Runs lazily on the first add, and again after the last handler is removed, because
        /// removal drops both the connection point and the helper list.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
            // Identifies the outgoing event interface whose connection point is requested; it must
            // match the sink helper's event interface or FindConnectionPoint fails.
            System.Guid tmpGuid = new System.Guid(new byte[] {224, 219, 200, 248, 206, 152, 222, 77, 146, 40, 47, 239, unchecked((byte)(207)), unchecked((byte)(251)), unchecked((byte)(150)), unchecked((byte)(150))});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmpGuid, out tmp);
            // Assigned only after FindConnectionPoint returns; if that call throws,
            // m_ConnectionPoint stays null and the next add tries the lookup again.
            this.m_ConnectionPoint = tmp;
            // A fresh list is created each time Init runs, so it is always present while
            // m_ConnectionPoint is set.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        #endregion
        
        #region "IDDripfeedTransferEvents_Event Members"
        /// <summary>
        /// Each add creates its own sink helper and its own Advise, so adding the same handler
        /// twice gives two subscriptions and two calls per event.
        /// </summary>
        public void add_ActivateStatus(IDDripfeedTransferEvents_ActivateStatusEventHandler handler) {
            // Monitor.Enter on this instance serializes all add, remove and Cleanup calls, since
            // Cleanup's lock statement takes the same monitor; any other code that locks the
            // provider object contends for it too.
            System.Threading.Monitor.Enter(this);
            try {
                // A null connection point means no subscriptions exist yet or the last one was
                // removed, so it must be looked up again before Advise.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // A new helper per subscription gives each handler its own cookie, which is what
                // lets a remove method unadvise one handler without touching the others.
                IDDripfeedTransferEvents_SinkHelper tmpHelper = new IDDripfeedTransferEvents_SinkHelper();
                int tmpCookie= 0;
                // Advise runs before the helper is stored, so if it throws, nothing is added to
                // the list and no cookie is kept.
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                // The cookie is needed later by Unadvise to detach exactly this helper from the
                // source.
                tmpHelper.m_dwCookie = tmpCookie;
                // A null handler is stored as is; the helper is still advised, and since the
                // remove methods only match non-null fields, it stays subscribed until Cleanup
                // unadvises it.
                tmpHelper.m_ActivateStatusDelegate = handler;
                // Only reached when Advise succeeded, so every list entry has a valid cookie from
                // the source.
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                // Exit runs on every path, including when Init or Advise throws, so a failed add
                // does not leave the provider's monitor held.
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes only the first helper whose delegate equals the handler; a handler added twice
        /// needs two removals. An unknown handler or an empty provider is ignored without error.
        /// </summary>
        public void remove_ActivateStatus(IDDripfeedTransferEvents_ActivateStatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means nothing was ever added, or the last helper was already removed
                // or cleaned up; the call then does nothing.
                if ((this.m_aEventSinkHelpers != null)) {
                    // Counted once up front; with helpers [TransferStatus, ActivateStatus],
                    // tmpCount is 2, the match at index 1 is removed, and one helper and the
                    // connection point remain.
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    // The do-while is entered only when the list is non-empty, which makes it
                    // behave as a plain while loop.
                    if ((i < tmpCount)) {
                        do {
                            // Every entry was added by an add method of this class, so the cast
                            // always holds; delegate Equals compares target and method, so a fresh
                            // delegate built from the same instance method still matches the
                            // stored one.
                            IDDripfeedTransferEvents_SinkHelper tmpHelper = ((IDDripfeedTransferEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            // Helpers for other event kinds share the list and hold null in this
                            // field, so they are skipped.
                            if (((tmpHelper.m_ActivateStatusDelegate != null) 
                                        && tmpHelper.m_ActivateStatusDelegate.Equals(handler))) {
                                // The entry is removed before Unadvise, so if Unadvise throws, the
                                // helper is already gone from the list while the source may still
                                // call it.
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise takes the cookie recorded at add time; because the
                                // monitor is still held, no concurrent add can put a helper into
                                // the list between this removal and the release below.
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                // tmpCount was read before RemoveAt, so a value of 1 means the
                                // list is now empty; the connection point is then released and
                                // both fields are nulled so the next add runs Init again.
                                if ((tmpCount == 1)) {
                                    // IsComObject guards ReleaseComObject, which throws
                                    // ArgumentException for an object that is not a runtime
                                    // callable wrapper.
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Stops after one match; the loop bound tmpCount is stale after
                                // RemoveAt, so continuing would risk indexing past the shortened
                                // list.
                                break;
                            }
                            // Reached only when the entry at i did not match; the loop then checks
                            // the next helper until tmpCount entries have been inspected.
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same steps as add_ActivateStatus; only the TransferStatus field of the new helper is
        /// set, so the shared list can hold helpers for different events side by side.
        /// </summary>
        public void add_TransferStatus(IDDripfeedTransferEvents_TransferStatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // This also covers a provider after Dispose: Cleanup nulls the connection point,
                // so a later add looks it up again through the weak reference.
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDripfeedTransferEvents_SinkHelper tmpHelper = new IDDripfeedTransferEvents_SinkHelper();
                int tmpCookie= 0;
                // If Advise throws, the Init done by this call stays in effect with an empty list,
                // and a later add reuses that connection point.
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_TransferStatusDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Matching follows list order, so when one handler was added twice, the helper advised
        /// first is the one unadvised.
        /// </summary>
        public void remove_TransferStatus(IDDripfeedTransferEvents_TransferStatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDripfeedTransferEvents_SinkHelper tmpHelper = ((IDDripfeedTransferEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_TransferStatusDelegate != null) 
                                        && tmpHelper.m_TransferStatusDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                // Example: with three helpers of mixed kinds, tmpCount is 3 and
                                // the connection point stays; the release happens only when this
                                // removal empties the list.
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Third event of the drip feed interface; its subscription steps mirror
        /// add_ActivateStatus.
        /// </summary>
        public void add_TransferFinished(IDDripfeedTransferEvents_TransferFinishedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDripfeedTransferEvents_SinkHelper tmpHelper = new IDDripfeedTransferEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_TransferFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Returns quietly when the handler was never added or was already removed, because the
        /// loop ends without a match.
        /// </summary>
        public void remove_TransferFinished(IDDripfeedTransferEvents_TransferFinishedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDripfeedTransferEvents_SinkHelper tmpHelper = ((IDDripfeedTransferEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_TransferFinishedDelegate != null) 
                                        && tmpHelper.m_TransferFinishedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion
        
        #region "IEventProvider Members"
        /// <summary>
        /// Throws InvalidCastException at once if the container does not implement
        /// IConnectionPointContainer, rather than on the first add.
        /// </summary>
        public IDDripfeedTransferEvents_EventProvider(object container) {
            // For a COM object this interface cast asks the object for IConnectionPointContainer;
            // no connection point is looked up yet.
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
            // With trackResurrection false, Target becomes null once the container is collected,
            // and Init then has nothing to call FindConnectionPoint on.
            this.m_wkConnectionPointContainer = new System.WeakReference(tmpContainer, false);
        }

        /// <summary>
        /// Explicit interface events route += and -= on an IDDripfeedTransferEvents_Event reference
        /// to the public add and remove methods, which do the locking and Advise work.
        /// </summary>
        event IDDripfeedTransferEvents_ActivateStatusEventHandler IDDripfeedTransferEvents_Event.ActivateStatus {
            add { this.add_ActivateStatus(value); }
            remove { this.remove_ActivateStatus(value); }
        }

        event IDDripfeedTransferEvents_TransferStatusEventHandler IDDripfeedTransferEvents_Event.TransferStatus {
            add { this.add_TransferStatus(value); }
            remove { this.remove_TransferStatus(value); }
        }

        event IDDripfeedTransferEvents_TransferFinishedEventHandler IDDripfeedTransferEvents_Event.TransferFinished {
            add { this.add_TransferFinished(value); }
            remove { this.remove_TransferFinished(value); }
        }

        /// <summary>
        /// Unlike the remove methods, Cleanup unadvises every helper, whatever event or handler it
        /// carries, including helpers that hold a null handler.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                // Returns early when nothing is subscribed, which makes a second Dispose do
                // nothing.
                if (this.m_ConnectionPoint == null)
                    return;
                // Cookies are unadvised in list order; an exception from one Unadvise leaves the
                // loop with both fields still set and the later cookies still advised.
                foreach (IDDripfeedTransferEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // The wrapper's reference to the connection point is released only after all
                // cookies have been unadvised.
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Both fields return to null together, so a later add runs Init again and the
                // provider can still be used after Dispose.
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
        #endregion
    }
    
    internal sealed partial class IDDriveParameterEvents_EventProvider : IDDriveParameterEvents_Event, IDisposable {
       
        #region "member variables"
        /// <summary>
        /// Same role as in the drip feed provider: a weak link to the COM object, so this provider
        /// alone does not keep it from being collected.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// One list for all five drive parameter events; each entry has at most one delegate field
        /// set, by the add method that created it.
        /// </summary>
        private	System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Non-null from Init until the last helper is removed or Cleanup runs.
        /// </summary>
        private	System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// Same lazy setup as the transfer provider, but for the drive parameter event interface.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
            // Must name the drive parameter event interface that IDDriveParameterEvents_SinkHelper
            // implements.
            System.Guid tmpGuid = new System.Guid(new byte[] {58, 218, 120, 7, 105, 149, 91, 72, 174, 131, 184, 12, 152, 45, 16, 12});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmpGuid, out tmp);
            // If the weak target was collected, the cast of null yields null and the
            // FindConnectionPoint call above throws NullReferenceException, so this line and the
            // list creation are not reached.
            this.m_ConnectionPoint = tmp;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        #endregion
        
        #region IDDriveParameterEvents_Event Members
        /// <summary>
        /// Each add makes a separate Advise with its own helper; only the field for this event is
        /// set on that helper.
        /// </summary>
        public void add_ValueChanged(IDDriveParameterEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // The helper constructor is internal, so helpers are only created inside the
                // assembly; each starts with cookie 0 and every delegate null.
                IDDriveParameterEvents_SinkHelper tmpHelper = new IDDriveParameterEvents_SinkHelper();
                int tmpCookie= 0;
                // From this call on, the source holds tmpHelper as its sink and calls its methods,
                // each of which checks its own delegate field before forwarding.
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                // Between Advise and this assignment, a ValueChanged raised by the source reaches
                // the helper while its field is still null and is ignored by the helper's null
                // check.
                tmpHelper.m_ValueChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes the first helper with an equal ValueChanged delegate; when the last helper of
        /// any kind goes, the connection point is released.
        /// </summary>
        public void remove_ValueChanged(IDDriveParameterEvents_ValueChangedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // The list is null both before the first add and after the last removal or
                // Dispose; either way there is nothing to remove.
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDriveParameterEvents_SinkHelper tmpHelper = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            // Example: two helpers hold ValueChanged delegates A and B; removing B
                            // skips index 0 because A.Equals(B) is false, then removes index 1.
                            if (((tmpHelper.m_ValueChangedDelegate != null) 
                                        && tmpHelper.m_ValueChangedDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // Unadvise with this helper's cookie ends only its subscription at
                                // the source; the other helpers keep theirs.
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                // The count was taken before removal, so a value of 1 means the
                                // list is now empty and the provider returns to its uninitialized
                                // state.
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// ParameterWritten carries a short index; subscription follows the same create, Advise and
        /// record steps.
        /// </summary>
        public void add_ParameterWritten(IDDriveParameterEvents_ParameterWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper tmpHelper = new IDDriveParameterEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_ParameterWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Compares only m_ParameterWrittenDelegate, so helpers created for ValueChanged and the
        /// other events are passed over.
        /// </summary>
        public void remove_ParameterWritten(IDDriveParameterEvents_ParameterWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDriveParameterEvents_SinkHelper tmpHelper = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_ParameterWrittenDelegate != null) 
                                        && tmpHelper.m_ParameterWrittenDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Same sequence for ParameterToMemWritten; the helper's ParameterToMemWritten method
        /// forwards the short index to this handler.
        /// </summary>
        public void add_ParameterToMemWritten(IDDriveParameterEvents_ParameterToMemWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper tmpHelper = new IDDriveParameterEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_ParameterToMemWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// A handler added twice needs two calls here, the first removing the helper that was added
        /// earlier.
        /// </summary>
        public void remove_ParameterToMemWritten(IDDriveParameterEvents_ParameterToMemWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDriveParameterEvents_SinkHelper tmpHelper = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_ParameterToMemWrittenDelegate != null) 
                                        && tmpHelper.m_ParameterToMemWrittenDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// ChangeStateWritten handlers receive the short state value from the helper.
        /// </summary>
        public void add_ChangeStateWritten(IDDriveParameterEvents_ChangeStateWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper tmpHelper = new IDDriveParameterEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_ChangeStateWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// When this is the only helper left, tmpCount is 1 and the removal returns the provider to
        /// the state it had before its first add.
        /// </summary>
        public void remove_ChangeStateWritten(IDDriveParameterEvents_ChangeStateWrittenEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDriveParameterEvents_SinkHelper tmpHelper = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_ChangeStateWrittenDelegate != null) 
                                        && tmpHelper.m_ChangeStateWrittenDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Subscribes IsDriveDefinitionFileAvailable; the helper passes the short OnOff value on
        /// unchanged.
        /// </summary>
        public void add_IsDriveDefinitionFileAvailable(IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDDriveParameterEvents_SinkHelper tmpHelper = new IDDriveParameterEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_IsDriveDefinitionFileAvailableDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Last removal method of this provider; it matches remove_ValueChanged in structure, with
        /// the IsDriveDefinitionFileAvailable field as the match key.
        /// </summary>
        public void remove_IsDriveDefinitionFileAvailable(IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDDriveParameterEvents_SinkHelper tmpHelper = ((IDDriveParameterEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_IsDriveDefinitionFileAvailableDelegate != null) 
                                        && tmpHelper.m_IsDriveDefinitionFileAvailableDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion
        
        #region "IEventProvider Members"
        /// <summary>
        /// Nothing is subscribed here; the COM object is only recorded, and its connection point is
        /// looked up on the first add.
        /// </summary>
        public IDDriveParameterEvents_EventProvider(object container) {
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
            this.m_wkConnectionPointContainer = new System.WeakReference(tmpContainer, false);
        }

        /// <summary>
        /// These events are implemented explicitly, so they are reachable only through
        /// IDDriveParameterEvents_Event, and each accessor hands off to the matching public method.
        /// </summary>
        event IDDriveParameterEvents_ValueChangedEventHandler IDDriveParameterEvents_Event.ValueChanged {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDDriveParameterEvents_ParameterWrittenEventHandler IDDriveParameterEvents_Event.ParameterWritten {
            add { this.add_ParameterWritten(value); }
            remove { this.remove_ParameterWritten(value); }
        }

        event IDDriveParameterEvents_ParameterToMemWrittenEventHandler IDDriveParameterEvents_Event.ParameterToMemWritten {
            add { this.add_ParameterToMemWritten(value); }
            remove { this.remove_ParameterToMemWritten(value); }
        }

        event IDDriveParameterEvents_ChangeStateWrittenEventHandler IDDriveParameterEvents_Event.ChangeStateWritten {
            add { this.add_ChangeStateWritten(value); }
            remove { this.remove_ChangeStateWritten(value); }
        }

        event IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler IDDriveParameterEvents_Event.IsDriveDefinitionFileAvailable {
            add { this.add_IsDriveDefinitionFileAvailable(value); }
            remove { this.remove_IsDriveDefinitionFileAvailable(value); }
        }

        /// <summary>
        /// Tears down subscriptions for all five event kinds at once, under the same monitor the
        /// add and remove methods use.
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                // Each helper's cookie is unadvised, whichever delegate the helper carries.
                foreach (IDDriveParameterEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                    System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Calling Dispose twice does nothing the second time, because Cleanup returns when the
        /// connection point is already null; an add after Dispose subscribes again.
        /// </summary>
        public void Dispose() {
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
        #endregion
    }

    /// <summary>
    /// Receives callbacks from the COM source. Each instance is advised for one event, so only one
    /// delegate field is non-null.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDDriveParameterEvents_SinkHelper : IDDriveParameterEvents {
        
        #region "member variables"
        /// <summary>
        /// Cookie from Advise, kept so the provider can Unadvise this instance.
        /// </summary>
        public int	m_dwCookie;
        /// <summary>
        /// The provider sets at most one of these five fields on a given helper; the rest stay null
        /// from the constructor.
        /// </summary>
        public IDDriveParameterEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDDriveParameterEvents_ParameterWrittenEventHandler m_ParameterWrittenDelegate;
        public IDDriveParameterEvents_ParameterToMemWrittenEventHandler m_ParameterToMemWrittenDelegate;
        public IDDriveParameterEvents_ChangeStateWrittenEventHandler m_ChangeStateWrittenDelegate;
        public IDDriveParameterEvents_IsDriveDefinitionFileAvailableEventHandler m_IsDriveDefinitionFileAvailableDelegate;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// Internal, so only code in this assembly, such as the provider's add methods, can create
        /// helpers, even though the class is public.
        /// </summary>
        internal IDDriveParameterEvents_SinkHelper() {
            // Cookie 0 until the provider copies in the value Advise returned.
            this.m_dwCookie = 0;
            this.m_ValueChangedDelegate = null;
            this.m_ParameterWrittenDelegate = null;
            this.m_ParameterToMemWrittenDelegate = null;
            this.m_ChangeStateWrittenDelegate = null;
            this.m_IsDriveDefinitionFileAvailableDelegate = null;
        }
        #endregion
        
        #region "IDDriveParameterEvents_Event Members"
        /// <summary>
        /// A source event with no delegate assigned on this helper is ignored.
        /// </summary>
        public void ValueChanged(object displayType, object Value) {
            if ((this.m_ValueChangedDelegate != null)) {
                this.m_ValueChangedDelegate(displayType, Value);
            }
        }
        /// <summary>
        /// Called by the source with a short index; forwarded only when add_ParameterWritten
        /// created this helper with a non-null handler.
        /// </summary>
        public void ParameterWritten(short Index) {
            if ((this.m_ParameterWrittenDelegate != null)) {
                this.m_ParameterWrittenDelegate(Index);
            }
        }
        public void ParameterToMemWritten(short Index) {
            if ((this.m_ParameterToMemWrittenDelegate != null)) {
                this.m_ParameterToMemWrittenDelegate(Index);
            }
        }
        /// <summary>
        /// The state reaches the handler as the same short value the source supplied.
        /// </summary>
        public void ChangeStateWritten(short State) {
            if ((this.m_ChangeStateWrittenDelegate != null)) {
                this.m_ChangeStateWrittenDelegate(State);
            }
        }
        public void IsDriveDefinitionFileAvailable(short OnOff) {
            if ((this.m_IsDriveDefinitionFileAvailableDelegate != null)) {
                this.m_IsDriveDefinitionFileAvailableDelegate(OnOff);
            }
        }
        #endregion
    }
    
    /// <summary>
    /// Callback sink for the unite test events. Each instance carries one handler, set by the
    /// provider after Advise.
    /// </summary>
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)))]
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class IDUniteTestEvents_SinkHelper : IDUniteTestEvents {
        
        #region "member variables"
        /// <summary>
        /// Cookie from Advise for this helper; the unite test provider passes it to Unadvise on
        /// removal and in Cleanup.
        /// </summary>
        public int	m_dwCookie;
        /// <summary>
        /// Set only by add_line, and invoked from line with the display string.
        /// </summary>
        public IDUniteTestEvents_lineEventHandler m_lineDelegate;
        public IDUniteTestEvents_FileTransferStatusEventHandler m_FileTransferStatusDelegate;
        public IDUniteTestEvents_BufferResponseEventHandler m_BufferResponseDelegate;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// All three delegates start null, so a callback that arrives before the provider assigns
        /// one is ignored.
        /// </summary>
        internal IDUniteTestEvents_SinkHelper() {
            this.m_dwCookie = 0;
            this.m_lineDelegate = null;
            this.m_FileTransferStatusDelegate = null;
            this.m_BufferResponseDelegate = null;
        }
        #endregion
        
        #region "IDUniteTestEvents_Event Members"
        /// <summary>
        /// Forwards the display string unchanged when a line handler is assigned.
        /// </summary>
        public void line(string displayString) {
            if ((this.m_lineDelegate != null)) {
                this.m_lineDelegate(displayString);
            }
        }
        /// <summary>
        /// Both arguments go to the handler unchanged as 16-bit values.
        /// </summary>
        public void FileTransferStatus(short Message, short Param) {
            if ((this.m_FileTransferStatusDelegate != null)) {
                this.m_FileTransferStatusDelegate(Message, Param);
            }
        }
        /// <summary>
        /// The buffer is passed as the object the COM call provided, together with the reported
        /// length.
        /// </summary>
        public void BufferResponse(object buffer, short length) {
            if ((this.m_BufferResponseDelegate != null)) {
                this.m_BufferResponseDelegate(buffer, length);
            }
        }
        #endregion
    }

    internal sealed partial class IDUniteTestEvents_EventProvider : IDUniteTestEvents_Event, IDisposable {
        
        #region "member variables"
        /// <summary>
        /// Weak so the provider does not keep the COM source alive; the source must still be alive
        /// when Init runs.
        /// </summary>
        private System.WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// All helpers for line, FileTransferStatus and BufferResponse, in the order they were
        /// advised.
        /// </summary>
        private	System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add, and null again after the last removal or Cleanup.
        /// </summary>
        private	System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;
        #endregion
        
        #region "constructor"
        /// <summary>
        /// Run by whichever add comes first; it replaces both fields, so it is called only while
        /// m_ConnectionPoint is null.
        /// </summary>
        private void Init() {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint tmp;
            // Must match the IDUniteTestEvents interface implemented by
            // IDUniteTestEvents_SinkHelper.
            Guid tmpGuid = new Guid(new byte[] {31, 169, 204, 62, 203, 87, 18, 64, 163, 231, 126, 27, 180, 242, 7, 13});
            ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(this.m_wkConnectionPointContainer.Target)).FindConnectionPoint(ref tmpGuid, out tmp);
            // Stored only after FindConnectionPoint succeeds; a failure there leaves the provider
            // unsubscribed, and the next add tries again.
            this.m_ConnectionPoint = tmp;
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        #endregion
        
        #region "IDUniteTestEvents_Event Members"
        /// <summary>
        /// A duplicate add of the same handler advises a second helper and doubles the calls.
        /// </summary>
        public void add_line(IDUniteTestEvents_lineEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                // A separate helper per handler, even when several handlers serve the same event
                // kind.
                IDUniteTestEvents_SinkHelper tmpHelper = new IDUniteTestEvents_SinkHelper();
                int tmpCookie= 0;
                // Advise hands the helper to the COM source; the out cookie is what remove_line
                // later passes to Unadvise.
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_lineDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Removes only the first match; releasing the connection point when this was the last
        /// helper forces a new lookup on the next add.
        /// </summary>
        public void remove_line(IDUniteTestEvents_lineEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            // Entries come only from this class's add methods, so every item is an
                            // IDUniteTestEvents_SinkHelper.
                            IDUniteTestEvents_SinkHelper tmpHelper = ((IDUniteTestEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_lineDelegate != null) 
                                        && tmpHelper.m_lineDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                // tmpCount is the count before removal, so 1 means no helpers
                                // remain.
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// FileTransferStatus handlers get two short values; subscription follows add_line step for
        /// step.
        /// </summary>
        public void add_FileTransferStatus(IDUniteTestEvents_FileTransferStatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDUniteTestEvents_SinkHelper tmpHelper = new IDUniteTestEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_FileTransferStatusDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Matches on m_FileTransferStatusDelegate only and stops after the first hit.
        /// </summary>
        public void remove_FileTransferStatus(IDUniteTestEvents_FileTransferStatusEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDUniteTestEvents_SinkHelper tmpHelper = ((IDUniteTestEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_FileTransferStatusDelegate != null) 
                                        && tmpHelper.m_FileTransferStatusDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// BufferResponse handlers receive the buffer object and its short length.
        /// </summary>
        public void add_BufferResponse(IDUniteTestEvents_BufferResponseEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_ConnectionPoint == null)) {
                    this.Init();
                }
                IDUniteTestEvents_SinkHelper tmpHelper = new IDUniteTestEvents_SinkHelper();
                int tmpCookie= 0;
                this.m_ConnectionPoint.Advise(tmpHelper, out tmpCookie);
                tmpHelper.m_dwCookie = tmpCookie;
                tmpHelper.m_BufferResponseDelegate = handler;
                this.m_aEventSinkHelpers.Add(tmpHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        /// <summary>
        /// With no helpers the list is null and this returns at once; otherwise the first equal
        /// BufferResponse delegate is removed.
        /// </summary>
        public void remove_BufferResponse(IDUniteTestEvents_BufferResponseEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((this.m_aEventSinkHelpers != null)) {
                    int tmpCount = this.m_aEventSinkHelpers.Count;
                    int i = 0;
                    if ((i < tmpCount)) {
                        do {
                            IDUniteTestEvents_SinkHelper tmpHelper = ((IDUniteTestEvents_SinkHelper)(this.m_aEventSinkHelpers[i]));
                            if (((tmpHelper.m_BufferResponseDelegate != null) 
                                        && tmpHelper.m_BufferResponseDelegate.Equals(handler))) {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(tmpHelper.m_dwCookie);
                                if ((tmpCount == 1)) {
                                    if (System.Runtime.InteropServices.Marshal.IsComObject(this.m_ConnectionPoint))
                                        System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                            i = (i + 1);
                        }
                        while ((i < tmpCount));
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        #endregion
        
        #region "IEventProvider Members"
        /// <summary>
        /// The cast fails immediately if the container does not expose connection points.
        /// </summary>
        public IDUniteTestEvents_EventProvider(object container) {
            // Only records the container; a COM object lacking IConnectionPointContainer makes
            // this cast throw before any weak reference exists.
            System.Runtime.InteropServices.ComTypes.IConnectionPointContainer tmpContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
            this.m_wkConnectionPointContainer = new System.WeakReference(tmpContainer, false);
        }

        /// <summary>
        /// Explicit implementations, reachable only through IDUniteTestEvents_Event; each accessor
        /// defers to the public method of the same event.
        /// </summary>
        event IDUniteTestEvents_lineEventHandler IDUniteTestEvents_Event.line {
            add { this.add_line(value); }
            remove { this.remove_line(value); }
        }

        event IDUniteTestEvents_FileTransferStatusEventHandler IDUniteTestEvents_Event.FileTransferStatus {
            add { this.add_FileTransferStatus(value); }
            remove { this.remove_FileTransferStatus(value); }
        }

        event IDUniteTestEvents_BufferResponseEventHandler IDUniteTestEvents_Event.BufferResponse {
            add { this.add_BufferResponse(value); }
            remove { this.remove_BufferResponse(value); }
        }

        /// <summary>
        /// Shares the monitor with the add and remove methods through lock(this).
        /// </summary>
        private void Cleanup() {
            lock (this) {
                if (this.m_ConnectionPoint == null)
                    return;
                // Every remaining cookie is unadvised, whatever event it serves.
                foreach (IDUniteTestEvents_SinkHelper helper in this.m_aEventSinkHelpers)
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
            // After this call the provider holds no connection point; a following add would look
            // it up again through the weak reference.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
        #endregion
    }
}
