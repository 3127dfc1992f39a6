/*
 * Connects .NET event subscriptions to a COM connection point. Each handler attached through the
 * interface events gets its own sink helper, which is advised on the connection point and listed
 * with the cookie that Advise returns. Detaching a handler finds that helper, drops it from the
 * list and unadvises its cookie. Init finds the connection point lazily on the first subscription,
 * and helpers for every event kind share one list and one connection point. When the last helper
 * is removed, or Cleanup runs through Dispose, the connection point is released and both fields go
 * back to null, so a later subscription starts over with Init. Every add, remove and cleanup path
 * holds the monitor of this instance, so they never interleave.
 */
namespace FXServer
{
    using System.Collections;
    using System;
    using System.Reflection;
    using System.Runtime.InteropServices.ComTypes;
    using System.Runtime.InteropServices;
    using System.Threading;

    [ComVisible(false)]
    internal sealed partial class IDGeneralFunctionsEvents_EventProvider : IDGeneralFunctionsEvents_Event, 
        IDisposable
    {
        
        // Fields
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one sink helper per successful subscription, for any event kind, in the order they
        /// were added. It is null until Init runs and is set back to null whenever the connection
        /// point is torn down, so a null list means no helper is held.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Also serves as the initialized flag: each add method calls Init when this is null, and
        /// each teardown path nulls it together with the list.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        
        // Methods
        private void Init()
        {
            IConnectionPoint point = null;
            // Identifier of the outgoing event interface this provider subscribes to. It is held
            // in a local because FindConnectionPoint takes it by ref.
            Guid guid = new Guid(new byte[] { 0xb9, 0x48, 0x7b, 0x6f, 170, 0x34, 0x91, 0x4d, 0xb0, 15, 0x8b, 0xf6, 0x8d, 1, 9, 0x7c });
            // A failed lookup surfaces as an exception from the interop call before either field
            // is assigned. Both fields stay null, the exception leaves the calling add method, and
            // its finally releases the monitor.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref guid, out point);
            // Stored before the list is created. Both assignments happen under the caller's
            // monitor, so no other thread sees the point set while the list is still null.
            this.m_ConnectionPoint = point;
            // A fresh empty list on each Init, so helpers from a torn-down connection never carry
            // over into the new one.
            this.m_aEventSinkHelpers = new ArrayList();
        }
        
        /// <summary>
        /// Subscribes one OnCncSkip2 handler. Under the instance monitor it initializes the
        /// connection point if needed and creates a new sink helper. It advises that helper,
        /// records the returned cookie and the handler on it, then appends it to the shared list.
        /// Each call makes a separate helper and a separate Advise, even for a handler that is
        /// already attached.
        /// </summary>
        public void add_OnCncSkip2(IDGeneralFunctionsEvents_OnCncSkip2EventHandler handler)
        {
            // Uses the same monitor as every other add and remove method and as the lock statement
            // in Cleanup, so changes to the list and the connection point are serialized.
            Monitor.Enter(this);
            try
            {
                // Null means Init has not run yet, or the last helper was removed earlier. Either
                // way the connection point must be found again before Advise.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise happens before the helper is listed. If it throws, the helper is never
                // added and the finally still releases the monitor, so the list only ever holds
                // helpers whose Advise succeeded.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                // The cookie is the only key Unadvise accepts, so both removal and Cleanup depend
                // on it being kept on the helper.
                helper.m_dwCookie = pdwCookie;
                // Only the OnCncSkip2 slot is assigned here. That is why each remove method tests
                // its own slot for null before comparing.
                helper.m_OnCncSkip2Delegate = handler;
                // Appending keeps insertion order, so the remove loop finds the oldest matching
                // subscription first.
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Unsubscribes the first helper whose OnCncSkip2 delegate equals the handler. It drops the
        /// helper from the list and unadvises its cookie. If that was the last helper of any kind,
        /// it also releases the connection point and resets both fields. A handler that was never
        /// added, or a call made before any add, changes nothing.
        /// </summary>
        public void remove_OnCncSkip2(IDGeneralFunctionsEvents_OnCncSkip2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before the first add and after teardown, and there is nothing
                // to unadvise then.
                if (this.m_aEventSinkHelpers != null)
                {
                    // The count is read once before the loop. That is sound only because the loop
                    // breaks right after RemoveAt, so the shortened list is never indexed with the
                    // stale bound.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        // Delegate equality compares method and target, so a separately created
                        // delegate for the same method on the same object matches. Example: after
                        // two adds of the same handler the list holds it at indexes 0 and 1, and
                        // one remove takes index 0 only.
                        if (((sinkHelper.m_OnCncSkip2Delegate != null) && sinkHelper.m_OnCncSkip2Delegate.Equals(handler)))
                        {
                            // The helper is removed from the list before Unadvise. Even if
                            // Unadvise throws, the helper is no longer tracked, so Cleanup will
                            // not try its cookie again.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // count is the size before RemoveAt, so 1 means the list is now empty.
                            // Example: helpers for OnCncSkip2 and OnCncStop give count 2, so
                            // removing OnCncSkip2 keeps the shared connection point alive for
                            // OnCncStop.
                            if (count <= 1)
                            {
                                // Marshal.ReleaseComObject accepts only runtime-callable wrappers,
                                // so this check skips the release when the point is a plain
                                // managed object.
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Nulling both fields makes the next add run Init again and get a
                                // fresh list.
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stops after one match, so a handler added twice needs two remove
                            // calls.
                            break;
                        }
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the same subscription path as the other add methods, filling the
        /// OnCncSkipIndepChannel2 slot of a new helper. If every earlier subscription was removed,
        /// the connection point is null and Init runs again here, finding it afresh from the
        /// container kept by the constructor.
        /// </summary>
        public void add_OnCncSkipIndepChannel2(IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // A new helper is built for each call and helpers are never shared between
                // subscriptions, so each one owns exactly one cookie.
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncSkipIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncSkipIndepChannel2 subscription. Only add_OnCncSkipIndepChannel2
        /// assigns this slot, so helpers listed by other add methods fail the match.
        /// Delegate.Equals also returns false across different delegate types, so a helper is
        /// matched only through its own event's slot.
        /// </summary>
        public void remove_OnCncSkipIndepChannel2(IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncSkipIndepChannel2Delegate != null) && sinkHelper.m_OnCncSkipIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Teardown depends on the total helper count, not on how many
                            // OnCncSkipIndepChannel2 helpers remain.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncM012 handler. The steps inside the try run in a fixed order. The
        /// connection point must exist before Advise, and the helper must carry its cookie before
        /// it is listed, because the list is what remove and Cleanup walk to find cookies.
        /// </summary>
        public void add_OnCncM012(IDGeneralFunctionsEvents_OnCncM012EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                // Advise hands the helper to the connection point as a sink and returns the cookie
                // that identifies this one connection from then on.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncM012Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches the earliest listed helper that holds an equal OnCncM012 delegate. Worked case:
        /// list [OnCncStart A, OnCncM012 B, OnCncM012 B]. count is 3 and index 1 matches.
        /// RemoveAt(1) leaves two helpers, its cookie is unadvised, 3 &gt; 1 keeps the connection
        /// point, and the loop breaks.
        /// </summary>
        public void remove_OnCncM012(IDGeneralFunctionsEvents_OnCncM012EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncM012Delegate != null) && sinkHelper.m_OnCncM012Delegate.Equals(handler)))
                        {
                            // RemoveAt shifts later helpers down one index. The break that follows
                            // means the loop never continues over the shifted positions.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncM01IndepChannel2 handler through its own helper and cookie. A null
        /// handler is not rejected: the helper is still advised and listed with a null delegate in
        /// its slot.
        /// </summary>
        public void add_OnCncM01IndepChannel2(IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncM01IndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncM01IndepChannel2 subscription. A null argument never matches, because
        /// the slot test requires a non-null delegate. Helpers added with a null handler therefore
        /// stay advised until Cleanup unadvises every listed cookie.
        /// </summary>
        public void remove_OnCncM01IndepChannel2(IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A call before any add, or after the last helper was removed, finds the list null
                // and returns without touching the connection point.
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncM01IndepChannel2Delegate != null) && sinkHelper.m_OnCncM01IndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncAxisRecall2 handler. If Init succeeds but Advise then throws, the found
        /// connection point stays stored with an empty list, and the next add reuses it instead of
        /// searching again.
        /// </summary>
        public void add_OnCncAxisRecall2(IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                // An exception from Advise leaves pdwCookie unused and skips the list insert,
                // while the finally below still exits the monitor.
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncAxisRecall2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncAxisRecall2 subscription, comparing with Delegate.Equals rather than
        /// by reference. A lambda written again at the remove site compiles to a different method,
        /// so it does not match the lambda that was added.
        /// </summary>
        public void remove_OnCncAxisRecall2(IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncAxisRecall2Delegate != null) && sinkHelper.m_OnCncAxisRecall2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Example: a single OnCncAxisRecall2 helper gives count 1. After
                            // RemoveAt and Unadvise the list is empty, so the connection point is
                            // released and both fields are reset.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncAxisRecallIndepChannel2 handler. All work runs between Monitor.Enter
        /// and a finally, so a second thread subscribing at the same moment waits until this helper
        /// is listed.
        /// </summary>
        public void add_OnCncAxisRecallIndepChannel2(IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // The handler is stored on the helper only after Advise has returned a cookie.
                helper.m_OnCncAxisRecallIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncAxisRecallIndepChannel2 subscription. When nothing matches, the loop
        /// runs up to count and exits without calling Unadvise.
        /// </summary>
        public void remove_OnCncAxisRecallIndepChannel2(IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        // The null test comes first, so Equals is never called on an empty slot.
                        if (((sinkHelper.m_OnCncAxisRecallIndepChannel2Delegate != null) && sinkHelper.m_OnCncAxisRecallIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncCancelLagError2 handler. The add_ and remove_ methods are public and
        /// are also reached through the explicit event below, so both call styles share the same
        /// list and monitor.
        /// </summary>
        public void add_OnCncCancelLagError2(IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncCancelLagError2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncCancelLagError2 subscription. For the match it drops the helper from
        /// the list and unadvises its cookie. When it was the last helper of any event, it also
        /// releases the COM wrapper and clears both fields.
        /// </summary>
        public void remove_OnCncCancelLagError2(IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncCancelLagError2Delegate != null) && sinkHelper.m_OnCncCancelLagError2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                // Marshal.ReleaseComObject throws for an object that is not a COM
                                // wrapper, which this check avoids.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnSkipLevelWritten handler. Because Init is lazy, constructing a provider
        /// does no COM work, and the first add of any event does the lookup.
        /// </summary>
        public void add_OnSkipLevelWritten(IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnSkipLevelWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnSkipLevelWritten subscription. Repeated adds of the same handler are
        /// undone one per call, oldest first, because the search starts at index 0 and stops at the
        /// first match.
        /// </summary>
        public void remove_OnSkipLevelWritten(IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnSkipLevelWrittenDelegate != null) && sinkHelper.m_OnSkipLevelWrittenDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // A count of 0 cannot reach this test, because a match needs at least
                            // one element. The <= 1 test is true only for the last helper.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncResetCompleted handler, repeating the shared add sequence with the
        /// OnCncResetCompleted delegate slot.
        /// </summary>
        public void add_OnCncResetCompleted(IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Every helper in the list is created by one of these add methods. That is what
                // makes the cast in the remove loops and the typed foreach in Cleanup hold.
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncResetCompletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncResetCompleted subscription. After the teardown branch nulls the list,
        /// remove calls for any event see null and do nothing until a new add runs Init.
        /// </summary>
        public void remove_OnCncResetCompleted(IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncResetCompletedDelegate != null) && sinkHelper.m_OnCncResetCompletedDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // The reference is cleared only after the release, so no later
                                // call can reach a released wrapper through this field.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncResetIndepChannelCompleted handler. The connection point is shared by
        /// all event kinds, so this subscription may reuse a point that was found during an earlier
        /// add for a different event.
        /// </summary>
        public void add_OnCncResetIndepChannelCompleted(IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncResetIndepChannelCompletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncResetIndepChannelCompleted subscription. Only the list entry is
        /// removed and the helper's delegate slot is left as it was, but the provider no longer
        /// reaches the helper afterwards.
        /// </summary>
        public void remove_OnCncResetIndepChannelCompleted(IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncResetIndepChannelCompletedDelegate != null) && sinkHelper.m_OnCncResetIndepChannelCompletedDelegate.Equals(handler)))
                        {
                            // The index comes from this same locked pass, so it cannot point at a
                            // different helper.
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a JogIncrementWritten handler. Subscribing the same method here and to
        /// JogIncrementWritten2 produces two helpers with two cookies, one per event, and each is
        /// removed only by its own remove method.
        /// </summary>
        public void add_JogIncrementWritten(IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_JogIncrementWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one JogIncrementWritten subscription. Worked case: three helpers with the match
        /// at index 2. count is 3, RemoveAt(2) leaves two, the cookie is unadvised, and since 3
        /// &gt; 1 the connection point stays.
        /// </summary>
        public void remove_JogIncrementWritten(IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_JogIncrementWrittenDelegate != null) && sinkHelper.m_JogIncrementWrittenDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            // The cookie was stored at add time. Unadvise with it ends exactly the
                            // one connection that Advise created for this helper.
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a CncModeWritten handler. Subscribing is not idempotent: two adds of one
        /// handler mean two Advise calls, two cookies and two helpers in the list.
        /// </summary>
        public void add_CncModeWritten(IDGeneralFunctionsEvents_CncModeWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_CncModeWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one CncModeWritten subscription under the instance monitor. The same monitor
        /// guards Cleanup, so a Dispose on another thread runs either wholly before this call,
        /// leaving the list null, or wholly after it.
        /// </summary>
        public void remove_CncModeWritten(IDGeneralFunctionsEvents_CncModeWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_CncModeWrittenDelegate != null) && sinkHelper.m_CncModeWrittenDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Example: one CncModeWritten and one VariableWritten helper are
                            // listed. Removing CncModeWritten sees count 2 and skips teardown,
                            // leaving the VariableWritten subscription live.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a VariableWritten handler. The explicit VariableWritten event accessor below
        /// lands here, so += on the interface event and a direct call to this method do the same
        /// thing.
        /// </summary>
        public void add_VariableWritten(IDGeneralFunctionsEvents_VariableWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                // This slot is what the VariableWritten remove loop matches against.
                helper.m_VariableWrittenDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one VariableWritten subscription. A handler that was never attached leaves the
        /// list, the cookies and the connection point unchanged.
        /// </summary>
        public void remove_VariableWritten(IDGeneralFunctionsEvents_VariableWrittenEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    // Snapshot of the total size across all event kinds, reused below to decide on
                    // teardown.
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_VariableWrittenDelegate != null) && sinkHelper.m_VariableWrittenDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStart handler. Init is called while the monitor is held, so two threads
        /// adding at once cannot both find and store a connection point.
        /// </summary>
        public void add_OnCncStart(IDGeneralFunctionsEvents_OnCncStartEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStartDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStart subscription. The early break means at most one Unadvise per
        /// call, however many equal handlers are listed.
        /// </summary>
        public void remove_OnCncStart(IDGeneralFunctionsEvents_OnCncStartEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStartDelegate != null) && sinkHelper.m_OnCncStartDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if (count <= 1)
                            {
                                // The only listed helper has just been unadvised, so no cookie on
                                // this point is still held in the list when the wrapper is
                                // released.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStop handler by advising a new helper and listing it with its cookie.
        /// If this call runs Init, the list is replaced with a new empty one. That happens only
        /// when the point is null, and each path that nulls the point also nulls the list.
        /// </summary>
        public void add_OnCncStop(IDGeneralFunctionsEvents_OnCncStopEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStopDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStop subscription. If the matching helper sits in the middle of the
        /// list, the helpers after it move down one index and keep their cookies, and nothing else
        /// about them changes.
        /// </summary>
        public void remove_OnCncStop(IDGeneralFunctionsEvents_OnCncStopEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStopDelegate != null) && sinkHelper.m_OnCncStopDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncReset handler. OnCncReset, OnCncResetIndepChannel, OnCncReset2,
        /// OnCncResetIndepChannel2, OnCncResetCompleted and OnCncResetIndepChannelCompleted each
        /// have their own delegate slot, so adding to one never affects removal from another.
        /// </summary>
        public void add_OnCncReset(IDGeneralFunctionsEvents_OnCncResetEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncResetDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncReset subscription, comparing only the OnCncReset slot of each helper.
        /// </summary>
        public void remove_OnCncReset(IDGeneralFunctionsEvents_OnCncResetEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncResetDelegate != null) && sinkHelper.m_OnCncResetDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // The pre-removal count answers the same question a Count read after
                            // RemoveAt would, because nothing else changes the list while the
                            // monitor is held.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a ProgramActivated handler. The finally guarantees Monitor.Exit on every path,
        /// including a failed Init, a failed Advise or a failed list insert.
        /// </summary>
        public void add_ProgramActivated(IDGeneralFunctionsEvents_ProgramActivatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ProgramActivatedDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one ProgramActivated subscription. If Unadvise throws, the helper is already
        /// out of the list, the teardown branch is skipped, and the finally still exits the
        /// monitor.
        /// </summary>
        public void remove_ProgramActivated(IDGeneralFunctionsEvents_ProgramActivatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_ProgramActivatedDelegate != null) && sinkHelper.m_ProgramActivatedDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a GlobalErrorHandler handler, taking the same lazy-init, advise, record and
        /// list steps as the other events.
        /// </summary>
        public void add_GlobalErrorHandler(IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_GlobalErrorHandlerDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one GlobalErrorHandler subscription. Example: handler H is added twice, then
        /// removed once. The helper at index 0 is unadvised, the one now at index 0 stays advised,
        /// and count 2 keeps the connection point.
        /// </summary>
        public void remove_GlobalErrorHandler(IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_GlobalErrorHandlerDelegate != null) && sinkHelper.m_GlobalErrorHandlerDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStartIndepChannel handler. Nothing here checks whether the handler is
        /// already subscribed, so callers who want a single subscription must avoid repeated adds.
        /// </summary>
        public void add_OnCncStartIndepChannel(IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStartIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStartIndepChannel subscription. On the last helper overall, it returns
        /// the provider to its just-constructed state, apart from the container reference, which is
        /// kept.
        /// </summary>
        public void remove_OnCncStartIndepChannel(IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStartIndepChannelDelegate != null) && sinkHelper.m_OnCncStartIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStopIndepChannel handler. The helper's cookie is set from the out value
        /// before the helper becomes visible in the list.
        /// </summary>
        public void add_OnCncStopIndepChannel(IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStopIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStopIndepChannel subscription. The loop bound is the count captured on
        /// entry, and any further equal helper beyond the first match is left for the next call.
        /// </summary>
        public void remove_OnCncStopIndepChannel(IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStopIndepChannelDelegate != null) && sinkHelper.m_OnCncStopIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncResetIndepChannel handler. Init uses the same interface identifier
        /// whatever event triggered it, so every event here arrives through one connection point.
        /// </summary>
        public void add_OnCncResetIndepChannel(IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncResetIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncResetIndepChannel subscription. A null list skips the loop entirely,
        /// and an empty list runs no iterations.
        /// </summary>
        public void remove_OnCncResetIndepChannel(IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncResetIndepChannelDelegate != null) && sinkHelper.m_OnCncResetIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncEmcyRetract handler, registering a dedicated helper so that this
        /// subscription can later be ended on its own without disturbing others.
        /// </summary>
        public void add_OnCncEmcyRetract(IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncEmcyRetractDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncEmcyRetract subscription. Worked case: list [OnCncEmcyRetract A].
        /// count is 1 and the match is at index 0. The list becomes empty and the cookie is
        /// unadvised. Since 1 &lt;= 1, the wrapper is released and both fields are nulled.
        /// </summary>
        public void remove_OnCncEmcyRetract(IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncEmcyRetractDelegate != null) && sinkHelper.m_OnCncEmcyRetractDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncEmcyRetractIndepChannel handler. If it is the first add after a
        /// teardown, it is the call that triggers a new FindConnectionPoint through Init.
        /// </summary>
        public void add_OnCncEmcyRetractIndepChannel(IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncEmcyRetractIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncEmcyRetractIndepChannel subscription. Unadvise runs before the
        /// connection point is released, so the cookie is handed back while the wrapper is still
        /// held.
        /// </summary>
        public void remove_OnCncEmcyRetractIndepChannel(IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncEmcyRetractIndepChannelDelegate != null) && sinkHelper.m_OnCncEmcyRetractIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncSkip handler. OnCncSkip and OnCncSkip2 are separate slots with separate
        /// delegate types, so each needs its own add.
        /// </summary>
        public void add_OnCncSkip(IDGeneralFunctionsEvents_OnCncSkipEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncSkipDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncSkip subscription. Equal delegates are found by value, so any delegate
        /// for the same method and target removes it.
        /// </summary>
        public void remove_OnCncSkip(IDGeneralFunctionsEvents_OnCncSkipEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncSkipDelegate != null) && sinkHelper.m_OnCncSkipDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncSkipIndepChannel handler. The list grows by exactly one helper per call
        /// that completes.
        /// </summary>
        public void add_OnCncSkipIndepChannel(IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncSkipIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncSkipIndepChannel subscription. The list shrinks by exactly one helper
        /// on a matching call and stays the same otherwise.
        /// </summary>
        public void remove_OnCncSkipIndepChannel(IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncSkipIndepChannelDelegate != null) && sinkHelper.m_OnCncSkipIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncM01 handler. If this add follows a Dispose, the null connection point
        /// sends it through Init again, so the provider can take new subscriptions after disposal.
        /// </summary>
        public void add_OnCncM01(IDGeneralFunctionsEvents_OnCncM01EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncM01Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncM01 subscription. Only helpers whose OnCncM01 slot was filled by
        /// add_OnCncM01 can match, because OnCncM012 helpers use a different slot.
        /// </summary>
        public void remove_OnCncM01(IDGeneralFunctionsEvents_OnCncM01EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncM01Delegate != null) && sinkHelper.m_OnCncM01Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncM01IndepChannel handler in a new helper, finding the connection point
        /// on demand.
        /// </summary>
        public void add_OnCncM01IndepChannel(IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncM01IndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncM01IndepChannel subscription. Example: [OnCncM01IndepChannel X,
        /// OnCncM01IndepChannel2 X]. The second helper's add filled a different slot, so only index
        /// 0 matches, and count 2 keeps the point.
        /// </summary>
        public void remove_OnCncM01IndepChannel(IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncM01IndepChannelDelegate != null) && sinkHelper.m_OnCncM01IndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncAxisRecall handler. The helper is advised first and then listed, so the
        /// list order matches the order of successful Advise calls.
        /// </summary>
        public void add_OnCncAxisRecall(IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncAxisRecallDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncAxisRecall subscription under the monitor. Cleanup takes the same
        /// lock, so the two never walk the list at the same time.
        /// </summary>
        public void remove_OnCncAxisRecall(IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncAxisRecallDelegate != null) && sinkHelper.m_OnCncAxisRecallDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncAxisRecallIndepChannel handler. The monitor is held across the COM
        /// Advise call, so other add, remove and Cleanup calls on this provider wait for it.
        /// </summary>
        public void add_OnCncAxisRecallIndepChannel(IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncAxisRecallIndepChannelDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncAxisRecallIndepChannel subscription. The monitor is held across
        /// Unadvise too, and on the last helper also across ReleaseComObject.
        /// </summary>
        public void remove_OnCncAxisRecallIndepChannel(IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncAxisRecallIndepChannelDelegate != null) && sinkHelper.m_OnCncAxisRecallIndepChannelDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncCancelLagError handler. OnCncCancelLagError2 has its own add method and
        /// slot and is unaffected.
        /// </summary>
        public void add_OnCncCancelLagError(IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncCancelLagErrorDelegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncCancelLagError subscription. Example: one OnCncCancelLagError helper
        /// plus one OnCncCancelLagError2 helper. Removing the first sees count 2, so the connection
        /// point and the second helper remain.
        /// </summary>
        public void remove_OnCncCancelLagError(IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncCancelLagErrorDelegate != null) && sinkHelper.m_OnCncCancelLagErrorDelegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a JogIncrementWritten2 handler. The helper stored in the list is the same
        /// object passed to Advise, so the provider keeps a managed reference to the sink for as
        /// long as it is listed.
        /// </summary>
        public void add_JogIncrementWritten2(IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_JogIncrementWritten2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one JogIncrementWritten2 subscription. Once RemoveAt has run and this call
        /// returns, the provider holds no reference to the helper.
        /// </summary>
        public void remove_JogIncrementWritten2(IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_JogIncrementWritten2Delegate != null) && sinkHelper.m_JogIncrementWritten2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a CncModeWritten2 handler. It parallels add_CncModeWritten but fills the
        /// CncModeWritten2 slot with its own delegate type.
        /// </summary>
        public void add_CncModeWritten2(IDGeneralFunctionsEvents_CncModeWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_CncModeWritten2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one CncModeWritten2 subscription. A CncModeWritten handler built from the same
        /// method has a different delegate type and never matches here.
        /// </summary>
        public void remove_CncModeWritten2(IDGeneralFunctionsEvents_CncModeWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_CncModeWritten2Delegate != null) && sinkHelper.m_CncModeWritten2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a VariableWritten2 handler. Order inside the lock: lazy Init, new helper,
        /// Advise, cookie, handler, list insert.
        /// </summary>
        public void add_VariableWritten2(IDGeneralFunctionsEvents_VariableWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_VariableWritten2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one VariableWritten2 subscription. Order inside the lock: find the first match,
        /// RemoveAt, Unadvise, then teardown only if the pre-removal count was 1.
        /// </summary>
        public void remove_VariableWritten2(IDGeneralFunctionsEvents_VariableWritten2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_VariableWritten2Delegate != null) && sinkHelper.m_VariableWritten2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStart2 handler. An exception inside Init leaves both fields null, so
        /// the next add tries the lookup again.
        /// </summary>
        public void add_OnCncStart2(IDGeneralFunctionsEvents_OnCncStart2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStart2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStart2 subscription. Example: OnCncStart A and OnCncStart2 A are
        /// listed. This call skips index 0, matches index 1, and keeps the point because count was
        /// 2.
        /// </summary>
        public void remove_OnCncStart2(IDGeneralFunctionsEvents_OnCncStart2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStart2Delegate != null) && sinkHelper.m_OnCncStart2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStop2 handler. The returned cookie is the helper's only link back to
        /// its connection.
        /// </summary>
        public void add_OnCncStop2(IDGeneralFunctionsEvents_OnCncStop2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStop2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStop2 subscription. Teardown releases the point shared by all events,
        /// which affects no other subscription because the list has just become empty.
        /// </summary>
        public void remove_OnCncStop2(IDGeneralFunctionsEvents_OnCncStop2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStop2Delegate != null) && sinkHelper.m_OnCncStop2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncReset2 handler with its own helper. Helpers already listed for
        /// OnCncReset are left as they are.
        /// </summary>
        public void add_OnCncReset2(IDGeneralFunctionsEvents_OnCncReset2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncReset2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncReset2 subscription, matching through the OnCncReset2 slot alone.
        /// </summary>
        public void remove_OnCncReset2(IDGeneralFunctionsEvents_OnCncReset2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncReset2Delegate != null) && sinkHelper.m_OnCncReset2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // Example: the list held only this helper, so count is 1 and the
                            // shared point is released.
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches a ProgramActivated2 handler. Nothing on the add path limits the list size, so
        /// each call adds one more advised helper.
        /// </summary>
        public void add_ProgramActivated2(IDGeneralFunctionsEvents_ProgramActivated2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_ProgramActivated2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one ProgramActivated2 subscription. When the handler matches nothing, no
        /// teardown happens, even if the list holds a single helper of another event.
        /// </summary>
        public void remove_ProgramActivated2(IDGeneralFunctionsEvents_ProgramActivated2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_ProgramActivated2Delegate != null) && sinkHelper.m_ProgramActivated2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStartIndepChannel2 handler, using the shared connection point, or
        /// finding it first when none is held.
        /// </summary>
        public void add_OnCncStartIndepChannel2(IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStartIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStartIndepChannel2 subscription. The break follows the teardown
        /// branch, so a teardown that nulls the list is never followed by another list access in
        /// this loop.
        /// </summary>
        public void remove_OnCncStartIndepChannel2(IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStartIndepChannel2Delegate != null) && sinkHelper.m_OnCncStartIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncStopIndepChannel2 handler. The constructor stores only the container,
        /// so on a fresh provider the first add is where COM work on the connection point begins.
        /// </summary>
        public void add_OnCncStopIndepChannel2(IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncStopIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncStopIndepChannel2 subscription. After a Dispose the list is null, so
        /// this call then does nothing.
        /// </summary>
        public void remove_OnCncStopIndepChannel2(IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncStopIndepChannel2Delegate != null) && sinkHelper.m_OnCncStopIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncResetIndepChannel2 handler. Each event's add differs from the others
        /// only in which helper slot receives the handler.
        /// </summary>
        public void add_OnCncResetIndepChannel2(IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncResetIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncResetIndepChannel2 subscription. Example: three helpers, none for this
        /// event. The loop checks indexes 0 to 2, finds no match, and leaves everything unchanged.
        /// </summary>
        public void remove_OnCncResetIndepChannel2(IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncResetIndepChannel2Delegate != null) && sinkHelper.m_OnCncResetIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncEmcyRetract2 handler. A helper is listed only after its Advise
        /// succeeded, so every cookie Cleanup later unadvises came from a completed Advise.
        /// </summary>
        public void add_OnCncEmcyRetract2(IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncEmcyRetract2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncEmcyRetract2 subscription, unadvising the cookie recorded on the
        /// matched helper and no other.
        /// </summary>
        public void remove_OnCncEmcyRetract2(IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncEmcyRetract2Delegate != null) && sinkHelper.m_OnCncEmcyRetract2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Attaches an OnCncEmcyRetractIndepChannel2 handler, with the same flow as every other add
        /// method.
        /// </summary>
        public void add_OnCncEmcyRetractIndepChannel2(IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(helper, out pdwCookie);
                helper.m_dwCookie = pdwCookie;
                helper.m_OnCncEmcyRetractIndepChannel2Delegate = handler;
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Detaches one OnCncEmcyRetractIndepChannel2 subscription. On the final helper, teardown
        /// leaves the provider ready for a later add, which calls Init again.
        /// </summary>
        public void remove_OnCncEmcyRetractIndepChannel2(IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    for (int index = 0; index < count; index++)
                    {
                        IDGeneralFunctionsEvents_SinkHelper sinkHelper = (IDGeneralFunctionsEvents_SinkHelper) this.m_aEventSinkHelpers[index];
                        if (((sinkHelper.m_OnCncEmcyRetractIndepChannel2Delegate != null) && sinkHelper.m_OnCncEmcyRetractIndepChannel2Delegate.Equals(handler)))
                        {
                            this.m_aEventSinkHelpers.RemoveAt(index);
                            this.m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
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
                Monitor.Exit(this);
            }
        }
        
        // Constructors
        public IDGeneralFunctionsEvents_EventProvider(object container)
        {
            // Keeps the container for Init. If the object does not implement
            // IConnectionPointContainer, the cast throws InvalidCastException here at
            // construction. A null container passes the cast, and the failure then appears at the
            // first add, when Init calls FindConnectionPoint.
            this.m_ConnectionPointContainer = (IConnectionPointContainer) container;
        }
        
        /// <summary>
        /// Explicit interface event: += and -= on an IDGeneralFunctionsEvents_Event reference route
        /// to the public add_ and remove_ methods, which do all the locking and COM work.
        /// </summary>
        event IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler IDGeneralFunctionsEvents_Event.JogIncrementWritten
        {
            add { this.add_JogIncrementWritten(value); }
            remove { this.remove_JogIncrementWritten(value); }
        }

        event IDGeneralFunctionsEvents_CncModeWrittenEventHandler IDGeneralFunctionsEvents_Event.CncModeWritten
        {
            add { this.add_CncModeWritten(value); }
            remove { this.remove_CncModeWritten(value); }
        }

        event IDGeneralFunctionsEvents_VariableWrittenEventHandler IDGeneralFunctionsEvents_Event.VariableWritten
        {
            add { this.add_VariableWritten(value); }
            remove { this.remove_VariableWritten(value); }
        }

        /// <summary>
        /// OnCncStart and OnCncStart2 are separate events, and subscribing to one does not
        /// subscribe to the other.
        /// </summary>
        event IDGeneralFunctionsEvents_OnCncStartEventHandler IDGeneralFunctionsEvents_Event.OnCncStart
        {
            add { this.add_OnCncStart(value); }
            remove { this.remove_OnCncStart(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStopEventHandler IDGeneralFunctionsEvents_Event.OnCncStop
        {
            add { this.add_OnCncStop(value); }
            remove { this.remove_OnCncStop(value); }
        }

        event IDGeneralFunctionsEvents_OnCncResetEventHandler IDGeneralFunctionsEvents_Event.OnCncReset
        {
            add { this.add_OnCncReset(value); }
            remove { this.remove_OnCncReset(value); }
        }

        event IDGeneralFunctionsEvents_ProgramActivatedEventHandler IDGeneralFunctionsEvents_Event.ProgramActivated
        {
            add { this.add_ProgramActivated(value); }
            remove { this.remove_ProgramActivated(value); }
        }

        /// <summary>
        /// As with every event here, unsubscribing a handler that was never added is a silent
        /// no-op.
        /// </summary>
        event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler IDGeneralFunctionsEvents_Event.GlobalErrorHandler
        {
            add { this.add_GlobalErrorHandler(value); }
            remove { this.remove_GlobalErrorHandler(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStartIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncStartIndepChannel
        {
            add { this.add_OnCncStartIndepChannel(value); }
            remove { this.remove_OnCncStartIndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStopIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncStopIndepChannel
        {
            add { this.add_OnCncStopIndepChannel(value); }
            remove { this.remove_OnCncStopIndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncResetIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncResetIndepChannel
        {
            add { this.add_OnCncResetIndepChannel(value); }
            remove { this.remove_OnCncResetIndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncEmcyRetractEventHandler IDGeneralFunctionsEvents_Event.OnCncEmcyRetract
        {
            add { this.add_OnCncEmcyRetract(value); }
            remove { this.remove_OnCncEmcyRetract(value); }
        }

        event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncEmcyRetractIndepChannel
        {
            add { this.add_OnCncEmcyRetractIndepChannel(value); }
            remove { this.remove_OnCncEmcyRetractIndepChannel(value); }
        }

        /// <summary>
        /// Each += through this accessor creates one more helper, even for a handler already
        /// subscribed.
        /// </summary>
        event IDGeneralFunctionsEvents_OnCncSkipEventHandler IDGeneralFunctionsEvents_Event.OnCncSkip
        {
            add { this.add_OnCncSkip(value); }
            remove { this.remove_OnCncSkip(value); }
        }

        event IDGeneralFunctionsEvents_OnCncSkipIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncSkipIndepChannel
        {
            add { this.add_OnCncSkipIndepChannel(value); }
            remove { this.remove_OnCncSkipIndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncM01EventHandler IDGeneralFunctionsEvents_Event.OnCncM01
        {
            add { this.add_OnCncM01(value); }
            remove { this.remove_OnCncM01(value); }
        }

        event IDGeneralFunctionsEvents_OnCncM01IndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncM01IndepChannel
        {
            add { this.add_OnCncM01IndepChannel(value); }
            remove { this.remove_OnCncM01IndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncAxisRecallEventHandler IDGeneralFunctionsEvents_Event.OnCncAxisRecall
        {
            add { this.add_OnCncAxisRecall(value); }
            remove { this.remove_OnCncAxisRecall(value); }
        }

        event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannelEventHandler IDGeneralFunctionsEvents_Event.OnCncAxisRecallIndepChannel
        {
            add { this.add_OnCncAxisRecallIndepChannel(value); }
            remove { this.remove_OnCncAxisRecallIndepChannel(value); }
        }

        event IDGeneralFunctionsEvents_OnCncCancelLagErrorEventHandler IDGeneralFunctionsEvents_Event.OnCncCancelLagError
        {
            add { this.add_OnCncCancelLagError(value); }
            remove { this.remove_OnCncCancelLagError(value); }
        }

        /// <summary>
        /// JogIncrementWritten2 is distinct from JogIncrementWritten, with its own delegate type
        /// and helper slot.
        /// </summary>
        event IDGeneralFunctionsEvents_JogIncrementWritten2EventHandler IDGeneralFunctionsEvents_Event.JogIncrementWritten2
        {
            add { this.add_JogIncrementWritten2(value); }
            remove { this.remove_JogIncrementWritten2(value); }
        }

        event IDGeneralFunctionsEvents_CncModeWritten2EventHandler IDGeneralFunctionsEvents_Event.CncModeWritten2
        {
            add { this.add_CncModeWritten2(value); }
            remove { this.remove_CncModeWritten2(value); }
        }

        event IDGeneralFunctionsEvents_VariableWritten2EventHandler IDGeneralFunctionsEvents_Event.VariableWritten2
        {
            add { this.add_VariableWritten2(value); }
            remove { this.remove_VariableWritten2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStart2EventHandler IDGeneralFunctionsEvents_Event.OnCncStart2
        {
            add { this.add_OnCncStart2(value); }
            remove { this.remove_OnCncStart2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStop2EventHandler IDGeneralFunctionsEvents_Event.OnCncStop2
        {
            add { this.add_OnCncStop2(value); }
            remove { this.remove_OnCncStop2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncReset2EventHandler IDGeneralFunctionsEvents_Event.OnCncReset2
        {
            add { this.add_OnCncReset2(value); }
            remove { this.remove_OnCncReset2(value); }
        }

        event IDGeneralFunctionsEvents_ProgramActivated2EventHandler IDGeneralFunctionsEvents_Event.ProgramActivated2
        {
            add { this.add_ProgramActivated2(value); }
            remove { this.remove_ProgramActivated2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStartIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncStartIndepChannel2
        {
            add { this.add_OnCncStartIndepChannel2(value); }
            remove { this.remove_OnCncStartIndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncStopIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncStopIndepChannel2
        {
            add { this.add_OnCncStopIndepChannel2(value); }
            remove { this.remove_OnCncStopIndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncResetIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncResetIndepChannel2
        {
            add { this.add_OnCncResetIndepChannel2(value); }
            remove { this.remove_OnCncResetIndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncEmcyRetract2EventHandler IDGeneralFunctionsEvents_Event.OnCncEmcyRetract2
        {
            add { this.add_OnCncEmcyRetract2(value); }
            remove { this.remove_OnCncEmcyRetract2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncEmcyRetractIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncEmcyRetractIndepChannel2
        {
            add { this.add_OnCncEmcyRetractIndepChannel2(value); }
            remove { this.remove_OnCncEmcyRetractIndepChannel2(value); }
        }

        /// <summary>
        /// Routes to the first add and remove pair in the class.
        /// </summary>
        event IDGeneralFunctionsEvents_OnCncSkip2EventHandler IDGeneralFunctionsEvents_Event.OnCncSkip2
        {
            add { this.add_OnCncSkip2(value); }
            remove { this.remove_OnCncSkip2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncSkipIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncSkipIndepChannel2
        {
            add { this.add_OnCncSkipIndepChannel2(value); }
            remove { this.remove_OnCncSkipIndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncM012EventHandler IDGeneralFunctionsEvents_Event.OnCncM012
        {
            add { this.add_OnCncM012(value); }
            remove { this.remove_OnCncM012(value); }
        }

        event IDGeneralFunctionsEvents_OnCncM01IndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncM01IndepChannel2
        {
            add { this.add_OnCncM01IndepChannel2(value); }
            remove { this.remove_OnCncM01IndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncAxisRecall2EventHandler IDGeneralFunctionsEvents_Event.OnCncAxisRecall2
        {
            add { this.add_OnCncAxisRecall2(value); }
            remove { this.remove_OnCncAxisRecall2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncAxisRecallIndepChannel2EventHandler IDGeneralFunctionsEvents_Event.OnCncAxisRecallIndepChannel2
        {
            add { this.add_OnCncAxisRecallIndepChannel2(value); }
            remove { this.remove_OnCncAxisRecallIndepChannel2(value); }
        }

        event IDGeneralFunctionsEvents_OnCncCancelLagError2EventHandler IDGeneralFunctionsEvents_Event.OnCncCancelLagError2
        {
            add { this.add_OnCncCancelLagError2(value); }
            remove { this.remove_OnCncCancelLagError2(value); }
        }

        event IDGeneralFunctionsEvents_OnSkipLevelWrittenEventHandler IDGeneralFunctionsEvents_Event.OnSkipLevelWritten
        {
            add { this.add_OnSkipLevelWritten(value); }
            remove { this.remove_OnSkipLevelWritten(value); }
        }

        event IDGeneralFunctionsEvents_OnCncResetCompletedEventHandler IDGeneralFunctionsEvents_Event.OnCncResetCompleted
        {
            add { this.add_OnCncResetCompleted(value); }
            remove { this.remove_OnCncResetCompleted(value); }
        }

        /// <summary>
        /// Routes to the OnCncResetIndepChannelCompleted pair, which shares the list and connection
        /// point with all the other events.
        /// </summary>
        event IDGeneralFunctionsEvents_OnCncResetIndepChannelCompletedEventHandler IDGeneralFunctionsEvents_Event.OnCncResetIndepChannelCompleted
        {
            add { this.add_OnCncResetIndepChannelCompleted(value); }
            remove { this.remove_OnCncResetIndepChannelCompleted(value); }
        }

        /// <summary>
        /// Tears down every subscription at once. Under the same monitor as add and remove, it
        /// unadvises each listed helper's cookie, releases the connection point wrapper and nulls
        /// both fields. It returns at once when no connection point is held, so calling it twice,
        /// or before any add, does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                // A null point means Init never ran or teardown already happened, and the list is
                // then null as well. The foreach below would throw on a null list without this
                // return.
                if (this.m_ConnectionPoint == null)
                    return;
                // Helpers stay in the list while it is enumerated. The whole list is dropped
                // afterwards rather than removing entries one by one, which would invalidate the
                // enumerator.
                foreach (IDGeneralFunctionsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // Same release guard as the remove methods use.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                // Leaves the provider in its constructed state, so a later add runs Init again.
                this.m_aEventSinkHelpers = null;
            }
        }

        // IDisposable Interface
        public void Dispose()
        {
            // Cleanup unadvises every sink and releases the connection point, so Dispose runs that
            // cleanup immediately. SuppressFinalize then stops
            // the garbage collector from running it a second time.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
