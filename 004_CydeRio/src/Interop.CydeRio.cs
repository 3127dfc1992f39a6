/*
 * Bridges COM connection-point events to .NET delegates. The provider keeps a weak reference to
 * the event source's connection-point container. When the first handler is added, it looks up one
 * connection point by interface GUID. Each handler added after that gets its own sink object,
 * which is advised separately and kept with its cookie in one list shared by all events. Removing
 * the last tracked sink, or disposing, unadvises and releases the connection point, so the next
 * add looks it up again; every add, remove and clean-up path locks on the provider instance.
 */
namespace CydeRio
{
    using System;
    using System.Security;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;

    #region IDGeneralFunctionsEvents_EventProvider

    // This class implements the helper-methods to add/remove event handlers.
    // The name of the methods is add_xxx and remove_xxx where xxx is the name of the
    // event. E.g. for an event named "OnDragDrop", the helpers are called
    // "add_OnDragDrop" and "remove_OnDragDrop".
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    internal sealed partial class IDGeneralFunctionsEvents_EventProvider : IDGeneralFunctionsEvents_Event, IDisposable
    {
        #region Definitions

        /// <summary>
        /// Weak, so the provider does not by itself keep the COM event source alive. The target is
        /// read again each time Init runs.
        /// </summary>
        private WeakReference m_wkConnectionPointContainer;
        /// <summary>
        /// One list serves all fourteen events. Each entry is a sink helper holding one delegate
        /// and its advise cookie. It is null before the first add and after teardown, and the
        /// remove methods test for null to see that nothing is connected.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null means not connected. The add methods test this field to decide whether Init must
        /// run first, and it is reset together with the helper list so the two change in step.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        #endregion

        #region Constructor and Destructor implementation

        /// <summary>
        /// The argument must implement IConnectionPointContainer, or the cast throws here rather
        /// than at the first subscription. No connection point is looked up yet; that waits until a
        /// handler is added.
        /// </summary>
        public IDGeneralFunctionsEvents_EventProvider(Object connectionPointContainerObj)
        {
            IConnectionPointContainer connectionPointContainer = (IConnectionPointContainer)connectionPointContainerObj;
            m_wkConnectionPointContainer = new WeakReference(connectionPointContainer, false/*weak reference*/);
        }

        /// <summary>
        /// Each explicit event accessor forwards to the matching public add_/remove_ method.
        /// Subscribing through the interface with += and -= therefore goes through the same locking
        /// and advise logic as calling those methods directly.
        /// </summary>
        event IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler IDGeneralFunctionsEvents_Event.AdoptMachinparameterWritten
        {
            add { this.add_AdoptMachinparameterWritten(value); }
            remove { this.remove_AdoptMachinparameterWritten(value); }
        }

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

        event IDGeneralFunctionsEvents_OnPlcRunEventHandler IDGeneralFunctionsEvents_Event.OnPlcRun
        {
            add { this.add_OnPlcRun(value); }
            remove { this.remove_OnPlcRun(value); }
        }

        event IDGeneralFunctionsEvents_OnPlcStopEventHandler IDGeneralFunctionsEvents_Event.OnPlcStop
        {
            add { this.add_OnPlcStop(value); }
            remove { this.remove_OnPlcStop(value); }
        }

        event IDGeneralFunctionsEvents_OnPlcInitEventHandler IDGeneralFunctionsEvents_Event.OnPlcInit
        {
            add { this.add_OnPlcInit(value); }
            remove { this.remove_OnPlcInit(value); }
        }

        event IDGeneralFunctionsEvents_ProgramActivatedEventHandler IDGeneralFunctionsEvents_Event.ProgramActivated
        {
            add { this.add_ProgramActivated(value); }
            remove { this.remove_ProgramActivated(value); }
        }

        event IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler IDGeneralFunctionsEvents_Event.GlobalErrorHandler
        {
            add { this.add_GlobalErrorHandler(value); }
            remove { this.remove_GlobalErrorHandler(value); }
        }

        event IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler IDGeneralFunctionsEvents_Event.OnClearCncMemory
        {
            add { this.add_OnClearCncMemory(value); }
            remove { this.remove_OnClearCncMemory(value); }
        }

        event IDGeneralFunctionsEvents_OnCncRebootEventHandler IDGeneralFunctionsEvents_Event.OnCncReboot
        {
            add { this.add_OnCncReboot(value); }
            remove { this.remove_OnCncReboot(value); }
        }

        /// <summary>
        /// Unadvises every tracked sink with its stored cookie, then releases the connection point
        /// and clears both fields. It returns at once when nothing is connected, so a second call,
        /// or a call on a provider that never had a handler, does nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // The list is walked while the lock is held and set to null only after the loop,
                // so add and remove calls from other threads wait instead of changing it
                // mid-enumeration.
                foreach (IDGeneralFunctionsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                // ReleaseComObject accepts only runtime callable wrappers, so a connection point
                // that is a plain managed object is simply dropped.
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Dispose runs the clean-up: every sink is unadvised and the connection point released;
            // finalization is then suppressed.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }

        #endregion

        #region Private function

        /// <summary>
        /// Runs only from the add methods, with the lock held and only while m_ConnectionPoint is
        /// null. The container must still be reachable through the weak reference, because Target
        /// is cast and used directly. Each run also starts a fresh, empty helper list.
        /// </summary>
        private void Init()
        {
            IConnectionPoint cp = null;
            // Identifier of the outgoing interface whose connection point FindConnectionPoint is
            // asked for.
            Guid csguid = new Guid(0x732d66b2, 0xd171, 0x4cb6, 0x93, 0x37, 0xfa, 0xa0, 0x23, 0x0f, 0x98, 0xfc);

            ((IConnectionPointContainer)m_wkConnectionPointContainer.Target).FindConnectionPoint(ref csguid, out cp);
            // The connection point comes back through the out parameter. Storing it marks the
            // provider as connected, so later adds skip Init.
            m_ConnectionPoint = cp;
            m_aEventSinkHelpers = new ArrayList();
        }

        #endregion

        #region add/remove functions

        /// <summary>
        /// Adds one handler: connects on demand, creates a dedicated sink, advises it and records
        /// the cookie. Adding the same delegate twice creates two sinks with two separate advise
        /// registrations, and one remove call takes away only one of them.
        /// </summary>
        public void add_AdoptMachinparameterWritten(IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                // Advise runs before the helper is stored. If it throws, the helper never enters
                // the list, so every listed sink holds a valid cookie.
                m_ConnectionPoint.Advise(helper, out dwCookie);

                // The connection point needs this cookie later in Unadvise to identify which sink
                // to disconnect.
                helper.m_dwCookie = dwCookie;
                helper.m_AdoptMachinparameterWrittenDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removes the first sink whose delegate equals h and unadvises it by its cookie. Delegate
        /// equality compares target and method, so a newly built delegate over the same method and
        /// object still matches. Nothing happens if no add has run, if teardown already happened,
        /// or if h is not found.
        /// </summary>
        public void remove_AdoptMachinparameterWritten(IDGeneralFunctionsEvents_AdoptMachinparameterWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    // The count is read before the removal. The loop exits right after RemoveAt,
                    // so it never reads the shifted indexes.
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        // The null test skips sinks that hold no delegate in this field. Each add
                        // method sets only its own field, so sinks added for other events are
                        // passed over.
                        if (helper.m_AdoptMachinparameterWrittenDelegate != null && helper.m_AdoptMachinparameterWrittenDelegate.Equals(h))
                        {
                            // The entry leaves the list before Unadvise runs. If Unadvise throws,
                            // the sink is already untracked.
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            // nCount is the size of the list shared by all events, not just this
                            // one. Example: with one JogIncrementWritten sink and one
                            // CncModeWritten sink, nCount is 2, so removing either keeps the
                            // connection point open. Removing the remaining one then sees nCount 1
                            // and tears down.
                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                // Clearing both fields makes the next add_ call run Init again and
                                // look up the connection point afresh.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // Stops at the first match, so when h was registered twice, one
                            // registration stays advised.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same steps as every add method; only the helper field that is set differs. Trace on a
        /// fresh provider: m_ConnectionPoint is null, so Init creates an empty list, Advise yields
        /// a cookie, and the list then holds one sink with m_JogIncrementWrittenDelegate set.
        /// </summary>
        public void add_JogIncrementWritten(IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_JogIncrementWrittenDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Matches on m_JogIncrementWrittenDelegate. Example: list [sinkA for CncModeWritten, sinkB
        /// for JogIncrementWritten]. At n=0 sinkA has nothing in this field and is skipped; at n=1
        /// sinkB matches and is removed and unadvised; nCount was 2, so the connection point stays.
        /// </summary>
        public void remove_JogIncrementWritten(IDGeneralFunctionsEvents_JogIncrementWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_JogIncrementWrittenDelegate != null && helper.m_JogIncrementWrittenDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The helper advised here gets only m_CncModeWrittenDelegate assigned by this provider, so
        /// one sink serves exactly one handler of one event.
        /// </summary>
        public void add_CncModeWritten(IDGeneralFunctionsEvents_CncModeWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_CncModeWrittenDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// A null h matches nothing. The stored delegate must be non-null before Equals is called,
        /// and a non-null delegate never equals null.
        /// </summary>
        public void remove_CncModeWritten(IDGeneralFunctionsEvents_CncModeWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_CncModeWrittenDelegate != null && helper.m_CncModeWrittenDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Because the lock is on the instance, this add waits for any remove or Cleanup running on
        /// another thread, and Init never runs twice at the same time.
        /// </summary>
        public void add_VariableWritten(IDGeneralFunctionsEvents_VariableWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_VariableWrittenDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// When the matching sink is the only entry in the list, the connection point is released
        /// right after its Unadvise. The provider is then back in the state it had before its first
        /// add.
        /// </summary>
        public void remove_VariableWritten(IDGeneralFunctionsEvents_VariableWrittenEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_VariableWrittenDelegate != null && helper.m_VariableWrittenDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Subscribing after Dispose reconnects: Cleanup left m_ConnectionPoint null, so Init runs
        /// again, as long as the container is still alive.
        /// </summary>
        public void add_OnCncStart(IDGeneralFunctionsEvents_OnCncStartEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnCncStartDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// The list is searched in insertion order, so of two sinks holding equal OnCncStart
        /// delegates, the one added first is removed.
        /// </summary>
        public void remove_OnCncStart(IDGeneralFunctionsEvents_OnCncStartEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnCncStartDelegate != null && helper.m_OnCncStartDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The initial 0 for the cookie is overwritten by Advise before it is stored on the helper.
        /// </summary>
        public void add_OnCncStop(IDGeneralFunctionsEvents_OnCncStopEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnCncStopDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Like every remove method, it leaves m_ConnectionPoint untouched unless a sink matches. A
        /// call that finds nothing keeps the existing connection and every other sink.
        /// </summary>
        public void remove_OnCncStop(IDGeneralFunctionsEvents_OnCncStopEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnCncStopDelegate != null && helper.m_OnCncStopDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// If Init throws, for example because FindConnectionPoint fails, no sink is created and
        /// m_ConnectionPoint stays null. The next add then tries the lookup again.
        /// </summary>
        public void add_OnCncReset(IDGeneralFunctionsEvents_OnCncResetEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnCncResetDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removal is per event: this method looks only at m_OnCncResetDelegate of each sink,
        /// whichever event the other sinks were added for.
        /// </summary>
        public void remove_OnCncReset(IDGeneralFunctionsEvents_OnCncResetEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnCncResetDelegate != null && helper.m_OnCncResetDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds an OnPlcRun handler through a new sink. The sink stays advised until a matching
        /// remove_OnPlcRun call or Cleanup unadvises it.
        /// </summary>
        public void add_OnPlcRun(IDGeneralFunctionsEvents_OnPlcRunEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnPlcRunDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Teardown happens only when this removal empties the shared list. Example: a single
        /// OnPlcRun sink gives nCount 1, so after Unadvise the connection point is released and
        /// both fields become null.
        /// </summary>
        public void remove_OnPlcRun(IDGeneralFunctionsEvents_OnPlcRunEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnPlcRunDelegate != null && helper.m_OnPlcRunDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// The helper is added to the list only after its cookie and delegate are set, so Cleanup
        /// never meets a listed sink without its cookie.
        /// </summary>
        public void add_OnPlcStop(IDGeneralFunctionsEvents_OnPlcStopEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnPlcStopDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// If the list is null, because no handler was ever added or the last one was removed, the
        /// method returns without touching the connection point.
        /// </summary>
        public void remove_OnPlcStop(IDGeneralFunctionsEvents_OnPlcStopEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnPlcStopDelegate != null && helper.m_OnPlcStopDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Holding the lock across Init, Advise and the list update keeps m_ConnectionPoint and the
        /// helper list consistent for any concurrent remove.
        /// </summary>
        public void add_OnPlcInit(IDGeneralFunctionsEvents_OnPlcInitEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnPlcInitDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// A delegate is matched by value, not by the sink it was wrapped in, so callers remove a
        /// handler by passing an equal delegate rather than a sink or cookie.
        /// </summary>
        public void remove_OnPlcInit(IDGeneralFunctionsEvents_OnPlcInitEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnPlcInitDelegate != null && helper.m_OnPlcInitDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a ProgramActivated handler. Each call costs one Advise on the connection point, so
        /// N subscriptions produce N cookies and N list entries.
        /// </summary>
        public void add_ProgramActivated(IDGeneralFunctionsEvents_ProgramActivatedEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_ProgramActivatedDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// After a successful match the loop breaks immediately. With the same delegate added three
        /// times, three remove calls are needed to unadvise all of them.
        /// </summary>
        public void remove_ProgramActivated(IDGeneralFunctionsEvents_ProgramActivatedEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_ProgramActivatedDelegate != null && helper.m_ProgramActivatedDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds a GlobalErrorHandler handler through its own sink, so its registration is
        /// independent of every other event's sinks and cookies.
        /// </summary>
        public void add_GlobalErrorHandler(IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_GlobalErrorHandlerDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// The Unadvise cookie is taken from the helper found in the list, so the exact
        /// registration made by the matching add call is the one disconnected.
        /// </summary>
        public void remove_GlobalErrorHandler(IDGeneralFunctionsEvents_GlobalErrorHandlerEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_GlobalErrorHandlerDelegate != null && helper.m_GlobalErrorHandlerDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// If m_ConnectionPoint is already set, this add reuses it, and all sinks share the one
        /// connection point found by the first Init.
        /// </summary>
        public void add_OnClearCncMemory(IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnClearCncMemoryDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Removing the last sink of any event also drops the connection point that every event
        /// shares. Example: one OnClearCncMemory sink as the only entry leads to release and reset
        /// of both fields.
        /// </summary>
        public void remove_OnClearCncMemory(IDGeneralFunctionsEvents_OnClearCncMemoryEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnClearCncMemoryDelegate != null && helper.m_OnClearCncMemoryDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Adds an OnCncReboot handler; this add method works the same way as the thirteen above.
        /// </summary>
        public void add_OnCncReboot(IDGeneralFunctionsEvents_OnCncRebootEventHandler h)
        {
            lock (this)
            {
                if (m_ConnectionPoint == null)
                    this.Init();

                IDGeneralFunctionsEvents_SinkHelper helper = new IDGeneralFunctionsEvents_SinkHelper();
                int dwCookie = 0;

                m_ConnectionPoint.Advise(helper, out dwCookie);

                helper.m_dwCookie = dwCookie;
                helper.m_OnCncRebootDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }

        /// <summary>
        /// Matches on m_OnCncRebootDelegate. Once the shared list empties, this method, like every
        /// remove, releases the connection point.
        /// </summary>
        public void remove_OnCncReboot(IDGeneralFunctionsEvents_OnCncRebootEventHandler h)
        {
            lock (this)
            {
                if (m_aEventSinkHelpers != null)
                {
                    int nCount = m_aEventSinkHelpers.Count;

                    for (int n = 0; n < nCount; ++n)
                    {
                        IDGeneralFunctionsEvents_SinkHelper helper = (IDGeneralFunctionsEvents_SinkHelper)m_aEventSinkHelpers[n];

                        if (helper.m_OnCncRebootDelegate != null && helper.m_OnCncRebootDelegate.Equals(h))
                        {
                            m_aEventSinkHelpers.RemoveAt(n);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                            if (nCount == 1)
                            {
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);

                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            break;
                        }
                    }
                }
            }
        }

        #endregion
    }

    #endregion

    #region IDBlockAHeadEvents_SinkHelper

    /// <summary>
    /// ClassInterfaceType.None means COM clients see only IDBlockAHeadEvents, with no generated
    /// class interface. FHidden marks the type hidden in the type library. Instances serve as sink
    /// objects handed to a connection point.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class IDBlockAHeadEvents_SinkHelper : IDBlockAHeadEvents
    {
        #region Definitions

        /// <summary>
        /// Holds the advise cookie written by whoever connects this sink, for use in a later
        /// Unadvise.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// Either delegate may stay null. The matching callback then returns without doing
        /// anything.
        /// </summary>
        public IDBlockAHeadEvents_LineChangedEventHandler m_LineChangedDelegate = null;

        public IDBlockAHeadEvents_StatusChangedEventHandler m_StatusChangedDelegate = null;

        #endregion

        #region IDBlockAHeadEvents Members implementation

        /// <summary>
        /// Passes the three callback arguments to the delegate unchanged. With no delegate set, the
        /// call is ignored, and an exception thrown by the delegate propagates out of this method.
        /// </summary>
        public void LineChanged(short nIndex, short bError, string szLine)
        {
            if (m_LineChangedDelegate != null) m_LineChangedDelegate(nIndex, bError, szLine);
        }

        /// <summary>
        /// Like LineChanged, it forwards both values straight to the delegate when one is set.
        /// </summary>
        public void StatusChanged(short nLineActive, short nLineOnError)
        {
            if (m_StatusChangedDelegate != null) m_StatusChangedDelegate(nLineActive, nLineOnError);
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Internal, so only code in this assembly can create sinks. The cookie starts at 0 until
        /// an advise result is written into it.
        /// </summary>
        internal IDBlockAHeadEvents_SinkHelper()
        {
            m_dwCookie = 0;
        }

        #endregion
    }

    #endregion
}
