/*
 * Connects COM connection-point events to .NET delegates. IDRunTimeSystemEvents_EventProvider
 * wraps an object cast to IConnectionPointContainer. The first handler added for any event looks
 * up one connection point, and each add then advises a new IDRunTimeSystemEvents_SinkHelper that
 * holds that one delegate and the cookie Advise returned. A remove finds the first helper whose
 * delegate for that event equals the handler and unadvises its cookie; if that helper was the last
 * one in the list, it also releases the connection point so a later add starts over with Init.
 * IDDriveTestpointEvents_SinkHelper is a sink of the same shape for another event interface: each
 * callback passes its arguments to the matching delegate field when one is set.
 */
namespace FXServer
{

    using System;
    using System.Runtime.InteropServices;
    using System.Threading;

    /// <summary>
    /// The type is hidden from type-library browsing and exposes no class interface, so COM callers
    /// reach it only through IDDriveTestpointEvents. Whoever advises it fills in the public fields.
    /// A callback whose delegate field is still null returns without doing anything.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDDriveTestpointEvents_SinkHelper : IDDriveTestpointEvents
    {
        /// <summary>
        /// This is the target of ReadDriveTPSettingChanged, and null means that callback is
        /// ignored. The three delegate fields are independent, so one helper can forward any subset
        /// of the three callbacks.
        /// </summary>
        public IDDriveTestpointEvents_ReadDriveTPSettingChangedEventHandler m_ReadDriveTPSettingChangedDelegate;
        public IDDriveTestpointEvents_ReadTestpointValueChangedEventHandler m_ReadTestpointValueChangedDelegate;
        public IDDriveTestpointEvents_TestpointSettingChangedEventHandler m_TestpointSettingChangedDelegate;
        /// <summary>
        /// Holds the cookie from the IConnectionPoint.Advise call that registered this helper, kept
        /// so the same registration can later be passed to Unadvise. It is 0 until assigned.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Passes DriveId and both setting objects through unchanged. The object parameters are
        /// whatever the COM source marshals, and this method does not inspect them.
        /// </summary>
        public void ReadDriveTPSettingChanged(short DriveId, object readDriveTPSettings, object writeDriveTPSettings)
        {
            // Without a delegate the notification is dropped rather than reported back to the
            // source. An exception thrown by a handler leaves this method and reaches the interop
            // layer that made the call.
            if (m_ReadDriveTPSettingChangedDelegate != null)
            {
                m_ReadDriveTPSettingChangedDelegate(DriveId, readDriveTPSettings, writeDriveTPSettings);
                return;
            }
            return;
        }

        /// <summary>
        /// Forwards the two value objects in the order they arrive, under the same null rule as the
        /// other callbacks.
        /// </summary>
        public void ReadTestpointValueChanged(object readDriveTPValues, object writeDriveTPValues)
        {
            if (m_ReadTestpointValueChangedDelegate != null)
            {
                m_ReadTestpointValueChangedDelegate(readDriveTPValues, writeDriveTPValues);
                return;
            }
            return;
        }

        /// <summary>
        /// This notification carries no data, so the handler learns only that the event occurred.
        /// </summary>
        public void TestpointSettingChanged()
        {
            if (m_TestpointSettingChangedDelegate != null)
            {
                m_TestpointSettingChangedDelegate();
                return;
            }
            return;
        }

        /// <summary>
        /// The constructor is internal, so only code in this assembly can create helpers. A new
        /// helper starts with cookie 0 and no delegates, which makes every callback a no-op until
        /// fields are assigned.
        /// </summary>
        internal IDDriveTestpointEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_ReadDriveTPSettingChangedDelegate = null;
            this.m_ReadTestpointValueChangedDelegate = null;
            this.m_TestpointSettingChangedDelegate = null;
        }
    }
    internal sealed partial class IDRunTimeSystemEvents_EventProvider : IDRunTimeSystemEvents_Event, IDisposable
    {

        /// <summary>
        /// Set once by the constructor. Init queries it again each time m_ConnectionPoint has been
        /// reset to null.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one IDRunTimeSystemEvents_SinkHelper per successful add, in add order, and each of
        /// those has exactly one delegate field set. The list is null before the first add and
        /// after the last remove or Cleanup, and it is non-null whenever m_ConnectionPoint is.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Connection point for the runtime-system event interface, shared by the helpers of all
        /// events. Null means this provider has no advise outstanding, so the next add must call
        /// Init.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Looks up the connection point and starts a new, empty helper list. It is called only
        /// from the add methods, under the monitor, and only when m_ConnectionPoint is null.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCPOut = null;
            // Identifier of the source interface, built from a fixed 16-byte array. The
            // container's FindConnectionPoint must recognise it.
            Guid tmp = new Guid(new byte[] { 252, 42, 161, 21, 107, 186, 125, 68, 173, 143, 24, 116, 149, 15, 89, 242 });
            // The ComTypes declaration returns void, so a failing HRESULT arrives here as an
            // exception. In that case m_ConnectionPoint stays null and the calling add throws
            // without registering anything, so the next add looks the point up again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp, out pCPOut);
            this.m_ConnectionPoint = pCPOut;
            // A new list is created only here, and every path that reaches this line has already
            // left the old list null.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
            return;
        }

        /// <summary>
        /// Registers the handler as a separate COM sink rather than folding it into a multicast
        /// delegate. Each call advises a new helper, so adding the same handler twice gives two
        /// helpers, two cookies and two registrations with the source.
        /// </summary>
        public void add_CncApplikationLoaded(IDRunTimeSystemEvents_CncApplikationLoadedEventHandler handler)
        {
            // Takes the monitor on this object, the same one that lock(this) takes in Cleanup, so
            // adds, removes and Cleanup on one provider run one at a time.
            Monitor.Enter(this);
            try
            {
                // The connection is lazy: nothing is looked up until the first handler arrives,
                // and after the last removal the next add repeats the lookup.
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                // Advise runs before the delegate is stored, so an event delivered in between
                // reaches a helper whose field is still null. If Advise throws, the helper is
                // never added to the list, and the finally block still releases the monitor.
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                // The cookie is the only handle Unadvise accepts, so it has to be stored on the
                // helper before the helper can ever be removed.
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_CncApplikationLoadedDelegate = handler;
                // The helper is appended at the end, which is why the remove methods find the
                // earliest-added matching handler first.
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Unregisters the first helper, in add order, whose CncApplikationLoaded delegate equals
        /// handler. A handler that was never added, or a null handler, matches nothing and the call
        /// changes nothing.
        /// </summary>
        public void remove_CncApplikationLoaded(IDRunTimeSystemEvents_CncApplikationLoadedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                // The list is null before any add and after the last helper was removed, so
                // removal then has nothing to do.
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    // count is read before any removal and is used afterwards to tell whether
                    // other helpers remain.
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        // The count check above guards this do-while, so the body runs only on a
                        // non-empty list.
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            // Only helpers created by add_CncApplikationLoaded can match, because
                            // the other add methods leave this field null. Delegate equality
                            // compares target and method, so a new delegate over the same instance
                            // and method still matches.
                            if (((original.m_CncApplikationLoadedDelegate != null) && (original.m_CncApplikationLoadedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                // Removing by index inside the loop works because the method
                                // returns right after, before index is used again.
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                // Example: with three helpers registered, count is 3, so the other
                                // two keep the connection point after this one is removed. With
                                // one helper, count is 1 and execution falls through to release
                                // the point.
                                if (count > 1)
                                {
                                    return;
                                }
                                // ReleaseComObject applies only to runtime callable wrappers, so a
                                // managed IConnectionPoint implementation skips the release.
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                // Both fields return to null together, restoring the state from
                                // before the first add, so the next add calls Init.
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Follows the same scheme as add_CncApplikationLoaded but stores the handler in
        /// m_CncApplikationStateDelegate. Helpers for different events share one connection point
        /// and one list.
        /// </summary>
        public void add_CncApplikationState(IDRunTimeSystemEvents_CncApplikationStateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                // Only this field is set, so this helper carries a CncApplikationState delegate
                // and nothing else.
                sinkHelper.m_CncApplikationStateDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Scans the shared list, and the null test on m_CncApplikationStateDelegate skips helpers
        /// for other events. Example: with the list [Loaded h1, State h2], removing h2 matches at
        /// index 1 with count 2, so it unadvises and returns, and the Loaded helper keeps the
        /// connection point.
        /// </summary>
        public void remove_CncApplikationState(IDRunTimeSystemEvents_CncApplikationStateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_CncApplikationStateDelegate != null) && (original.m_CncApplikationStateDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                // The count covers helpers for every event, not just this one, so
                                // the connection point stays while any handler of any event is
                                // registered.
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Adds a PlcState handler through its own helper and cookie. The first add on an empty
        /// provider also performs the connection-point lookup.
        /// </summary>
        public void add_PlcState(IDRunTimeSystemEvents_PlcStateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                // An exception from Advise propagates after the finally block releases the
                // monitor. If Init had just run, the connection point and the empty list remain
                // for the next attempt.
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_PlcStateDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Each call removes one PlcState registration, so dropping a handler that was added n
        /// times takes n calls.
        /// </summary>
        public void remove_PlcState(IDRunTimeSystemEvents_PlcStateEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_PlcStateDelegate != null) && (original.m_PlcStateDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                // This line is reached only when the removed helper was the only
                                // one in the list, so no cookie remains outstanding on the point
                                // being released.
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers a CncConfiguration handler. On success the helper list grows by exactly one.
        /// </summary>
        public void add_CncConfiguration(IDRunTimeSystemEvents_CncConfigurationEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_CncConfigurationDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Uses the same search and unadvise as the other remove methods, keyed on
        /// m_CncConfigurationDelegate.
        /// </summary>
        public void remove_CncConfiguration(IDRunTimeSystemEvents_CncConfigurationEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_CncConfigurationDelegate != null) && (original.m_CncConfigurationDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                // Unadvise takes the cookie stored when this helper was advised,
                                // and after it succeeds the source drops that registration.
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers an FBPlcName handler with a new sink helper, under the same lazy-init and
        /// locking scheme.
        /// </summary>
        public void add_FBPlcName(IDRunTimeSystemEvents_FBPlcNameEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_FBPlcNameDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes the earliest FBPlcName registration equal to handler and leaves later duplicates
        /// in place.
        /// </summary>
        public void remove_FBPlcName(IDRunTimeSystemEvents_FBPlcNameEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_FBPlcNameDelegate != null) && (original.m_FBPlcNameDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers an RTSWaitForInteraction handler. This is kept apart from
        /// RTSWaitForInteraction2, which has its own delegate type and field.
        /// </summary>
        public void add_RTSWaitForInteraction(IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_RTSWaitForInteractionDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Matches only m_RTSWaitForInteractionDelegate, so a handler registered for
        /// RTSWaitForInteraction2 is left untouched by this call.
        /// </summary>
        public void remove_RTSWaitForInteraction(IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_RTSWaitForInteractionDelegate != null) && (original.m_RTSWaitForInteractionDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers a ServerInitializationFinished handler. Because Init may run here, the
        /// container passed to the constructor must still be usable.
        /// </summary>
        public void add_ServerInitializationFinished(IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_ServerInitializationFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes the first matching ServerInitializationFinished registration. If that leaves the
        /// list empty, it also releases the connection point.
        /// </summary>
        public void remove_ServerInitializationFinished(IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_ServerInitializationFinishedDelegate != null) && (original.m_ServerInitializationFinishedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers a ServerReinitializationStarted handler through a new helper and cookie.
        /// </summary>
        public void add_ServerReinitializationStarted(IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_ServerReinitializationStartedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes one ServerReinitializationStarted registration. Handlers for other events in the
        /// shared list fail the null test on this field and are skipped.
        /// </summary>
        public void remove_ServerReinitializationStarted(IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_ServerReinitializationStartedDelegate != null) && (original.m_ServerReinitializationStartedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers a ScanNetworkChanged handler. The helper is appended after any helpers added
        /// earlier for other events.
        /// </summary>
        public void add_ScanNetworkChanged(IDRunTimeSystemEvents_ScanNetworkChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_ScanNetworkChangedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes the earliest ScanNetworkChanged registration equal to handler, if any.
        /// </summary>
        public void remove_ScanNetworkChanged(IDRunTimeSystemEvents_ScanNetworkChangedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_ScanNetworkChangedDelegate != null) && (original.m_ScanNetworkChangedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers a ScanNetworkCompleted handler, which is independent of any ScanNetworkChanged
        /// registration.
        /// </summary>
        public void add_ScanNetworkCompleted(IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_ScanNetworkCompletedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes one ScanNetworkCompleted registration and releases the connection point only
        /// when it was the last helper of any kind.
        /// </summary>
        public void remove_ScanNetworkCompleted(IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_ScanNetworkCompletedDelegate != null) && (original.m_ScanNetworkCompletedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers an UploadSupportFileStarted handler through its own sink helper.
        /// </summary>
        public void add_UploadSupportFileStarted(IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_UploadSupportFileStartedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes the first UploadSupportFileStarted registration equal to handler. An unmatched
        /// handler leaves the list and the connection point as they were.
        /// </summary>
        public void remove_UploadSupportFileStarted(IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_UploadSupportFileStartedDelegate != null) && (original.m_UploadSupportFileStartedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers an UploadSupportFileFinished handler. Pairing it with the Started event is
        /// left to callers, since each event has its own helper.
        /// </summary>
        public void add_UploadSupportFileFinished(IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_UploadSupportFileFinishedDelegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Removes one UploadSupportFileFinished registration, using the same count rule for
        /// releasing the connection point.
        /// </summary>
        public void remove_UploadSupportFileFinished(IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_UploadSupportFileFinishedDelegate != null) && (original.m_UploadSupportFileFinishedDelegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Registers an RTSWaitForInteraction2 handler in m_RTSWaitForInteraction2Delegate,
        /// separate from the RTSWaitForInteraction field.
        /// </summary>
        public void add_RTSWaitForInteraction2(IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                IDRunTimeSystemEvents_SinkHelper sinkHelper = new IDRunTimeSystemEvents_SinkHelper();
                int pdwCoockie = 0;
                this.m_ConnectionPoint.Advise(sinkHelper, out pdwCoockie);
                sinkHelper.m_dwCookie = pdwCoockie;
                sinkHelper.m_RTSWaitForInteraction2Delegate = handler;
                this.m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Matches only m_RTSWaitForInteraction2Delegate, so handlers registered for
        /// RTSWaitForInteraction are unaffected.
        /// </summary>
        public void remove_RTSWaitForInteraction2(IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler handler)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_aEventSinkHelpers != null)
                {
                    int count;
                    int index;
                    count = this.m_aEventSinkHelpers.Count;
                    index = 0;
                    if (0 < count)
                    {
                        do
                        {
                            IDRunTimeSystemEvents_SinkHelper original;
                            original = (IDRunTimeSystemEvents_SinkHelper)this.m_aEventSinkHelpers[index];
                            if (((original.m_RTSWaitForInteraction2Delegate != null) && (original.m_RTSWaitForInteraction2Delegate.Equals(handler) ? 1 : 0) != 0) != false)
                            {
                                this.m_aEventSinkHelpers.RemoveAt(index);
                                this.m_ConnectionPoint.Unadvise(original.m_dwCookie);
                                if (count > 1)
                                {
                                    return;
                                }
                                if (Marshal.IsComObject(this.m_ConnectionPoint))
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                                return;
                            }
                            index++;
                        }
                        while (index < count);
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
            return;
        }

        /// <summary>
        /// Only casts and stores the container: an object that is not an IConnectionPointContainer
        /// fails the cast here. No connection point is looked up until the first add.
        /// </summary>
        public IDRunTimeSystemEvents_EventProvider(object connectionPointContainer)
        {
            this.m_ConnectionPointContainer = (System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)connectionPointContainer;
            return;
        }

        /// <summary>
        /// Each explicit interface event forwards to its add_ and remove_ method, so code using
        /// IDRunTimeSystemEvents_Event gets per-handler COM sinks without seeing the helpers.
        /// </summary>
        event IDRunTimeSystemEvents_CncApplikationLoadedEventHandler IDRunTimeSystemEvents_Event.CncApplikationLoaded
        {
            add { this.add_CncApplikationLoaded(value); }
            remove { this.remove_CncApplikationLoaded(value); }
        }

        event IDRunTimeSystemEvents_CncApplikationStateEventHandler IDRunTimeSystemEvents_Event.CncApplikationState
        {
            add { this.add_CncApplikationState(value); }
            remove { this.remove_CncApplikationState(value); }
        }

        event IDRunTimeSystemEvents_PlcStateEventHandler IDRunTimeSystemEvents_Event.PlcState
        {
            add { this.add_PlcState(value); }
            remove { this.remove_PlcState(value); }
        }

        event IDRunTimeSystemEvents_CncConfigurationEventHandler IDRunTimeSystemEvents_Event.CncConfiguration
        {
            add { this.add_CncConfiguration(value); }
            remove { this.remove_CncConfiguration(value); }
        }

        event IDRunTimeSystemEvents_FBPlcNameEventHandler IDRunTimeSystemEvents_Event.FBPlcName
        {
            add { this.add_FBPlcName(value); }
            remove { this.remove_FBPlcName(value); }
        }

        event IDRunTimeSystemEvents_RTSWaitForInteractionEventHandler IDRunTimeSystemEvents_Event.RTSWaitForInteraction
        {
            add { this.add_RTSWaitForInteraction(value); }
            remove { this.remove_RTSWaitForInteraction(value); }
        }

        event IDRunTimeSystemEvents_ServerInitializationFinishedEventHandler IDRunTimeSystemEvents_Event.ServerInitializationFinished
        {
            add { this.add_ServerInitializationFinished(value); }
            remove { this.remove_ServerInitializationFinished(value); }
        }

        event IDRunTimeSystemEvents_ServerReinitializationStartedEventHandler IDRunTimeSystemEvents_Event.ServerReinitializationStarted
        {
            add { this.add_ServerReinitializationStarted(value); }
            remove { this.remove_ServerReinitializationStarted(value); }
        }

        event IDRunTimeSystemEvents_ScanNetworkChangedEventHandler IDRunTimeSystemEvents_Event.ScanNetworkChanged
        {
            add { this.add_ScanNetworkChanged(value); }
            remove { this.remove_ScanNetworkChanged(value); }
        }

        event IDRunTimeSystemEvents_ScanNetworkCompletedEventHandler IDRunTimeSystemEvents_Event.ScanNetworkCompleted
        {
            add { this.add_ScanNetworkCompleted(value); }
            remove { this.remove_ScanNetworkCompleted(value); }
        }

        event IDRunTimeSystemEvents_UploadSupportFileStartedEventHandler IDRunTimeSystemEvents_Event.UploadSupportFileStarted
        {
            add { this.add_UploadSupportFileStarted(value); }
            remove { this.remove_UploadSupportFileStarted(value); }
        }

        event IDRunTimeSystemEvents_UploadSupportFileFinishedEventHandler IDRunTimeSystemEvents_Event.UploadSupportFileFinished
        {
            add { this.add_UploadSupportFileFinished(value); }
            remove { this.remove_UploadSupportFileFinished(value); }
        }

        event IDRunTimeSystemEvents_RTSWaitForInteraction2EventHandler IDRunTimeSystemEvents_Event.RTSWaitForInteraction2
        {
            add { this.add_RTSWaitForInteraction2(value); }
            remove { this.remove_RTSWaitForInteraction2(value); }
        }

        /// <summary>
        /// Unadvises every helper still in the list and releases the connection point, ending in
        /// the same null state as a final remove.
        /// </summary>
        private void Cleanup()
        {
            // lock(this) takes the same monitor that the add and remove methods enter, so Cleanup
            // cannot run in the middle of one of them.
            lock (this)
            {
                // A null connection point means nothing was added or everything was already
                // removed, so there is nothing to unadvise.
                if (this.m_ConnectionPoint == null)
                    return;
                // Each helper's own cookie is unadvised, whichever event it was registered for.
                foreach (IDRunTimeSystemEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                // Both fields are cleared together; after this, an add on the same provider would
                // call Init again.
                this.m_aEventSinkHelpers = null;
            }
        }

        /// <summary>
        /// Dispose calls this.Cleanup, which unadvises every sink, and then stops the runtime from
        /// finalizing the object. Keep the two calls in this order so that cleanup
        /// does not run twice.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
            return;
        }
    }
}
