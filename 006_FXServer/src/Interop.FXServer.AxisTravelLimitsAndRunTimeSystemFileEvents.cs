/*
 * Bridges COM connection-point events to .NET delegates. A sink helper implements a COM event
 * interface and forwards each incoming callback to whichever delegate field has been set on it;
 * callbacks whose field is null are ignored. The event provider wraps a source object that exposes
 * IConnectionPointContainer and looks up its connection point lazily on the first subscription.
 * For every handler added, it advises a separate IDRunTimeSystemFileEvents_SinkHelper and keeps
 * it, with its cookie, in a shared list. Removing a handler unadvises its helper, and removing the
 * last helper or calling Dispose releases the connection point, so the next subscription starts
 * again through Init. Every subscription change holds the monitor on the provider instance.
 */
using System;
using System.Threading;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Collections;

namespace FXServer
{
    /// <summary>
    /// Sink object for the IDAxisTravelLimitsEvents interface. ClassInterfaceType.None means COM
    /// callers reach it only through the interfaces it implements, and FHidden marks the type as
    /// hidden in the type library. Each of the four callbacks checks its own delegate field and
    /// passes its arguments through unchanged. A helper with only one field set therefore reacts to
    /// that event alone and drops the others.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden), ClassInterface(ClassInterfaceType.None)]
    public sealed class IDAxisTravelLimitsEvents_SinkHelper : IDAxisTravelLimitsEvents
    {
        /// <summary>
        /// The delegate fields are public so the code that creates a helper can assign the one it
        /// needs after construction. A null field turns the matching callback into a no-op.
        /// </summary>
        public IDAxisTravelLimitsEvents_DynValueChangedEventHandler m_DynValueChangedDelegate;
        public IDAxisTravelLimitsEvents_StaticValueChangedEventHandler m_StaticValueChangedDelegate;
        public IDAxisTravelLimitsEvents_StaticValueChanged2EventHandler m_StaticValueChanged2Delegate;
        public IDAxisTravelLimitsEvents_ReadOnceDynValueEventHandler m_ReadOnceDynValueDelegate;
        /// <summary>
        /// Holds the cookie that IConnectionPoint.Advise returned for this helper. Unadvise
        /// identifies the advised sink by this value, so it has to be stored before the helper can
        /// be detached later.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Called by the event source. It passes both values to m_DynValueChangedDelegate in the
        /// order they arrived.
        /// </summary>
        public void DynValueChanged(object dynvalue, object dynvalue2)
        {
            // Without this check, a callback for an event with no subscriber would invoke a null
            // delegate and throw NullReferenceException back into the calling source.
            if (m_DynValueChangedDelegate != null)
            {
                m_DynValueChangedDelegate(dynvalue, dynvalue2);
            }
        }

        /// <summary>
        /// Uses the same check-and-forward pattern as DynValueChanged, with
        /// m_StaticValueChangedDelegate as the target.
        /// </summary>
        public void StaticValueChanged(object staticvalue, object staticvalue2)
        {
            if (m_StaticValueChangedDelegate != null)
            {
                m_StaticValueChangedDelegate(staticvalue, staticvalue2);
            }
        }

        /// <summary>
        /// Indexed variant. The index goes to the delegate exactly as received, and no range check
        /// is done here.
        /// </summary>
        public void StaticValueChanged2(int index, object staticvalue, object staticvalue2)
        {
            if (m_StaticValueChanged2Delegate != null)
            {
                m_StaticValueChanged2Delegate(index, staticvalue, staticvalue2);
            }
        }

        /// <summary>
        /// Forwards the index and both values to m_ReadOnceDynValueDelegate when that field is set.
        /// </summary>
        public void ReadOnceDynValue(int index, object dynvalue, object dynvalue2)
        {
            if (m_ReadOnceDynValueDelegate != null)
            {
                m_ReadOnceDynValueDelegate(index, dynvalue, dynvalue2);
            }
        }

        /// <summary>
        /// Because the constructor is internal, only code in this assembly can create helpers. All
        /// fields start cleared, so a new helper forwards nothing until one delegate field is
        /// assigned.
        /// </summary>
        internal IDAxisTravelLimitsEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_DynValueChangedDelegate = null;
            m_StaticValueChangedDelegate = null;
            m_StaticValueChanged2Delegate = null;
            m_ReadOnceDynValueDelegate = null;
        }
    }

    internal sealed partial class IDRunTimeSystemFileEvents_EventProvider : IDRunTimeSystemFileEvents_Event, IDisposable
    {
        /// <summary>
        /// Holds the source object cast in the constructor. Init asks it for the connection point,
        /// and because it is kept for the provider's whole lifetime, a provider that was torn down
        /// can reconnect on a later add.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one IDRunTimeSystemFileEvents_SinkHelper per successful add, in subscription
        /// order, mixing helpers for all eleven events. It is null before the first add, after the
        /// last helper is removed, and after Cleanup. The add methods rely on Init creating it
        /// whenever m_ConnectionPoint was null.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// The connection point shared by every helper in the list. All Advise and Unadvise calls
        /// go through it, and it is set back to null together with the list.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point for the event interface named by the GUID below, then
        /// starts an empty helper list. Callers hold the provider's monitor and call it only when
        /// m_ConnectionPoint is null, so it never replaces a list that still holds advised helpers.
        /// </summary>
        private void Init()
        {
            IConnectionPoint ppcp = null;
            // Interface ID of the outgoing event interface, built from its 16-byte form.
            // FindConnectionPoint selects the connection point by this value.
            Guid riid = new Guid(new byte[16]
            {
         (byte) 137,
         (byte) 220,
         (byte) 173,
         (byte) 0,
         (byte) 36,
         (byte) 229,
         (byte) 54,
         (byte) 76,
         (byte) 149,
         (byte) 14,
         (byte) 49,
         (byte) 196,
         (byte) 118,
         (byte) 133,
         (byte) 0,
         (byte) 217
            });
            // The ComTypes declaration of FindConnectionPoint reports a failed HRESULT as an
            // exception. If the source offers no matching connection point, this call throws
            // before either field below is assigned.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref riid, out ppcp);
            this.m_ConnectionPoint = ppcp;
            // The list is created only after a successful lookup, so a failed lookup leaves the
            // provider unconnected.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Subscribes one DownloadFileFinished handler. Each call advises a brand-new helper with
        /// its own cookie, even when the same delegate is added again. A handler added twice is
        /// therefore attached through two helpers and needs two removes.
        /// </summary>
        public void add_DownloadFileFinished(IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler handler)
        {
            // Taking the monitor on this instance serializes all add and remove methods, which
            // share m_ConnectionPoint and m_aEventSinkHelpers. Cleanup's lock(this) takes the same
            // monitor.
            Monitor.Enter(this);
            try
            {
                // Connects lazily. Init runs on the first add, and again on the first add after
                // the last remove or after Cleanup.
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                // If Advise throws, the finally block still releases the monitor, and the helper
                // never reaches the list, so nothing is left that later code would try to
                // unadvise.
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                // The cookie is stored on the helper because the remove methods and Cleanup need
                // it for Unadvise.
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                // Only this event's delegate field is assigned, so each helper serves exactly one
                // handler of one event.
                runTimeSystemFileEventsSinkHelper.m_DownloadFileFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes one DownloadFileFinished handler. It scans the list from the front for the
        /// first helper whose field for this event equals the handler, detaches that helper, and
        /// stops. A handler that was never added, or a null handler, leaves the list unchanged.
        /// </summary>
        public void remove_DownloadFileFinished(IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // A null list means nothing is subscribed, either because nothing was ever
                // connected or because the provider was already torn down. In that case the call
                // does nothing.
                if (this.m_aEventSinkHelpers != null)
                {
                    // The count is taken before any removal. It is compared below to tell whether
                    // the matched helper was the last one in the list.
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Helpers created for other events have this field unset and are
                            // skipped. Delegate equality compares target and method, so a
                            // different delegate instance built from the same method and target
                            // still matches.
                            if (runTimeSystemFileEventsSinkHelper.m_DownloadFileFinishedDelegate != null && runTimeSystemFileEventsSinkHelper.m_DownloadFileFinishedDelegate.Equals(handler))
                            {
                                // The list removal and the Unadvise both happen under the monitor,
                                // so no concurrent add or remove can observe one step without the
                                // other.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                // count counts helpers for every event, so a count of 1 or less
                                // means this helper was the only one left in the whole provider.
                                // Example: A (DownloadFileFinished) and B (FileDeleted) are added;
                                // removing A sees count 2 and keeps the connection, and removing B
                                // next sees count 1 and tears it down.
                                if (count <= 1)
                                {
                                    // Marshal.ReleaseComObject throws for an object that is not a
                                    // COM wrapper, hence the IsComObject check. Releasing drops
                                    // the wrapper's reference to the connection point.
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    // Both fields are cleared together, so the next add runs Init
                                    // again and gets a fresh connection point and list.
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Follows the same add pattern as DownloadFileFinished, but stores the handler in
        /// m_UploadFileFinishedDelegate of a new helper.
        /// </summary>
        public void add_UploadFileFinished(IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                // The new helper joins the existing connection point if one is already open. Only
                // the first subscriber of any event pays for Init.
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_UploadFileFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Mirrors remove_DownloadFileFinished but matches on m_UploadFileFinishedDelegate. Helpers
        /// for other events are stepped over, not removed.
        /// </summary>
        public void remove_UploadFileFinished(IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // The null test comes first, so helpers that serve other events never
                            // have Equals called on their unset field.
                            if (runTimeSystemFileEventsSinkHelper.m_UploadFileFinishedDelegate != null && runTimeSystemFileEventsSinkHelper.m_UploadFileFinishedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                // The connection point stays open while any event still has a
                                // helper, whichever event that is.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a DirectoryEntry handler through its own helper. The handler is stored in
        /// m_DirectoryEntryDelegate once Advise has returned a cookie.
        /// </summary>
        public void add_DirectoryEntry(IDRunTimeSystemFileEvents_DirectoryEntryEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // If an earlier Init threw, m_ConnectionPoint is still null here, so this add
                // attempts the lookup again.
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_DirectoryEntryDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose m_DirectoryEntryDelegate equals the handler. At most one
        /// helper is detached per call.
        /// </summary>
        public void remove_DirectoryEntry(IDRunTimeSystemFileEvents_DirectoryEntryEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_DirectoryEntryDelegate != null && runTimeSystemFileEventsSinkHelper.m_DirectoryEntryDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise uses the cookie saved at add time, so it detaches
                                // exactly this helper and leaves any other helper for the same
                                // handler in place.
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a DirectoryCreated handler. Adding the same delegate twice creates two
        /// helpers, and the source then calls the handler twice per event.
        /// </summary>
        public void add_DirectoryCreated(IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_DirectoryCreatedDelegate = handler;
                // The helper enters the list only after Advise has succeeded, so every listed
                // helper holds a valid cookie.
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Detaches one DirectoryCreated subscription by matching m_DirectoryCreatedDelegate.
        /// Removing a handler that is not present leaves the list and the connection untouched.
        /// </summary>
        public void remove_DirectoryCreated(IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_DirectoryCreatedDelegate != null && runTimeSystemFileEventsSinkHelper.m_DirectoryCreatedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                // If this was the last helper of any kind, the shared connection
                                // point is released here rather than being kept idle.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Subscribes a DirectoryRenamed handler, storing it in m_DirectoryRenamedDelegate.
        /// </summary>
        public void add_DirectoryRenamed(IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_DirectoryRenamedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Unsubscribes a DirectoryRenamed handler. The scan order follows subscription order, so
        /// the oldest matching helper is the one detached.
        /// </summary>
        public void remove_DirectoryRenamed(IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // A match requires the same delegate on this event's field. A handler
                            // registered under another event is not found here, even if it is the
                            // same method.
                            if (runTimeSystemFileEventsSinkHelper.m_DirectoryRenamedDelegate != null && runTimeSystemFileEventsSinkHelper.m_DirectoryRenamedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a DirectoryDeleted handler, following the same lock, lazy Init, Advise and list
        /// steps as the other add methods.
        /// </summary>
        public void add_DirectoryDeleted(IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_DirectoryDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one DirectoryDeleted handler, matching on m_DirectoryDeletedDelegate.
        /// </summary>
        public void remove_DirectoryDeleted(IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_DirectoryDeletedDelegate != null && runTimeSystemFileEventsSinkHelper.m_DirectoryDeletedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                // Example: with three helpers listed, count is 3, so only this
                                // helper is unadvised and the other two keep the connection open.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a FileRenamed handler, storing it in m_FileRenamedDelegate on its own helper.
        /// </summary>
        public void add_FileRenamed(IDRunTimeSystemFileEvents_FileRenamedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_FileRenamedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one FileRenamed handler. When the list is already null, the method returns
        /// without touching the connection point.
        /// </summary>
        public void remove_FileRenamed(IDRunTimeSystemFileEvents_FileRenamedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Matching stops at the first equal delegate, so a duplicate
                            // registration further down the list survives this call.
                            if (runTimeSystemFileEventsSinkHelper.m_FileRenamedDelegate != null && runTimeSystemFileEventsSinkHelper.m_FileRenamedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a FileDeleted handler, storing it in m_FileDeletedDelegate on a new helper.
        /// </summary>
        public void add_FileDeleted(IDRunTimeSystemFileEvents_FileDeletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_FileDeletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one FileDeleted handler, matching on m_FileDeletedDelegate.
        /// </summary>
        public void remove_FileDeleted(IDRunTimeSystemFileEvents_FileDeletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_FileDeletedDelegate != null && runTimeSystemFileEventsSinkHelper.m_FileDeletedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    // The IsComObject test also covers a connection point that is
                                    // a managed object, for which no wrapper reference needs
                                    // releasing.
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a DirectoryReaded handler, storing it in m_DirectoryReadedDelegate.
        /// </summary>
        public void add_DirectoryReaded(IDRunTimeSystemFileEvents_DirectoryReadedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_DirectoryReadedDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one DirectoryReaded handler. Helpers of every other event are skipped by the
        /// null and Equals test.
        /// </summary>
        public void remove_DirectoryReaded(IDRunTimeSystemFileEvents_DirectoryReadedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_DirectoryReadedDelegate != null && runTimeSystemFileEventsSinkHelper.m_DirectoryReadedDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                // Whether the connection is torn down depends on the list count
                                // read before the removal, not on the count afterwards.
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a SysFileMapEntry handler, storing it in m_SysFileMapEntryDelegate on a new helper.
        /// </summary>
        public void add_SysFileMapEntry(IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_SysFileMapEntryDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one SysFileMapEntry handler, matching on m_SysFileMapEntryDelegate.
        /// </summary>
        public void remove_SysFileMapEntry(IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_SysFileMapEntryDelegate != null && runTimeSystemFileEventsSinkHelper.m_SysFileMapEntryDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds a SysFileMapRead handler, storing it in m_SysFileMapReadDelegate on a new helper.
        /// </summary>
        public void add_SysFileMapRead(IDRunTimeSystemFileEvents_SysFileMapReadEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                    this.Init();
                IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = new IDRunTimeSystemFileEvents_SinkHelper();
                int pdwCookie = 0;
                this.m_ConnectionPoint.Advise(runTimeSystemFileEventsSinkHelper, out pdwCookie);
                runTimeSystemFileEventsSinkHelper.m_dwCookie = pdwCookie;
                runTimeSystemFileEventsSinkHelper.m_SysFileMapReadDelegate = handler;
                this.m_aEventSinkHelpers.Add(runTimeSystemFileEventsSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one SysFileMapRead handler, matching on m_SysFileMapReadDelegate.
        /// </summary>
        public void remove_SysFileMapRead(IDRunTimeSystemFileEvents_SysFileMapReadEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count = this.m_aEventSinkHelpers.Count;
                    int index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemFileEvents_SinkHelper runTimeSystemFileEventsSinkHelper = (IDRunTimeSystemFileEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (runTimeSystemFileEventsSinkHelper.m_SysFileMapReadDelegate != null && runTimeSystemFileEventsSinkHelper.m_SysFileMapReadDelegate.Equals(handler))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(runTimeSystemFileEventsSinkHelper.m_dwCookie);
                                if (count <= 1)
                                {
                                    if (Marshal.IsComObject(this.m_ConnectionPoint))
                                        Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    // After this point, the provider is in the same state as a
                                    // freshly constructed one.
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = (ArrayList)null;
                                    break;
                                }
                                else
                                    break;
                            }
                            else
                                ++index;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Keeps the source as an IConnectionPointContainer. The cast throws InvalidCastException
        /// if the object does not support that interface. No connection is made here; the first add
        /// does that through Init.
        /// </summary>
        public IDRunTimeSystemFileEvents_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }

        /// <summary>
        /// Explicit implementations of IDRunTimeSystemFileEvents_Event. The += and -= operators on
        /// the interface route to the locked add_ and remove_ methods above, so every subscription
        /// goes through the per-handler advise logic.
        /// </summary>
        event IDRunTimeSystemFileEvents_DownloadFileFinishedEventHandler IDRunTimeSystemFileEvents_Event.DownloadFileFinished
        {
            add { this.add_DownloadFileFinished(value); }
            remove { this.remove_DownloadFileFinished(value); }
        }

        /// <summary>
        /// UploadFileFinished subscriptions go to add_UploadFileFinished and
        /// remove_UploadFileFinished.
        /// </summary>
        event IDRunTimeSystemFileEvents_UploadFileFinishedEventHandler IDRunTimeSystemFileEvents_Event.UploadFileFinished
        {
            add { this.add_UploadFileFinished(value); }
            remove { this.remove_UploadFileFinished(value); }
        }

        /// <summary>
        /// DirectoryEntry is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_DirectoryEntryEventHandler IDRunTimeSystemFileEvents_Event.DirectoryEntry
        {
            add { this.add_DirectoryEntry(value); }
            remove { this.remove_DirectoryEntry(value); }
        }

        /// <summary>
        /// DirectoryCreated is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_DirectoryCreatedEventHandler IDRunTimeSystemFileEvents_Event.DirectoryCreated
        {
            add { this.add_DirectoryCreated(value); }
            remove { this.remove_DirectoryCreated(value); }
        }

        /// <summary>
        /// DirectoryRenamed is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_DirectoryRenamedEventHandler IDRunTimeSystemFileEvents_Event.DirectoryRenamed
        {
            add { this.add_DirectoryRenamed(value); }
            remove { this.remove_DirectoryRenamed(value); }
        }

        /// <summary>
        /// DirectoryDeleted is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_DirectoryDeletedEventHandler IDRunTimeSystemFileEvents_Event.DirectoryDeleted
        {
            add { this.add_DirectoryDeleted(value); }
            remove { this.remove_DirectoryDeleted(value); }
        }

        /// <summary>
        /// FileRenamed is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_FileRenamedEventHandler IDRunTimeSystemFileEvents_Event.FileRenamed
        {
            add { this.add_FileRenamed(value); }
            remove { this.remove_FileRenamed(value); }
        }

        /// <summary>
        /// FileDeleted is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_FileDeletedEventHandler IDRunTimeSystemFileEvents_Event.FileDeleted
        {
            add { this.add_FileDeleted(value); }
            remove { this.remove_FileDeleted(value); }
        }

        /// <summary>
        /// DirectoryReaded is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_DirectoryReadedEventHandler IDRunTimeSystemFileEvents_Event.DirectoryReaded
        {
            add { this.add_DirectoryReaded(value); }
            remove { this.remove_DirectoryReaded(value); }
        }

        /// <summary>
        /// SysFileMapEntry is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_SysFileMapEntryEventHandler IDRunTimeSystemFileEvents_Event.SysFileMapEntry
        {
            add { this.add_SysFileMapEntry(value); }
            remove { this.remove_SysFileMapEntry(value); }
        }

        /// <summary>
        /// SysFileMapRead is routed to its own pair of methods.
        /// </summary>
        event IDRunTimeSystemFileEvents_SysFileMapReadEventHandler IDRunTimeSystemFileEvents_Event.SysFileMapRead
        {
            add { this.add_SysFileMapRead(value); }
            remove { this.remove_SysFileMapRead(value); }
        }

        /// <summary>
        /// Detaches every remaining helper in one pass and releases the connection point. If
        /// nothing is connected, it returns at once, so calling it again after it has run does
        /// nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Each helper is unadvised by its own cookie, whichever event it served. The list
                // is not modified during the loop; it is dropped only afterwards.
                foreach (IDRunTimeSystemFileEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                // Clearing both fields resets the provider to its unconnected state, so a later
                // add reconnects through Init.
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// A provider can take new subscriptions after Dispose, because Cleanup only resets its
        /// state to unconnected.
        /// </summary>
        public void Dispose()
        {
            // Runs this object's Cleanup. The following SuppressFinalize stops
            // the garbage collector from running it a second time.
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
