namespace FXServer
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;
    using System.Collections;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Event provider that turns .NET add/remove calls on the IDPlcApplicationEvents_Event members
    /// into COM connection point Advise/Unadvise calls. Each subscribed handler gets its own sink
    /// helper and its own cookie, so one COM connection is kept per handler, not per event.
    /// </summary>
    internal sealed class IDPlcApplicationEvents_EventProvider : IDPlcApplicationEvents_Event, IDisposable
    {


        #region Local variables

        /// <summary>
        /// Reference to the connection point container
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;

        /// <summary>
        /// Array to store event sink helper instances.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Storage for the connection point.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        #endregion

        #region Initialization

        /// <summary>
        /// Called by the add methods to initialize the connection point.
        /// </summary>
        private void Init()
        {
            // Runs lazily on the first add, and again after the last remove has released the
            // connection point. Each run replaces the sink helper list with a new empty one.
            IConnectionPoint aConnectionPoint = null;

            // events interface ID.
            Guid aEventsIID = new Guid(new byte[] { 84, 26, 128, 29, 94, 78, 31, 74, 181, 200, 68, 127, 6, 216, 121, 176 });

            // Looks up the connection point for the events interface on the container passed to
            // the constructor. If the server does not expose that interface, the COM call throws,
            // and the add that called Init fails before any sink is advised.
            m_ConnectionPointContainer.FindConnectionPoint(ref aEventsIID, out aConnectionPoint);
            // The field is only assigned after FindConnectionPoint returns, so a failed lookup
            // leaves it null and the next add retries Init.
            m_ConnectionPoint = aConnectionPoint;

            // A new list is created on every Init. The list is only ever null or set together with
            // m_ConnectionPoint, so remove methods can rely on a non-null list meaning a live
            // connection point.
            m_aEventSinkHelpers = new System.Collections.ArrayList();

        }
        #endregion
        #region IDPlcApplicationEvents_Event Members

        /// <summary>
        /// Adds new ApplicationListReadEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ApplicationListRead(IDPlcApplicationEvents_ApplicationListReadEventHandler Handler)
        {
            // Locks on the provider instance. This serialises all add and remove calls, so Init,
            // Advise and the list update appear atomic to other subscribers.
            Monitor.Enter(this);
            try
            {
                // A null connection point means no sink is currently advised, either because this
                // is the first subscription or because the last one was removed.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                // Advise comes before the list add. If Advise throws, nothing is added to the
                // list, so the list never holds a sink without a valid cookie.
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                // The cookie must be stored on the helper because Unadvise needs it when this
                // exact handler is removed.
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set on the helper. Every other delegate field
                // stays null, so the helper forwards only the event it was created for.
                aSinkHelper.m_ApplicationListReadDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                // Released in finally so an exception from Init or Advise does not leave the
                // provider locked.
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ApplicationListReadEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ApplicationListRead(IDPlcApplicationEvents_ApplicationListReadEventHandler Handler)
        {
            // Same lock as the add methods, so a removal cannot interleave with an Init or an
            // Advise.
            Monitor.Enter(this);
            try
            {
                // A null list means nothing is subscribed. Removing a handler that was never
                // added, or one already removed, does nothing.
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    // aCount is read once before the loop. This is safe only because the loop
                    // breaks right after RemoveAt and never advances past a removed slot.
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        // The list holds sink helpers for every event type. Helpers for other
                        // events have a null delegate here and are skipped by the null check
                        // below.
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ApplicationListReadDelegate != null) && (aSinkHelper.m_ApplicationListReadDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Reached only when the removed helper was the last one in the
                                // list, counting all event types. The connection point is released
                                // and both fields are cleared, so the next add goes through Init
                                // again.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
                            break;
                        }
                    }
                }
            }
            finally
            {
                // Released in finally so an exception from Unadvise does not leave the provider
                // locked.
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Adds new ApplicationInfoReadEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ApplicationInfoRead(IDPlcApplicationEvents_ApplicationInfoReadEventHandler Handler)
        {
            // Same subscribe pattern as add_ApplicationListRead: lock, lazy Init, Advise a new
            // helper, store its cookie and delegate, then add it to the list.
            Monitor.Enter(this);
            try
            {
                // Null here means no sink of any event type is advised, so the connection point
                // must be looked up again.
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only the ApplicationInfoRead delegate is set, so this helper ignores callbacks
                // for the other events.
                aSinkHelper.m_ApplicationInfoReadDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ApplicationInfoReadEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ApplicationInfoRead(IDPlcApplicationEvents_ApplicationInfoReadEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                // Same remove pattern: match on delegate equality, remove only the first match,
                // and release the connection point when the list becomes empty.
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ApplicationInfoReadDelegate != null) && (aSinkHelper.m_ApplicationInfoReadDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Cleanup is triggered by the total count across all events, not
                                // by how many ApplicationInfoRead handlers there are.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ApplicationStatusReadEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ApplicationStatusRead(IDPlcApplicationEvents_ApplicationStatusReadEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    // First subscriber of any event sets up the connection point.
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // A handler added twice gets two helpers and two cookies, so it is called twice
                // per event and must be removed twice.
                aSinkHelper.m_ApplicationStatusReadDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ApplicationStatusReadEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ApplicationStatusRead(IDPlcApplicationEvents_ApplicationStatusReadEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ApplicationStatusReadDelegate != null) && (aSinkHelper.m_ApplicationStatusReadDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the next add repeats the connection point
                                // lookup.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ApplicationStatusWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ApplicationStatusWritten(IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_ApplicationStatusWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ApplicationStatusWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ApplicationStatusWritten(IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ApplicationStatusWrittenDelegate != null) && (aSinkHelper.m_ApplicationStatusWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the connection point is released and the list
                                // is dropped.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ResetApplicationWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ResetApplicationWritten(IDPlcApplicationEvents_ResetApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Same single-event helper pattern as the other add methods.
                aSinkHelper.m_ResetApplicationWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ResetApplicationWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ResetApplicationWritten(IDPlcApplicationEvents_ResetApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ResetApplicationWrittenDelegate != null) && (aSinkHelper.m_ResetApplicationWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // The connection point is released only when no helper of any
                                // event type is left.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ReloadBootApplicationWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ReloadBootApplicationWritten(IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Delegate equality on this field is what the matching remove method uses to find
                // this helper.
                aSinkHelper.m_ReloadBootApplicationWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ReloadBootApplicationWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ReloadBootApplicationWritten(IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ReloadBootApplicationWrittenDelegate != null) && (aSinkHelper.m_ReloadBootApplicationWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the next add repeats Init.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new RegisterBootApplicationWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_RegisterBootApplicationWritten(IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_RegisterBootApplicationWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing RegisterBootApplicationWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_RegisterBootApplicationWritten(IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_RegisterBootApplicationWrittenDelegate != null) && (aSinkHelper.m_RegisterBootApplicationWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Release happens once, when the last helper is removed, whatever
                                // its event type.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new SaveRetainsCompletedEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_SaveRetainsCompleted(IDPlcApplicationEvents_SaveRetainsCompletedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Stored so remove_SaveRetainsCompleted can find this helper by delegate equality.
                aSinkHelper.m_SaveRetainsCompletedDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing SaveRetainsCompletedEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_SaveRetainsCompleted(IDPlcApplicationEvents_SaveRetainsCompletedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_SaveRetainsCompletedDelegate != null) && (aSinkHelper.m_SaveRetainsCompletedDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; both fields are cleared together to keep the
                                // null invariant.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new RestoreRetainsCompletedEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_RestoreRetainsCompleted(IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_RestoreRetainsCompletedDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing RestoreRetainsCompletedEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_RestoreRetainsCompleted(IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_RestoreRetainsCompletedDelegate != null) && (aSinkHelper.m_RestoreRetainsCompletedDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the connection point is released.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ResetApplicationAndRunWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ResetApplicationAndRunWritten(IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_ResetApplicationAndRunWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ResetApplicationAndRunWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ResetApplicationAndRunWritten(IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ResetApplicationAndRunWrittenDelegate != null) && (aSinkHelper.m_ResetApplicationAndRunWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the connection point is released.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new ResetOriginDeviceWrittenEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_ResetOriginDeviceWritten(IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_ResetOriginDeviceWrittenDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing ResetOriginDeviceWrittenEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_ResetOriginDeviceWritten(IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_ResetOriginDeviceWrittenDelegate != null) && (aSinkHelper.m_ResetOriginDeviceWrittenDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the connection point is released.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        /// Adds new NCKNVRAMClearedEventHandler event sink to the array of event sinks for this event.
        /// </summary>
        public void add_NCKNVRAMCleared(IDPlcApplicationEvents_NCKNVRAMClearedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                {
                    Init();
                }
                int aCookie;

                // create new sink helper.
                IDPlcApplicationEvents_SinkHelper aSinkHelper = new IDPlcApplicationEvents_SinkHelper();

                // add sink to connection point.
                m_ConnectionPoint.Advise(aSinkHelper, out aCookie);
                aSinkHelper.m_dwCookie = aCookie;
                // Only this event's delegate is set, so the helper forwards just this event.
                aSinkHelper.m_NCKNVRAMClearedDelegate = Handler;

                // add sink helper to internal list.
                m_aEventSinkHelpers.Add(aSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes existing NCKNVRAMClearedEventHandler event sink from the array of event sinks for this event.
        /// </summary>
        public void remove_NCKNVRAMCleared(IDPlcApplicationEvents_NCKNVRAMClearedEventHandler Handler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    // search our list of event sinks to find this one.
                    int aCount = m_aEventSinkHelpers.Count;
                    for (int aIndex = 0; aIndex < aCount; aIndex++)
                    {
                        IDPlcApplicationEvents_SinkHelper aSinkHelper = (IDPlcApplicationEvents_SinkHelper)m_aEventSinkHelpers[aIndex];

                        // found it.
                        if ((aSinkHelper.m_NCKNVRAMClearedDelegate != null) && (aSinkHelper.m_NCKNVRAMClearedDelegate.Equals(Handler)))
                        {
                            // remove it from internal list.
                            m_aEventSinkHelpers.RemoveAt(aIndex);

                            // remove sink from connection point.
                            m_ConnectionPoint.Unadvise(aSinkHelper.m_dwCookie);

                            // cleanup resources when unhooking all events.
                            if (aCount == 1)
                            {
                                // Last sink removed; the connection point is released.
                                if (Marshal.IsComObject(m_ConnectionPoint))
                                    Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }

                            // done here.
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
        #endregion

        #region Constructors

        /// <summary>
        /// Constructor for the event provider.
        /// </summary>
        public IDPlcApplicationEvents_EventProvider(object container)
        {
            // The cast throws InvalidCastException right away if the object passed in is not a
            // connection point container. No connection is made until the first add.
            m_ConnectionPointContainer = (IConnectionPointContainer)container;
        }
        #endregion

        #region IDisposable Members

        event IDPlcApplicationEvents_ApplicationInfoReadEventHandler IDPlcApplicationEvents_Event.ApplicationInfoRead
        {
            add { this.add_ApplicationInfoRead(value); }
            remove { this.remove_ApplicationInfoRead(value); }
        }

        event IDPlcApplicationEvents_ApplicationListReadEventHandler IDPlcApplicationEvents_Event.ApplicationListRead
        {
            add { this.add_ApplicationListRead(value); }
            remove { this.remove_ApplicationListRead(value); }
        }

        event IDPlcApplicationEvents_ApplicationStatusReadEventHandler IDPlcApplicationEvents_Event.ApplicationStatusRead
        {
            add { this.add_ApplicationStatusRead(value); }
            remove { this.remove_ApplicationStatusRead(value); }
        }

        event IDPlcApplicationEvents_ApplicationStatusWrittenEventHandler IDPlcApplicationEvents_Event.ApplicationStatusWritten
        {
            add { this.add_ApplicationStatusWritten(value); }
            remove { this.remove_ApplicationStatusWritten(value); }
        }

        event IDPlcApplicationEvents_NCKNVRAMClearedEventHandler IDPlcApplicationEvents_Event.NCKNVRAMCleared
        {
            add { this.add_NCKNVRAMCleared(value); }
            remove { this.remove_NCKNVRAMCleared(value); }
        }

        event IDPlcApplicationEvents_RegisterBootApplicationWrittenEventHandler IDPlcApplicationEvents_Event.RegisterBootApplicationWritten
        {
            add { this.add_RegisterBootApplicationWritten(value); }
            remove { this.remove_RegisterBootApplicationWritten(value); }
        }

        event IDPlcApplicationEvents_ReloadBootApplicationWrittenEventHandler IDPlcApplicationEvents_Event.ReloadBootApplicationWritten
        {
            add { this.add_ReloadBootApplicationWritten(value); }
            remove { this.remove_ReloadBootApplicationWritten(value); }
        }

        event IDPlcApplicationEvents_ResetApplicationAndRunWrittenEventHandler IDPlcApplicationEvents_Event.ResetApplicationAndRunWritten
        {
            add { this.add_ResetApplicationAndRunWritten(value); }
            remove { this.remove_ResetApplicationAndRunWritten(value); }
        }

        event IDPlcApplicationEvents_ResetApplicationWrittenEventHandler IDPlcApplicationEvents_Event.ResetApplicationWritten
        {
            add { this.add_ResetApplicationWritten(value); }
            remove { this.remove_ResetApplicationWritten(value); }
        }

        event IDPlcApplicationEvents_ResetOriginDeviceWrittenEventHandler IDPlcApplicationEvents_Event.ResetOriginDeviceWritten
        {
            add { this.add_ResetOriginDeviceWritten(value); }
            remove { this.remove_ResetOriginDeviceWritten(value); }
        }

        event IDPlcApplicationEvents_RestoreRetainsCompletedEventHandler IDPlcApplicationEvents_Event.RestoreRetainsCompleted
        {
            add { this.add_RestoreRetainsCompleted(value); }
            remove { this.remove_RestoreRetainsCompleted(value); }
        }

        event IDPlcApplicationEvents_SaveRetainsCompletedEventHandler IDPlcApplicationEvents_Event.SaveRetainsCompleted
        {
            add { this.add_SaveRetainsCompleted(value); }
            remove { this.remove_SaveRetainsCompleted(value); }
        }

        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                foreach (IDPlcApplicationEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            Cleanup();
            GC.SuppressFinalize(this);
        }
        #endregion
    }
}
