/*
 * Connects .NET handlers to a COM source of the IDReadCncErrorEvents interface, which has four
 * value-change callbacks with different argument lists. The sink helper class is the object handed
 * to the COM source. It implements the source interface and forwards each callback to its delegate
 * when one is set. The provider looks up the connection point lazily and advises one helper per
 * added handler. It keeps the helpers and their cookies in a list, and it releases the connection
 * point when the last helper is removed or on Dispose. All subscription changes and cleanup lock
 * on the provider instance.
 */
namespace FXServer
{
    using System;
    using System.Collections;
    using System.Reflection;
    using System.Threading;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    /// <summary>
    /// Receives the COM callbacks. FHidden hides the class from type-library browsing, and
    /// ClassInterfaceType.None means COM reaches it only through IDReadCncErrorEvents. The provider
    /// fills one delegate field per helper, so a helper forwards only the callback it was created
    /// for.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class IDReadCncErrorEvents_SinkHelper : IDReadCncErrorEvents
    {
        /// <summary>
        /// A null slot turns the matching callback into a no-op.
        /// </summary>
        public IDReadCncErrorEvents_ValueChangedEventHandler m_ValueChangedDelegate;
        public IDReadCncErrorEvents_ValueChanged2EventHandler m_ValueChanged2Delegate;
        public IDReadCncErrorEvents_ValueChanged3EventHandler m_ValueChanged3Delegate;
        public IDReadCncErrorEvents_ValueChanged4EventHandler m_ValueChanged4Delegate;
        /// <summary>
        /// Cookie returned by Advise. The provider passes it back to Unadvise to end this helper's
        /// connection.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// Forwards status and error code to the ValueChanged handler, if this helper carries one.
        /// </summary>
        public void ValueChanged(short status, short errorCode)
        {
            // The check is needed because a helper is advised before the provider fills its slot,
            // and other helpers leave this slot null.
            if ((m_ValueChangedDelegate != null))
            {
                m_ValueChangedDelegate(status, errorCode);
            }
        }
        /// <summary>
        /// Forwards error detail, group and alarm ID to the ValueChanged2 handler when set.
        /// </summary>
        public void ValueChanged2(int errorDetail, int errorGroup, int alarmID)
        {
            if ((m_ValueChanged2Delegate != null))
            {
                m_ValueChanged2Delegate(errorDetail, errorGroup, alarmID);
            }
        }
        /// <summary>
        /// Forwards status, error code and alarm ID to the ValueChanged3 handler when set.
        /// </summary>
        public void ValueChanged3(int status, int errorCode, int alarmID)
        {
            if ((m_ValueChanged3Delegate != null))
            {
                m_ValueChanged3Delegate(status, errorCode, alarmID);
            }
        }
        /// <summary>
        /// Forwards all five values, including the short CNC status, to the ValueChanged4 handler
        /// when set.
        /// </summary>
        public void ValueChanged4(int status, int errorCode, int alarmID, short cncStatus, int psmResetStatus)
        {
            if ((m_ValueChanged4Delegate != null))
            {
                m_ValueChanged4Delegate(status, errorCode, alarmID, cncStatus, psmResetStatus);
            }
        }
        /// <summary>
        /// Internal, so only this assembly creates helpers. The cookie starts at zero and the slots
        /// null until the provider fills them after Advise.
        /// </summary>
        internal IDReadCncErrorEvents_SinkHelper()
        {
            m_dwCookie = 0;
            m_ValueChangedDelegate = null;
            m_ValueChanged2Delegate = null;
            m_ValueChanged3Delegate = null;
            m_ValueChanged4Delegate = null;
        }
    }

    /// <summary>
    /// Uses the same subscription scheme as the drive-functions provider, for the four error
    /// callbacks. All four events share one connection point and one list, kept non-null or null
    /// together.
    /// </summary>
    internal sealed class IDReadCncErrorEvents_EventProvider : IDReadCncErrorEvents_Event, IDisposable
    {
        private IConnectionPointContainer m_ConnectionPointContainer;
        private ArrayList m_aEventSinkHelpers;
        private IConnectionPoint m_ConnectionPoint;
        private void Init()
        {
            IConnectionPoint tempConnectionPoint = null;
            // The Guid(byte[]) constructor takes the bytes in Guid memory layout. They must stay
            // as written to name the source interface.
            Guid IID_IDReadCncErrorEvents = new Guid(new Byte[] { 0x08,0xa8,0x75,0xa2,0x35,0x5c,0x91,0x42,0x99,0x1f,0xa7,0x28,0x9f,0x36,0xc8,0xe3 });
            // A failing lookup throws before either field is assigned, so the next add retries
            // Init.
            m_ConnectionPointContainer.FindConnectionPoint(ref IID_IDReadCncErrorEvents, out tempConnectionPoint);
            m_ConnectionPoint = tempConnectionPoint;
            m_aEventSinkHelpers = new ArrayList();
        }
        /// <summary>
        /// Adds one ValueChanged handler: connects if m_ConnectionPoint is null, advises a new
        /// helper, stores cookie and delegate on it, and appends it. An equal handler added twice
        /// gets two helpers.
        /// </summary>
        public void add_ValueChanged(IDReadCncErrorEvents_ValueChangedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDReadCncErrorEvents_SinkHelper sinkHelper = new IDReadCncErrorEvents_SinkHelper();
                int cookie = 0;
                // If Advise throws, the lock is released in finally and the helper never reaches
                // the list.
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ValueChangedDelegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes the first helper whose ValueChanged slot equals the handler, using
        /// Delegate.Equals on target and method. It does nothing if the list is null or holds no
        /// match.
        /// </summary>
        public void remove_ValueChanged(IDReadCncErrorEvents_ValueChangedEventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    // count is taken before RemoveAt, and the loop breaks after the single
                    // removal.
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDReadCncErrorEvents_SinkHelper sinkHelper = ((IDReadCncErrorEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ValueChangedDelegate != null) 
                                    && sinkHelper.m_ValueChangedDelegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            // count is the pre-removal size. Example: list of 1 gives count 1, so
                            // the connection point is released and both fields nulled. With 4
                            // entries, count is 4 and the other three remain advised.
                            if ((count <= 1))
                            {
                                // ReleaseComObject is only called on a runtime-callable wrapper.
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
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ValueChanged2 handler on its own helper, sharing the connection point with the
        /// other three callbacks.
        /// </summary>
        public void add_ValueChanged2(IDReadCncErrorEvents_ValueChanged2EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDReadCncErrorEvents_SinkHelper sinkHelper = new IDReadCncErrorEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ValueChanged2Delegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one ValueChanged2 subscription. Helpers for the other callbacks are skipped by
        /// the null check on this slot.
        /// </summary>
        public void remove_ValueChanged2(IDReadCncErrorEvents_ValueChanged2EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDReadCncErrorEvents_SinkHelper sinkHelper = ((IDReadCncErrorEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ValueChanged2Delegate != null) 
                                    && sinkHelper.m_ValueChanged2Delegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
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
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ValueChanged3 handler with the same lock, lazy connect and cookie recording.
        /// </summary>
        public void add_ValueChanged3(IDReadCncErrorEvents_ValueChanged3EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDReadCncErrorEvents_SinkHelper sinkHelper = new IDReadCncErrorEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ValueChanged3Delegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one ValueChanged3 subscription. The connection point is released only if this
        /// was the last helper of any callback.
        /// </summary>
        public void remove_ValueChanged3(IDReadCncErrorEvents_ValueChanged3EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDReadCncErrorEvents_SinkHelper sinkHelper = ((IDReadCncErrorEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ValueChanged3Delegate != null) 
                                    && sinkHelper.m_ValueChanged3Delegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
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
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Adds a ValueChanged4 handler, the five-argument callback, through a new advised helper.
        /// </summary>
        public void add_ValueChanged4(IDReadCncErrorEvents_ValueChanged4EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try
            {
                if (m_ConnectionPoint == null)
                    Init();
                IDReadCncErrorEvents_SinkHelper sinkHelper = new IDReadCncErrorEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(sinkHelper, out cookie);
                sinkHelper.m_dwCookie = cookie;
                sinkHelper.m_ValueChanged4Delegate = eventHandler;
                m_aEventSinkHelpers.Add(sinkHelper);
            }
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Removes one ValueChanged4 subscription. Afterwards, an add reconnects through Init if
        /// the list was emptied.
        /// </summary>
        public void remove_ValueChanged4(IDReadCncErrorEvents_ValueChanged4EventHandler eventHandler)
        {
            Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null))
                {
                    int count = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < count); index = (index + 1))
                    {
                        IDReadCncErrorEvents_SinkHelper sinkHelper = ((IDReadCncErrorEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((sinkHelper.m_ValueChanged4Delegate != null) 
                                    && sinkHelper.m_ValueChanged4Delegate.Equals(eventHandler)))
                        {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(sinkHelper.m_dwCookie);
                            if ((count <= 1))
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
            finally {Monitor.Exit(this);}
        }
        /// <summary>
        /// Only stores the container cast to IConnectionPointContainer. No COM call happens until
        /// the first add.
        /// </summary>
        public IDReadCncErrorEvents_EventProvider(System.Object container)
        {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        /// <summary>
        /// Explicit interface events forward += and -= to the public methods, so both paths share
        /// the lock and list.
        /// </summary>
        event IDReadCncErrorEvents_ValueChangedEventHandler IDReadCncErrorEvents_Event.ValueChanged
        {
            add { this.add_ValueChanged(value); }
            remove { this.remove_ValueChanged(value); }
        }

        event IDReadCncErrorEvents_ValueChanged2EventHandler IDReadCncErrorEvents_Event.ValueChanged2
        {
            add { this.add_ValueChanged2(value); }
            remove { this.remove_ValueChanged2(value); }
        }

        event IDReadCncErrorEvents_ValueChanged3EventHandler IDReadCncErrorEvents_Event.ValueChanged3
        {
            add { this.add_ValueChanged3(value); }
            remove { this.remove_ValueChanged3(value); }
        }

        event IDReadCncErrorEvents_ValueChanged4EventHandler IDReadCncErrorEvents_Event.ValueChanged4
        {
            add { this.add_ValueChanged4(value); }
            remove { this.remove_ValueChanged4(value); }
        }

        /// <summary>
        /// Unadvises every remaining cookie, releases the connection point and nulls both fields.
        /// It returns early when already disconnected, so repeated calls do nothing.
        /// </summary>
        private void Cleanup()
        {
            lock (this)
            {
                if (this.m_ConnectionPoint == null)
                    return;
                // Helpers from all four callbacks are disconnected here, not only one kind.
                foreach (IDReadCncErrorEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                if (Marshal.IsComObject(this.m_ConnectionPoint))
                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                this.m_ConnectionPoint = null;
                this.m_aEventSinkHelpers = null;
            }
        }

        public void Dispose()
        {
            // Runs the cleanup. SuppressFinalize keeps the garbage collector
            // from running it again.
            this.Cleanup();
            System.GC.SuppressFinalize(this);
        }
    }
}
